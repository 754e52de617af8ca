' A wizard dialog collects login data for a cloud portal export and the choice of data source. It
' checks that login before the wizard may finish and can optionally remember it. Load fills the
' user name, the protected password and the remember flag from form settings stored under
' cRegistryName. BeforeFinish checks the fields and, if the name has no '#', offers a list of
' clouds and appends "#id". It then checks the login, the upload permission and the data limit,
' cancelling the finish on the first failure, and saves or clears the stored login data.
' cmdCheckData runs the same lookup and login check but only reports the result, and the caller
' reads Username, Password and DataSourceModus after an OK result.
Option Strict On
Option Explicit On
Option Infer Off

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports System.ComponentModel


Namespace DevEx
Public Class frmAssiExportCloud
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase


#Region "Membervariablen"

	''' <summary>
	''' Key under which the user name, the password and the remember flag are stored per application
	''' title.
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiExportCloud"
	''' <summary>
	''' Shared by every handler; it is set by the constructor and can be replaced through the
	''' Application property.
	''' </summary>
	Private _App As clsApplication

#End Region


#Region "Eigenschaften"

    ''' <summary>
    ''' Ruft den Benutzernamen ab, der auf der 2. Seite ausgefüllt wurde.
    ''' </summary>
    Public ReadOnly Property Username As String
        Get
            ' After a cloud is picked in BeforeFinish or cmdCheckData, this value carries the
            ' "#id" suffix, e.g. "Tester#125".
            Return txtBenutzername.Value
        End Get
    End Property

    ''' <summary>
    ''' Ruft das Kennwort ab, das auf der 2. Seite ausgefüllt wurde.
    ''' </summary>
    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Value
        End Get
    End Property

    ''' <summary>
    ''' Ruft die Instanz der Applikation ab oder setzt sie.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft den DatenquelleModus aus der Seite "Datenquelle" ab.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As clsEnums.eDataSourceMode
        Get
            ' Only index 1 maps to DataBase; any other index, including 0 or -1 for no selection,
            ' yields ActiveFilter.
            If rgDatenquelle.SelectedIndex = 1 Then
                Return clsEnums.eDataSourceMode.DataBase
            End If
            Return clsEnums.eDataSourceMode.ActiveFilter
        End Get
    End Property

#End Region


#Region "Konstruktor"

    ''' <summary>
    ''' Initialisiert eine neue Instanz.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        _App = Application
    End Sub

#End Region


#Region "Ereignisprozeduren"

	Private Sub frmAssiExportCloud_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		' Without an application there are no settings or title to read, so the fields and the
		' combo stay empty.
		If _App Is Nothing Then Exit Sub
		txtBenutzername.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
		' The password is read through the protected setting with Decrypt as callback, matching
		' the Save34uFormSettingGeschuetzt calls in BeforeFinish.
		txtPassword.Value = _App.NetObjects.Registry.Get34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "", AddressOf NORNERIO.Standard.Components.clsGlobalFunctions.Decrypt)
		cboStoreLoginData.AddItem("0", "Nein", "", Nothing)
		cboStoreLoginData.AddItem("1", "Ja", "", Nothing)
		' The stored flag is "0" or "1" (written at the end of BeforeFinish); CBool("1") is True,
		' so the combo shows "1", while "0" gives False and "0".
		cboStoreLoginData.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", "0")), "1", "0")

		WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Cloud))
	End Sub

	''' <summary>
	''' Schließt den Dialog, wenn die Schaltfläche "Abbrechen" geklickt wurde.
	''' </summary>
	Private Sub WizardControl_Cancel(ByVal Sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
		' DialogResult is set before Close so the caller's ShowDialog returns Cancel.
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	''' <summary>
	''' Schließt den Dialog, wenn die Schaltfläche "Fertigstellen" geklickt wurde.
	''' </summary>
	Private Sub WizardControl_Finish(ByVal Sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
		' DialogResult is set before Close so the caller's ShowDialog returns OK and the caller
		' can read the properties.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	''' <summary>
	''' Prüft die eingegebenen Anmeldedaten beim Klick auf "Fertigstellen".
	''' </summary>
	Private Sub WizardControl_BeforeFinish(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeFinish
		' Setting e.Cancel keeps the wizard open; checks run in order, so only the first problem
		' is reported.
		If txtBenutzername.Value.Trim = "" Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Kein Benutzername angegeben", "Bitte geben Sie Ihren Benutzernamen für das Portal cloud.portal.example an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			e.Cancel = True
			Exit Sub
		End If

		If txtPassword.Value.Trim = "" Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kennwort angegeben", "Bitte geben Sie Ihr Kennwort für das Portal cloud.portal.example an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			e.Cancel = True
			Exit Sub
		End If

		Dim CloudService As clsCloudService
		Dim xRet As Integer
		Dim xErrorCode As String
		Dim xCloudID As Integer
		Dim dsListe As DataSet = Nothing
		Dim frmL As frmListSearch = Nothing

		Try
			CloudService = New clsCloudService(Application)
			With CloudService
				.Proxy = Application.Proxy.Proxy
				.IsQueryLogin = False
				.IsForSync = False
			End With
			' The name is trimmed but the password is passed as typed, although the empty check
			' above trims it.
			CloudService.Username = Username.Trim
			CloudService.Password = Password

			' A name without '#' lacks a cloud number, so the user's clouds are listed to pick
			' one; if GetClouds returns Nothing no list appears and the check below cancels.
			If Not CloudService.Username.Contains("#") Then
				dsListe = CloudService.GetClouds()
				If dsListe IsNot Nothing Then
					frmL = New frmListSearch
					_App.NetObjects.Functions.SetStyle_ListSearch(frmL, _App)
					With frmL
						.SortedColumn = "Bezeichnung"
						.Datatable = dsListe.Tables(0)
						.IndexColumn = "ID_Cloud"
						.HeaderTitle = "MultiBaseCS Cloud auswählen"
						.Text = "Export in das Portal cloud.portal.example"

						.ShowIndexColumn = False
						.VisibleColumns.Clear()
						.VisibleColumns.Add("Bezeichnung")

						.MultiSelect = True
					End With

					If frmL.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
						' Only ID_Cloud of the selection is used; an ID of 0 or less leaves the
						' name unchanged, while "Tester" with ID 125 becomes "Tester#125".
						xCloudID = CInt(frmL.SelectedValue("ID_Cloud"))
						If xCloudID > 0 Then
							txtBenutzername.Value = Username.Trim & "#" & CStr(xCloudID)
							' Username reads the text box again, so the service now gets the
							' suffixed name.
							CloudService.Username = Username.Trim
						End If
					End If

					frmL.Dispose()
					dsListe.Dispose()
				End If
			End If

			' Still no '#' when the list was cancelled, returned no positive ID or was not shown.
			If Not CloudService.Username.Contains("#") Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Cloud-Nummer fehlt", "Bitte geben Sie Ihren Benutzernamen inkl. der Cloud-Nummer an (z. B.: Tester#125).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				e.Cancel = True
				Exit Sub
			End If

			xErrorCode = ""
			' CheckLoginData fills xErrorCode through its argument; it is reset first so no
			' earlier text is shown.
			xRet = CloudService.CheckLoginData(xErrorCode)
			' Results below 1 count as a failed login; the code text and the error message go
			' into the message.
			If xRet < 1 Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Anmeldung fehlgeschlagen", CloudService.GetErrorCodeText(xRet) & vbNewLine & xErrorCode, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				e.Cancel = True
				Exit Sub
			End If
			' Permission and data limit are checked only after a successful login, and each
			' failure cancels the finish.
			If Not CloudService.CanUploadData() Then
				clsTaskDialog.ZeigeMeldung(Nothing,
										   "Keine Berechtigung",
										   "Sie besitzen keine Berechtigung, Daten in das Portal cloud.portal.example heraufzuladen.",
										   _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				e.Cancel = True
				Exit Sub
			End If
			If CloudService.CloudLimitReached() Then
				clsTaskDialog.ZeigeMeldung(Nothing,
										   "Datenlimit erreicht",
										   "Das Datenlimit Ihrer MultiBaseCS Cloud ist erreicht. Die Cloud nimmt derzeit keine Daten an. Bitte löschen Sie nicht mehr benötigte Daten in der Cloud oder wenden Sie sich an unseren Support, um ein größeres Datenvolumen einzurichten.",
										   _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				e.Cancel = True
				Exit Sub
			End If
			' This line is reached only when every check passed; each failing check leaves through
			' Exit Sub above, so nothing is saved for it.
			CloudService = Nothing

		Catch ex As Exception
			' Any exception is wrapped and rethrown, so the settings below are not written.
			Throw New Exception("Die Berechtigung für das Portal cloud.portal.example konnte nicht geprüft werden.", ex)
		End Try

		' With the flag "0" the stored name and password are overwritten with empty strings, so an
		' earlier saved login is not kept.
		With _App.NetObjects.Registry
			If cboStoreLoginData.Value = "1" Then
				.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", txtBenutzername.Value)
				.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", txtPassword.Value)
			Else
				.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "eMail", "")
				.Save34uFormSettingGeschuetzt(_App.Version.AppTitle, cRegistryName, "Password", "")
			End If
		End With

		' The flag is saved in both cases so Load restores the combo next time.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StoreLoginData", cboStoreLoginData.Value)
	End Sub

	''' <summary>
	''' Testet auf Knopfdruck die eingegebenen Anmeldeinformationen.
	''' </summary>
	Private Sub cmdCheckData_Click(sender As Object, ByVal e As System.EventArgs) Handles cmdCheckData.Click
		' Same lookup and login check as BeforeFinish, but failures only show a message, there is
		' no permission or limit check and nothing is saved.
		Dim CloudService As clsCloudService
		Dim dsListe As DataSet = Nothing
		Dim frmL As frmListSearch = Nothing
		Dim xCloudID As Integer
		Dim xRet As Integer
		Dim xErrorCode As String
		Dim xCloudname As String

		Try
			CloudService = New clsCloudService(Application)
			With CloudService
				.Proxy = Application.Proxy.Proxy
				.IsQueryLogin = False
				.IsForSync = False
			End With
			CloudService.Username = Username.Trim
			CloudService.Password = Password

			If Not CloudService.Username.Contains("#") Then
				dsListe = CloudService.GetClouds()
				If dsListe IsNot Nothing Then
					frmL = New frmListSearch
					_App.NetObjects.Functions.SetStyle_ListSearch(frmL, _App)
					With frmL
						.SortedColumn = "Bezeichnung"
						.Datatable = dsListe.Tables(0)
						.IndexColumn = "ID_Cloud"
						.HeaderTitle = "MultiBaseCS Cloud auswählen"
						.Text = "Export in das Portal cloud.portal.example"

						.ShowIndexColumn = False
						.VisibleColumns.Clear()
						.VisibleColumns.Add("Bezeichnung")

						.MultiSelect = True
					End With

					If frmL.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
						xCloudID = CInt(frmL.SelectedValue("ID_Cloud"))
						If xCloudID > 0 Then
							txtBenutzername.Value = Username.Trim & "#" & CStr(xCloudID)
							' Refresh and DoEvents let the updated name appear before the
							' following service calls run on this thread.
							txtBenutzername.Refresh()
							CloudService.Username = Username.Trim
							Windows.Forms.Application.DoEvents()
						End If
					End If

					frmL.Dispose()
					dsListe.Dispose()
				End If
			End If

			If Not CloudService.Username.Contains("#") Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Cloud-Nummer fehlt", "Bitte geben Sie Ihren Benutzernamen inkl. der Cloud-Nummer an (z. B.: Tester#125).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				Exit Sub
			End If

			xErrorCode = ""
			xRet = CloudService.CheckLoginData(xErrorCode)
			If xRet < 1 Then
				Application.ShowMsgBox_Error("Anmeldung fehlgeschlagen", CloudService.GetErrorCodeText(xRet) & vbNewLine & xErrorCode)
				Exit Sub
			End If

			' A successful login alone is not reported as valid; a blank cloud name counts as
			' invalid data.
			xCloudname = CloudService.GetCloudName()
			If xCloudname.Trim = "" Then
				Application.ShowMsgBox_Error("Zugangsdaten ungültig", "Die Zugangsdaten für das Portal cloud.portal.example sind nicht gültig.")
				Exit Sub
			End If

			Application.ShowMsgBox_Info(
				"Zugangsdaten gültig",
				"Die Zugangsdaten für das Portal cloud.portal.example sind gültig." &
				vbCrLf & vbCrLf &
				"Name der Cloud: " & xCloudname)
			CloudService = Nothing
		Catch ex As Exception
			' The exception itself is not shown or rethrown, unlike BeforeFinish; only a general
			' message appears.
			Application.ShowMsgBox_Error("Zugangsdaten konnten nicht geprüft werden", "Die Zugangsdaten für das Portal cloud.portal.example konnten nicht geprüft werden.")
		End Try
	End Sub

#End Region


End Class
End Namespace
