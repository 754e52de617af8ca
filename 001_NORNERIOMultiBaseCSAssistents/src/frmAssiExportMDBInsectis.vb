' Implements a wizard dialog that collects settings for exporting records as a Microsoft Access
' file in the Insectis/Mykis exchange format. The settings are the data source (whole database or
' active filter), the output path and two export options. The constructor sets the page texts,
' restores the last output path from the settings store and sets the option checkboxes. Before the
' file page can be left, the path is checked. Finish saves the path and both option flags and
' closes with OK, after which callers read the choices through the read-only properties; Cancel
' closes without saving.
#Region "Usings"
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
#End Region

Public Class frmAssiExportMDBInsectis

#Region "Privat Properties"
    ''' <summary>
    ''' Supplies the settings store and the current user; it must be set in the constructor before
    ''' the settings store or user are read there or in the Finish handler.
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
#End Region

#Region "Konstanten"
    ''' <summary>
    ''' The same key is used for reading in the constructor and writing in Finish, so the last path
    ''' saved is the one shown next time.
    ''' </summary>
    Const cRegistryName As String = "Assistents.frmAssiExportMDBInsectis"
    Const cApplicationName As String = "MultiBaseCS"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Any state other than the database option being checked yields ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode.DataBase
            Else
                Return MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            ' Trimmed, so " C:\a.mdb " becomes "C:\a.mdb", while Finish stores the untrimmed
            ' value.
            Return txtFileName.Value.Trim()
        End Get
    End Property

    Public ReadOnly Property IsUseVerwendung() As Boolean
        Get
            Return chkNoIntern.Checked
        End Get
    End Property

    Public ReadOnly Property IsExportBehoerdenintern() As Boolean
        Get
            Return chkExportBehoerdenintern.Checked
        End Get
    End Property
#End Region

#Region "Konstruktoren"
    Public Sub New(ByVal Application As MultiBaseCS.BaseClasses.clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        'Beschreibungstest der einzelnen Seiten zuweisen.
        With Page_Datasource
            .Description = "Legen Sie die Datenquelle für den Export fest."
            .Title = "Export als Insectis/Mykis Austauschformat"
        End With
        With Page_File
            .Description = "Legen Sie den Pfad zur Ausgabedatei fest."
            .Title = "Export als Insectis/Mykis Austauschformat"
        End With
        With Page_Optionen
            .Description = "Legen Sie weitere Exportoptionen fest."
            .Title = "Export als Insectis/Mykis Austauschformat"
        End With

        'Zuletzt eingegebenen Dateinamen anzeigen.
        With txtFileName
            .Value = ""
            .IsReadOnly = True
            ' Falls back to an empty string when nothing was saved, which leaves the field empty
            ' so the file-page check blocks advancing until a path is chosen.
            .Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", "")
        End With

        'Verwendung beachten anzeigen ?
        If Not _App.User.CanDisableHerausgabe Then
            chkNoIntern.Checked = True
            chkExportBehoerdenintern.Checked = False
            chkNoIntern.Enabled = False
            chkExportBehoerdenintern.Enabled = False
        Else
            chkNoIntern.Checked = True
            chkExportBehoerdenintern.Checked = False
            chkNoIntern.Enabled = True
            chkExportBehoerdenintern.Enabled = True
        End If
    End Sub
#End Region

#Region "· Handle txtFilename userdefinierte Dialogbox"
    ''' <summary>
    ''' Fills the ByRef arguments the control uses for its dialog: a save dialog starting at the
    ''' current path, limited to .mdb files, with the first filter selected.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog

        With txtFileName
            Cancel = False
            FileName = .Value
            DialogType = Standard.Controls.Eingabe.eDialogType.SaveFileDialog
            Title = "Microsoft Access-Datenbank exportieren ..."
            FileFilter = "Microsoft Access-Datenbank (*.mdb)|*.mdb"
            FilterIndex = 1
        End With

    End Sub
#End Region

#Region "Handle Button CancelClick"
    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
#End Region

#Region "Handle Button Finish"
    Private Sub WizardControl_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

        With _App.NetObjects.Registry
            ' Settings are saved before closing, and the flags are stored as "1" or "0".
            .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", txtFileName.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseVerwendung", IIf(IsUseVerwendung, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "ExportBehoerdenintern", IIf(IsExportBehoerdenintern, "1", "0"))
        End With

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
#End Region

#Region "Handle BeforeNext (Weiterklicken in der Wizard Datenseite (nächste Seite))"
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

        ' Only the file page is validated; other pages advance without checks.
        Select Case WizardControl.SelectedPage.Name
            Case Page_File.Name
                If txtFileName.Value.Trim() = "" Then
                    MessageBox.Show("Bitte geben Sie eine Ausgabe-Datei an.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not Standard.Components.clsGlobalFunctions.CanWrite(System.IO.Path.GetDirectoryName(txtFileName.Value)) Then
                    MessageBox.Show("Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If
            Case Else
        End Select

        ' Reached only when validation passes, because each failed check exits the handler first.
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "· Resize Leiste oben"
    Private Sub frmAssiExportMDBInsectis_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The label leaves a wider margin when the picture box shows an image, and
        ' LogicalToDeviceUnits scales the margins for display DPI, for example 30 becomes 60 at
        ' 200 percent.
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If

    End Sub
#End Region

End Class
