' Runs a wizard dialog that collects a portal, an e-mail address and a password for an export, and
' checks the credentials through a REST client. The constructor stores the application object and
' pre-fills the login fields and the store option from registry settings. On Shown, the REST
' client loads the portal list and preselects the portal saved last time. BeforeNext requires a
' portal and saves it, and BeforeFinish checks the credentials online before saving or clearing
' the login data. Callers read the public properties once the dialog closes with OK.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiExportInSax
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Konstanten und Variablen"

    ''' <summary>
    ''' Registry section that holds every setting of this wizard: Portal, eMail, Password and
    ''' StoreLoginData.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportInSax"
    ' Objektvariablen
    Private _App As BaseClasses.clsApplication = Nothing

#End Region
#Region "Eigenschaften"

    ' Wert der Eigenschaft eMailAdresse
    Public ReadOnly Property EMailAdresse() As String
        Get
            Return txtBenutzername.Value
        End Get
    End Property

    ' Wert der Eigenschaft Password
    Public ReadOnly Property Password() As String
        Get
            Return txtPassword.Value
        End Get
    End Property

    ' Wert der Eigenschaft ClientID
    Public ReadOnly Property ClientID() As String
        Get
            ' The key of the selected portal, run through NZ with an empty fallback; the
            ' placeholder entry's key is the empty GUID, which the GUID_Empty checks treat as no
            ' selection.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(txtClient.Value, "")
        End Get
    End Property

    ' Wert der Eigenschaft PortalName
    Public ReadOnly Property PortalName() As String
        Get
            ' Display text of the selected portal, used only in captions and messages.
            Return txtClient.Text
        End Get
    End Property

    ' Wert der Eigenschaft Application
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    ' Wert der Eigenschaft DataSourceModus
    Public ReadOnly Property DataSourceModus() As BaseClasses.clsEnums.eDataSourceMode
        Get
            ' Only index 1 selects the database; any other index, including no selection, gives
            ' the active filter.
            If rgDatenquelle.SelectedIndex = 1 Then
                Return BaseClasses.clsEnums.eDataSourceMode.DataBase
            Else
                Return BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

#End Region
#Region "Ereignisse"

    ' Konstruktor
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        ' Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen
        _App = Application

        ' Form initialisieren
        InitForm()

    End Sub

    ' Form-Shown-Ereignis
    Private Sub frmAssiExportInSax_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim strFavorit As String, strID As String, oEintrag As KeyValuePair(Of String, String)

        ' Initialisierungen
        UseWaitCursor = True
        ' The wait cursor and DoEvents let the cursor repaint before the REST call blocks the UI
        ' thread.
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' REST-Objekt instanziieren
        Dim REST = New BaseClasses.clsREST_InSax(_App)

        ' Mandanten laden
        Dim Clients As Dictionary(Of String, String) = REST.GetClients
        ' Favorit aus Registry lesen
        strFavorit = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Portal", "")
        ' The placeholder stays selected when the saved favourite is missing from the loaded
        ' portals or nothing was saved.
        strID = System.Guid.Empty.ToString
        ' Mandanten einlesen
        txtClient.Clear()
        ' The first entry has the empty GUID as its key, so BeforeNext rejects it as no portal
        ' chosen.
        txtClient.AddItem(System.Guid.Empty.ToString, "- keine Auswahl -")
        ' Portals are sorted by display name; the saved favourite is matched with GUID_Equal
        ' rather than plain string equality.
        For Each oEintrag In Clients.OrderBy(Function(oPaar) oPaar.Value)
            ' Eintrag hinzufügen
            txtClient.AddItem(oEintrag.Key, oEintrag.Value)
            ' Prüfen, ob Favorit
            If clsGlobalFunctions.GUID_Equal(strFavorit, oEintrag.Key) Then strID = oEintrag.Key
        Next

        ' Favoritenauswahl reaktivieren
        txtClient.Value = strID

        ' Cursor zurücksetzen
        UseWaitCursor = False
        ' Restores the normal cursor once the list is filled; an exception from GetClients would
        ' leave the wait cursor on.
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ' Assistent abbrechen
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel

        ' Ergebnis festlegen
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' Formular schliessen
        Me.Close()

    End Sub

    ' Assistent beenden
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

        ' Ergebnis festlegen
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Formular schliessen
        Me.Close()

    End Sub

    ' Bevor zur nächsten Seite gewechselt wird
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        ' Only the portal selection page is validated here; leaving any other page is never
        ' blocked.
        Select Case WizardControl.SelectedPage.Name
            Case Page_Portalauswahl.Name
                If clsGlobalFunctions.GUID_Empty(ClientID) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Portal ausgewählt",
                                               "Bitte wählen Sie ein Portal für den Export aus.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    ' Cancelling keeps the wizard on the selection page, and the favourite is
                    ' saved only for a real portal.
                    e.Cancel = True
                Else
                    ' Portal in Registry ablegen
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                                "Portal",
                                                                clsGlobalFunctions.FormatGUID_Std(ClientID))
                End If
        End Select
    End Sub

    ' Vor Assistentenende
    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
        ' Whitespace-only input counts as empty; the e-mail is checked before the password, so
        ' only one warning appears per attempt.
        If txtBenutzername.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben",
                                       "Bitte geben Sie Ihre E-Mail-Adresse für das Portal " & PortalName & " an.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            e.Cancel = True
        ElseIf txtPassword.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben",
                                       "Bitte geben Sie Ihr Kennwort für das Portal " & PortalName & " an.",
                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            e.Cancel = True
        Else
            ' REST-Objekt instanziieren
            Dim REST As BaseClasses.clsREST_InSax
            Try
                REST = New BaseClasses.clsREST_InSax(_App)
                ' Zugangsdaten prüfen
                If REST.CheckLoginData(ClientID, txtBenutzername.Value, Password) = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Zugangsdaten ungültig",
                                               "Bitte geben Sie gültige Zugangsdaten für das Portal " & PortalName & " an.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    ' Leaving here skips all the registry writes below, so refused credentials are
                    ' never stored and the wizard does not finish.
                    Exit Sub
                End If
            Catch Ex As Exception
                ' Any failure of the REST check is wrapped with the portal name and rethrown, so
                ' the registry writes below are skipped.
                Throw New Exception("Die Zugangsdaten für das Portal " & PortalName & " konnten nicht geprüft werden.", Ex)
            End Try
            With _App.NetObjects.Registry
                ' E-Mail-Adresse in Registry speichern?
                If cboStoreLoginData.Value = "1" Then
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
                    .Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
                Else
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
                    .Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
                End If
            End With
            ' Option "Zugangsdaten speichern" in Registry ablegen
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                        "StoreLoginData", cboStoreLoginData.Value)
        End If
    End Sub

    ' Client-Auswahl wird verändert
    Private Sub txtClient_ValueChanged(ByVal Sender As Object) Handles txtClient.ValueChanged
        ' Captions follow the selection: generic wording while the placeholder is chosen, the
        ' portal name otherwise.
        If clsGlobalFunctions.GUID_Empty(ClientID) Then
            Me.Text = "Export in ein KBS Insekten-Portal"
            Page_Login.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Insekten-Portal an."
            grpZugangsdaten.Text = "Zugangsdaten zum Portal"
        Else
            Me.Text = "Export in das Portal " & PortalName
            Page_Login.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal " & PortalName & " an."
            ' Only the group caption passes the name through Beschriftung.Wortgetreu; the title
            ' and the page description use it unchanged.
            grpZugangsdaten.Text = "Zugangsdaten zum Portal " & Beschriftung.Wortgetreu(PortalName)
        End If
    End Sub

#End Region
#Region "Hilfsfunktionen"

    ' Form initialisieren
    Private Sub InitForm()

        ' Abbruch, wenn keine Applikation verfügbar
        If _App Is Nothing Then Exit Sub

        ' Registrywerte einlesen
        txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
        ' Read through the protected getter to match Save34uFormSettingGeschuetzt in BeforeFinish.
        txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", Nothing)
        ' Ja/Nein-Elemente hinzufügen
        cboStoreLoginData.AddItem("0", "Nein", "", Nothing)
        ' Keys "0" and "1" are the values written back under StoreLoginData and tested in
        ' BeforeFinish.
        cboStoreLoginData.AddItem("1", "Ja", "", Nothing)
        ' Wert einlesen
        cboStoreLoginData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")), "1", "0")

        ' Kopfsymbol setzen
        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.insekten_Karte))

    End Sub

#End Region

End Class
End Namespace
