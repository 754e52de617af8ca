' Converts an exchange file into a new database file and prepares it for use. ShowAssistent lets
' the user choose both paths in a dialog; ConvertMBCX then deletes any existing target, has the
' converter create the target, and opens it in a separate clsApplication instance. It runs
' data-model updates where needed, makes sure the local reference list file is valid, and imports
' that file into the new database. Wait-bar events from the import are passed on to the caller.
' Most failed steps show a message box and return False; an unsuccessful import returns False with
' no message from this class, because its result message box is turned off.
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents

Public Class clsConvert_MBCX

#Region "Variablen"

	''' <summary>
	''' The caller's application, used for message titles, the main window, the converter and the
	''' reference file; the target database is opened in its own instance.
	''' </summary>
	Private _App As clsApplication
	Private _File_MBCX As String
	Private _File_MBCS As String

	''' <summary>
	''' Stays Nothing until ConvertMBCX creates it; its wait-bar events are re-raised by the
	''' handlers at the end.
	''' </summary>
	Private WithEvents _Import As clsImport

#End Region

#Region "Events"

	Public Event ShowWaitBar(sText As String)
	Public Event CloseWaitBar()

#End Region

#Region "Eigenschaften"

	''' <summary>
	''' Can be set directly instead of through ShowAssistent before ConvertMBCX is called.
	''' </summary>
	Public Property File_MBCX As String
		Get
			Return _File_MBCX
		End Get
		Set(value As String)
			_File_MBCX = value
		End Set
	End Property

	Public Property File_MBCS As String
		Get
			Return _File_MBCS
		End Get
		Set(value As String)
			_File_MBCS = value
		End Set
	End Property

#End Region

#Region "Konstruktoren/Destruktoren"

	Public Sub New(Application As clsApplication)
		_App = Application
	End Sub

#End Region

#Region "Methoden"

	Public Function ShowAssistent() As Boolean

		Dim xfrm As New frmAssiConvertMBCX(_App)

		' If the dialog is cancelled, both paths keep their previous values.
		If xfrm.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Return False

		_File_MBCS = xfrm.MBCS_File
		_File_MBCX = xfrm.MBCX_File

		Return True

	End Function

	Public Function ConvertMBCX() As Boolean

		Dim xError As String = ""

		' The source is checked first, so a missing source never causes an existing target to be
		' deleted.
		If Not File.Exists(File_MBCX) Then
			MessageBox.Show("Die angegebene Austauschdatei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		'Zieldatenbankdatei löschen.
		If File.Exists(File_MBCS) Then File.Delete(File_MBCS)
		If File.Exists(File_MBCS) Then
			MessageBox.Show("Eine bereits vorhandene Zieldatenbank konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		'MBCS-Zieldatenbank erstellen.
		File_MBCS = _App.NetObjects.Functions.MBCXToDataBaseFile(File_MBCX, File_MBCS)

		If Not File.Exists(File_MBCS) Then
			MessageBox.Show("Die Zieldatenbank konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		'Öffnen
		Dim xApp As New clsApplication
		Dim xTables As New MultiBaseCS.Tables.clsTables
		With xApp.Database
			.ApplicationTableVersion = xTables.TableVersion
			.MinTableVersion = 205
			.DoDataBaseChecks = True
			.ConnectDataBase(File_MBCS, True, True, "", True)

			' The paths are compared trimmed and lower-cased, so a difference in letter case alone
			' is not treated as a failure to open.
			If .DataBasePath.Trim.ToLower <> File_MBCS.Trim.ToLower Then
				MessageBox.Show("Die angegebene Zieldatenbank konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Return False
			End If

			'Datenmodell-Updates durchführen
			If .Version.MustUpdateDataBase Then

				' CanUpdateDataBase fills xError with the reason it refuses, and that reason is
				' shown as is.
				If Not .Version.CanUpdateDataBase(xError) Then
					MessageBox.Show(xError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return False
				End If

				If Not .Version.UpdateDataBase(True, xError, _App.TestLauf) Then
					MessageBox.Show("Die Zieldatenbank konnte nicht aktualisiert werden." & vbCrLf & vbCrLf & xError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Return False
				End If

			End If
		End With

		'Import vorbereiten
		If Not _App.System.LocalRefXFileValid Then _App.NetObjects.Referenz.UpdateLocalRefXFile(True)

		If Not _App.System.LocalRefXFileValid Then
			MessageBox.Show("Es konnte kein Referenzlistenupdate für die Verarbeitung gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		End If

		_Import = New clsImport

		With _Import
			.Application = xApp
			' The import runs against xApp, so the reference list goes into the new target
			' database.
			.Type = eImportTypes.MBREF_Referenzlistenupdate
			.FileName = _App.System.LocalRefXFileName
			.ShowImportResultMsgBox = False

			' Only Successful lets the method return True; every other result returns False.
			Select Case .StartImport
				Case eImportResult.Successful

				Case Else
					Return False
			End Select

		End With


		Return True
	End Function

	Private Sub _Import_CloseWaitBar() Handles _Import.CloseWaitBar
		RaiseEvent CloseWaitBar()
	End Sub

	Private Sub _Import_ShowWaitBar(sText As String) Handles _Import.ShowWaitBar
		RaiseEvent ShowWaitBar(sText)
	End Sub

#End Region

End Class
