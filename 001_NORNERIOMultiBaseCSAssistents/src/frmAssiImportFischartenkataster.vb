' A wizard dialog that collects the settings for importing from the Fischartenkataster database:
' the UDL file path, the import mode, a tolerance value and a year. The constructor fills the
' input controls and restores the last used values from per-application form settings. BeforeNext
' keeps the user on the first page until the chosen file exists. Finish writes the current values
' back to those settings and closes with OK, while Cancel closes with Cancel. The caller then
' reads the results through the read-only properties.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.Eingabe
Imports System.ComponentModel

Public Class frmAssiImportFischartenkataster

	''' <summary>
	''' This is the key for every setting of this form, so loading in InitForm and saving in the
	''' Finish handler both depend on these same value names.
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiImportFischartenkataster"

	Private _App As BaseClasses.clsApplication = Nothing


	Public ReadOnly Property FileName() As String
		Get
			Return txtUDLFile.Value.Trim()
		End Get
	End Property

	Public ReadOnly Property ChangedProbestellen() As Boolean
		Get
			Return optChanged.Checked
		End Get
	End Property

	Public ReadOnly Property UpdateProbestellenzuordnung() As Boolean
		Get
			Return chkUpdateProbestellenzuordnung.Checked
		End Get
	End Property

	''' <summary>
	''' Empty or non-numeric input yields 0 instead of an exception, so "250" gives 250 and "" gives
	''' 0.
	''' </summary>
	Public ReadOnly Property ToleranzGewaesserzuordnung() As Integer
		Get
			If clsGlobalFunctions.IsNumber(txtToleranz.Value) = False Then
				Return 0
			Else
				Return CInt(txtToleranz.Value)
			End If
		End Get
	End Property

	''' <summary>
	''' Returns 0 both for the "- keine Auswahl -" entry, whose key is "0", and for non-numeric
	''' text, so 0 means no year was chosen.
	''' </summary>
	Public ReadOnly Property Jahr() As Integer
		Get
			If clsGlobalFunctions.IsNumber(txtJahr.Value) = False Then
				Return 0
			Else
				Return CInt(txtJahr.Value)
			End If
		End Get
	End Property

	''' <summary>
	''' InitializeComponent must run before InitForm because InitForm writes into the
	''' designer-created controls. _App must also be set first, since InitForm reads the stored
	''' settings through it.
	''' </summary>
	Public Sub New(ByVal Application As BaseClasses.clsApplication)

		InitializeComponent()
		_App = Application

		InitForm()

	End Sub

	Private Sub RefreshDesign()

		Page_UDLFile.Title = "Import aus der Datenbank Fischartenkataster"
		Page_UDLFile.Description = "Wählen Sie eine UDL-Datei als Datenquelle aus."
		Page_Modus.Title = "Import aus der Datenbank Fischartenkataster"
		Page_Modus.Description = "Legen Sie den gewünschten Importmodus fest."
		Page_Optionen.Title = "Import aus der Datenbank Fischartenkataster"
		Page_Optionen.Description = "Legen Sie weitere Importoptionen fest."
		grpUDLFile.Text = "UDL-Datei auswählen"

	End Sub


	Private Sub InitForm()

		txtUDLFile.Value = ""
		txtUDLFile.IsReadOnly = True

		With txtToleranz
			.Clear()
			.Type = eType.Textbox
			' Typed input is limited to digits, and the items added below offer common values.
			.AllowedChars = "0123456789"
			.AddItem("100", "100", "", Nothing)
			.AddItem("200", "200", "", Nothing)
			.AddItem("250", "250", "", Nothing)
			.AddItem("500", "500", "", Nothing)
			.AddItem("1000", "1000", "", Nothing)
		End With

		With txtJahr
			.Clear()
			.Type = eType.DropDown
			.AddItem("0", "- keine Auswahl -", "", Nothing)

			Dim l_CurrentYear As Integer = Now.Year

			' The list runs from 2000 through the year of the system clock, so it gains one entry
			' each calendar year.
			For l_year As Integer = 2000 To l_CurrentYear
				.AddItem(l_year.ToString(), l_year.ToString(), "", Nothing)
			Next
		End With

		txtUDLFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UDLFile", "")
		txtToleranz.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Toleranz", "100")
		txtJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", "0")
		' The Finish handler stores these flags as "1" or "0", so CBool turns "1" into True and
		' "0" into False.
		chkUpdateProbestellenzuordnung.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateProbestellenzuordnung", "0"))
		optChanged.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedProbestellen", "0"))

		' optNeu is set from the same stored flag, negated, so exactly one mode option is checked
		' after loading.
		optNeu.Checked = Not CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedProbestellen", "0"))

		RefreshDesign()

	End Sub

	''' <summary>
	''' Fills in the dialog parameters by reference before the control opens its file dialog. The
	''' current path is preselected, and only .udl files are listed.
	''' </summary>
	Private Sub txtUDLFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtUDLFile.FileDialog

		Cancel = False
		FileName = txtUDLFile.Value
		DialogType = eDialogType.OpenFileDialog
		FilterIndex = 1
		Title = "UDL-Datei auswählen ..."
		FileFilter = "UDL-Datei (*.udl)|*.udl"

	End Sub

	Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext

		If WizardControl.SelectedPage Is Nothing Then Exit Sub

		Select Case WizardControl.SelectedPage.Name
			Case Page_UDLFile.Name
				' Only the UDL page is validated. Setting e.Cancel keeps the wizard on that page.
				If System.IO.File.Exists(txtUDLFile.Value) = False Then

					MessageBox.Show("Bitte geben Sie eine Import-Datei an.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					e.Cancel = True

				End If

		End Select

		Me.Cursor = Cursors.Default

	End Sub

	Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel

		DialogResult = DialogResult.Cancel
		Close()

	End Sub

	Private Sub WizardControlPage_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

		With _App.NetObjects.Registry
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UDLFile", FileName)
			' The parsed numbers are saved rather than the raw text, so invalid input is stored as
			' "0" and comes back as 0 next time.
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Toleranz", CStr(ToleranzGewaesserzuordnung))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", CStr(Jahr))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateProbestellenzuordnung", CStr(IIf(UpdateProbestellenzuordnung, "1", "0")))
			.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedProbestellen", CStr(IIf(ChangedProbestellen, "1", "0")))
		End With

		DialogResult = DialogResult.OK
		Close()

	End Sub


	Private Sub frmAssiImportFischartenkataster_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

		'Set the width of the description label according to which banner is present.
		If PictureBox.Image Is Nothing Then
			' LogicalToDeviceUnits scales the margins to the screen DPI. The larger margin in the
			' other branch leaves room for the banner image.
			lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
		Else
			lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
		End If

	End Sub

End Class
