' Runs a one-page wizard that collects a MultiBaseCS exchange file as the source and a database
' file as the target, then closes with OK or Cancel. The caller reads the two paths from MBCX_File
' and MBCS_File once the dialog returns. Whenever the source path changes, _FileType is set from
' the extension that the application functions report for that file. This type decides which save
' dialog the target button opens and which extension the target path gets. The target button
' therefore does nothing useful until a known source has been chosen. Finish checks both paths
' before it sets DialogResult.
Imports NORNERIO.Standard.Controls

Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmAssiConvertMBCX

#Region " Private Declarations "

    ''' <summary>
    ''' Section name under which both file dialogs and Save34uFormSetting store the last used paths.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiConvertMBCX"

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Only txtMBCX_ValueChanged sets this. It stays Unbekannt until the source file exists and
    ''' reports .mbcs or .mbce.
    ''' </summary>
    Private _FileType As eFileType = eFileType.Unbekannt

    Private Enum eFileType As Integer
        Unbekannt = 0
        MBCS = 1
        MBCE = 2
    End Enum

#End Region

#Region " Public Properties"

    ''' <summary>
    ''' Lets the caller preset the source path before showing the dialog and read it after OK. The
    ''' setter trims the value it receives.
    ''' </summary>
    Public Property MBCX_File As String
        Get
            Return txtMBCX.Value
        End Get
        Set(value As String)
            txtMBCX.Value = value.Trim
        End Set
    End Property

    Public Property MBCS_File As String
        Get
            Return txtMBCS.Value
        End Get
        Set(value As String)
            txtMBCS.Value = value.Trim
        End Set
    End Property

#End Region

#Region " Konstruktor"

    Public Sub New(Application As BaseClasses.clsApplication)
        InitializeComponent()

        _App = Application

        Me.WizardControl.CancelButton.Text = "&Abbrechen"
        Me.WizardControl.FinishButton.Text = "&Fertigstellen"

        ' The wizard has only one page, so Next and Back are hidden and Finish is active from the
        ' start. Checks are left to FinishClick.
        WizardControl.NextButton.Visible = False
        WizardControl.BackButton.Visible = False
        WizardControl.FinishButton.Enabled = True

        With Page_Main
            .Description = "Geben Sie die Quelldatei, das aktuelle Referenzlisten-Update" & vbCrLf &
                            "sowie eine Zieldatenbank an."
            .Title = "MultiBaseCS Austauschdatei konvertieren"
        End With
    End Sub

#End Region

#Region " Private Events"

    Private Sub txtMBCX_ButtonClick(Sender As System.Object) Handles txtMBCX.ButtonClick
        Dim files As List(Of String) = _App.ShowOpenFileDialog("MultiBaseCS Austauschformat auswählen ...", cRegistryName,
                                                               "LastOpenMBCEX", "MultiBaseCS Austauschformate|*.mbcx;*.mbcex", 1, False)

        ' An empty list covers a cancelled dialog. Only the first file is used, and its path is
        ' saved as the new last folder.
        If files.Count > 0 Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenMBCEX", files(0))
            txtMBCX.Value = files(0)
        End If
    End Sub

    Private Sub txtMBCS_ButtonClick(Sender As Object) Handles txtMBCS.ButtonClick
        ' The chosen dialog and default extension follow the type detected from the source, so a
        ' source must be chosen first.
        Select Case _FileType
            Case eFileType.Unbekannt
                MessageBox.Show("Bitte wählen Sie zunächst eine Austauschdatei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case eFileType.MBCE
                ' The default name is the source base name with the target extension. For example,
                ' D:\Daten\Kunden.mbcx becomes Kunden.mbce.
                Dim defaultFile As String = System.IO.Path.GetFileNameWithoutExtension(txtMBCX.Value) + ".mbce"
                Dim file As String = _App.ShowSaveFileDialog("MultiBaseCS Datenbank angeben ...", cRegistryName, "LastSaveMBCE",
                                                             "MultiBaseCS Datenbank (*.mbce)|*.mbce", 1, ".mbce", defaultFile)

                ' An empty or blank result means the user cancelled, so both the registry and the
                ' field stay unchanged.
                If file.Trim <> "" Then
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveMBCE", file)
                    txtMBCS.Value = file
                End If

            Case eFileType.MBCS
                Dim defaultFile As String = System.IO.Path.GetFileNameWithoutExtension(txtMBCX.Value) + ".mbcs"
                Dim file As String = _App.ShowSaveFileDialog("MultiBaseCS Datenbank angeben ...", cRegistryName, "LastSaveMBCS",
                                                             "MultiBaseCS Datenbank (*.mbcs)|*.mbcs", 1, ".mbcs", defaultFile)

                If file.Trim <> "" Then
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveMBCS", file)
                    txtMBCS.Value = file
                End If
        End Select
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Main.CancelClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Main.FinishClick
        ' The source must exist. The target is only checked for being non-empty, not for
        ' existence.
        If Not System.IO.File.Exists(txtMBCX.Value.Trim) Then
            MessageBox.Show("Bitte geben Sie die zu konvertierende MultiBaseCS Austauschdatei an.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If txtMBCS.Value.Trim = "" Then
            MessageBox.Show("Bitte geben Sie eine Zieldatenbank für die Konvertierung an.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub txtMBCX_ValueChanged(Sender As System.Object) Handles txtMBCX.ValueChanged
        If Not IO.File.Exists(txtMBCX.Value) Then
            _FileType = eFileType.Unbekannt
        Else
            Dim fileExtension As String = _App.NetObjects.Functions.MBCXDataBaseFileExtension(txtMBCX.Value)

            Select Case fileExtension
                Case ".mbcs"
                    _FileType = eFileType.MBCS

                Case ".mbce"
                    _FileType = eFileType.MBCE

                Case Else
                    _FileType = eFileType.Unbekannt
            End Select
        End If

        ' Keeps an existing target path in step with the detected type. For example, ziel.mbcs
        ' becomes ziel.mbce. Replace changes every occurrence in the path, and an Unbekannt type
        ' leaves the target untouched.
        Select Case _FileType
            Case eFileType.MBCE
                txtMBCS.Value = txtMBCS.Value.Replace(".mbcs", ".mbce")

            Case eFileType.MBCS
                txtMBCS.Value = txtMBCS.Value.Replace(".mbce", ".mbcs")

        End Select
    End Sub

#End Region

    Private Sub frmAssiConvertMBCX_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If PictureBox.Image Is Nothing Then
            ' The label is widened when no picture is shown. The 30 and 97 logical margins are
            ' scaled to the current DPI.
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
