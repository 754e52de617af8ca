' A wizard dialog that collects the settings for an import: a UDL file path, a tolerance, a year,
' a yes/no choice for UpdateProbestellenzuordnung and a choice between the optChanged and optNeu
' options. InitForm fills the input controls and restores the last-used values from per-form
' registry settings. BeforeNext will not leave the file page until the path names an existing
' file. Finish saves the values, read back through the public properties, under the same registry
' keys and closes with OK, so callers read the properties after the dialog returns; Cancel closes
' without saving.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiImportFischartenkataster
    ''' <summary>
    ''' Registry section shared by the reads in InitForm and the writes in Finish; renaming it
    ''' orphans the saved values.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportFischartenkataster"

    ''' <summary>
    ''' Set in the constructor before InitForm runs, because InitForm and the event handlers need it
    ''' for registry access and the application title.
    ''' </summary>
    Dim _App As clsApplication = Nothing

    Public ReadOnly Property FileName() As String
        Get
            ' The value is trimmed here, but BeforeNext checks the untrimmed control value.
            Return txtUDLFile.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ChangedProbestellen() As Boolean
        Get
            Return optChanged.Checked
        End Get
    End Property

    Public ReadOnly Property UpdateProbestellenzuordnung() As Boolean
        Get
            ' Only the exact value "1" counts as true, which matches the "Ja" dropdown item.
            Return txtUpdateProbestellenzuordnung.Value = "1"
        End Get
    End Property

    Public ReadOnly Property ToleranzGewaesserzuordnung() As Integer
        Get
            ' Non-numeric or empty input yields 0, and "250" yields 250.
            If Not clsGlobalFunctions.IsNumber(txtToleranz.Value) Then Return 0

            Return CInt(txtToleranz.Value)
        End Get
    End Property

    Public ReadOnly Property Jahr() As Integer
        Get
            ' The "- keine Auswahl -" item has value "0", so it returns the same 0 as non-numeric
            ' input.
            If Not clsGlobalFunctions.IsNumber(txtJahr.Value) Then Return 0

            Return CInt(txtJahr.Value)
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf InitializeComponent() hinzu.
        _App = Application
        ' Must follow InitializeComponent and the _App assignment, since it fills the controls and
        ' reads the registry through _App.
        InitForm()
    End Sub

    Private Sub InitForm()
        txtUDLFile.Value = ""
        txtUDLFile.IsReadOnly = True

        With txtToleranz
            .Clear()
            .Type = Eingabe.eType.Textbox
            ' Only digits can be typed, and the listed values are offered as presets.
            .AllowedChars = "0123456789"
            .AddItem("100", "100")
            .AddItem("200", "200")
            .AddItem("250", "250")
            .AddItem("500", "500")
            .AddItem("1000", "1000")
        End With

        With txtJahr
            .Clear()
            .Type = Eingabe.eType.DropDownList
            .AddItem("0", "- keine Auswahl -")
            ' Runs from 2000 through the current year, so in 2025 there are 26 year entries after
            ' the "0" entry.
            For i As Integer = 2000 To Now.Year
                .AddItem(i.ToString(), i.ToString())
            Next
        End With

        With txtUpdateProbestellenzuordnung
            .Clear()
            .Type = Eingabe.eType.DropDownList
            .AddItem("0", "Nein")
            .AddItem("1", "Ja")
        End With

        txtUDLFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UDLFile", "")
        txtToleranz.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Toleranz", "100")
        txtJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", "0")
        txtUpdateProbestellenzuordnung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateProbestellenzuordnung", "0")
        ' The saved flag is "1" or "0", and CBool turns it into True or False, so the two options
        ' always start out opposite to each other.
        optChanged.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedProbestellen", "0"))
        optNeu.Checked = Not CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedProbestellen", "0"))
    End Sub

    Private Sub txtUDLFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtUDLFile.FileDialog
        ' Leaving Cancel false lets the dialog open, and passing the current path preselects that
        ' file.
        Cancel = False
        FileName = txtUDLFile.Value
        DialogType = NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType.OpenFileDialog
        FilterIndex = 1
        Title = "UDL-Datei auswählen"
        FileFilter = "UDL-Datei (*.udl)|*.udl"
    End Sub

    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext
        ' With no page selected there is nothing to validate.
        If WizardControl.SelectedPage Is Nothing Then Exit Sub

        Select Case WizardControl.SelectedPage.Name
            Case Page_UDLFile.Name
                ' Only the file page is checked here; setting e.Cancel keeps the wizard on that
                ' page.
                If Not IO.File.Exists(txtUDLFile.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Keine UDL-Datei ausgewählt",
                                               "Bitte wählen Sie eine UDL-Datei aus.",
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                End If
        End Select

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        With _App.NetObjects.Registry
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UDLFile", FileName)
            ' The parsed value is what gets saved, so non-numeric tolerance text is stored as "0".
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Toleranz", CStr(ToleranzGewaesserzuordnung))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", CStr(Jahr))
            ' Booleans are stored as "1" or "0", the form that InitForm reads back.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UpdateProbestellenzuordnung", CStr(IIf(UpdateProbestellenzuordnung, "1", "0")))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ChangedProbestellen", CStr(IIf(ChangedProbestellen, "1", "0")))
        End With

        ' OK tells the caller that the properties hold confirmed values.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
