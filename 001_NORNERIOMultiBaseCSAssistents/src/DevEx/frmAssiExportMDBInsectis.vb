' A wizard dialog that collects an output .mdb path and two export options. On construction it
' loads the previous choices from per-form registry settings, and it writes them back only when
' the wizard finishes. The caller reads the results through the read-only properties after the
' dialog returns OK. The file page cannot be left until the path passes clsAusgabedatei.Pruefen
' and its directory is writable. The path confirmed in the save dialog is handed to that check.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.DevEx.Eingabe


Namespace DevEx
Public Class frmAssiExportMDBInsectis

    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing        ' Stammobjekt
    Private Const cRegistryName As String = "Assistents.frmAssiExportMDBInsectis"
    Private Const cApplicationName As String = "MultiBaseCS"

    ''' <summary>
    ''' Stays empty until the file dialog has finished at least once, then holds its trimmed path
    ''' for clsAusgabedatei.Pruefen.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""

#Region " Eigenschaften "
    Public ReadOnly Property DataSourceModus() As MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode
        Get
            ' Index 1 selects the whole database; any other index, including -1 for no selection,
            ' falls back to the active filter.
            If rgDatenquelle.SelectedIndex = 1 Then
                Return MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode.DataBase
            Else
                Return MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Ausgabedatei.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return txtFileName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property IsUseVerwendung() As Boolean
        Get
            Return chkNoIntern.Checked
        End Get
    End Property

    ''' <summary>
    ''' Legt fest ob behördenintern exportiert werden soll
    ''' </summary>
    Public ReadOnly Property IsExportBehoerdenintern() As Boolean
        Get
            Return chkExportBehoerdenintern.Checked
        End Get
    End Property

    ''' <summary>
    ''' Only sets the window caption (true gives the MykIS title, false the InsectIS one) and stores
    ''' no state.
    ''' </summary>
    Public WriteOnly Property IstMykis() As Boolean
        Set(ByVal value As Boolean)
            Me.Text = If(value, "MykIS-Austauschdatei exportieren", _
                                "InsectIS-Austauschdatei exportieren")
        End Set
    End Property

#End Region


    Public Sub New(ByVal Application As MultiBaseCS.BaseClasses.clsApplication)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _App = Application

        With txtFileName
            .Value = ""
            .IsReadOnly = False
            ' Restores the last exported path, or empty when no setting has been saved yet.
            .Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", "")
        End With
        ' Users without CanDisableHerausgabe get locked options: UseVerwendung on and
        ' behördenintern off, whatever was saved before.
        If Not _App.User.CanDisableHerausgabe Then
            chkNoIntern.Checked = True
            chkExportBehoerdenintern.Checked = False
            chkNoIntern.Enabled = False
            chkExportBehoerdenintern.Enabled = False
        Else
            ' Settings are stored as "1"/"0" strings, and any other stored value reads as
            ' unchecked. When nothing is saved, UseVerwendung defaults to on and behördenintern to
            ' off.
            chkNoIntern.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UseVerwendung", "1") = "1"
            chkExportBehoerdenintern.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ExportBehoerdenintern", "0") = "1"
            chkNoIntern.Enabled = True
            chkExportBehoerdenintern.Enabled = True
        End If
    End Sub

#Region "Form-Events -------------------------------------------------"

#Region "Eingabe Dateinamen"
    ''' <summary>
    ''' Sets up the control's save dialog: it starts from the current text, asks before overwriting
    ''' and offers only *.mdb.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        Cancel = False
        FileName = txtFileName.Value
        DialogType = eDialogType.SaveFileDialog
        Title = "Microsoft Access-Datenbank exportieren"
        OverwritePromt = True
        FileFilter = "Microsoft Access-Datenbank (*.mdb)|*.mdb"
        FilterIndex = 1
    End Sub
    Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
        ' Trimmed the same way as FileName, so the two values line up when they are compared by
        ' the check.
        _AusgabedateiBestaetigt = txtFileName.Value.Trim
    End Sub
#End Region

#Region "Wizard"

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        ' Dialog beenden
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        ' Settings persist only here, so Cancel leaves the registry unchanged. The path is saved
        ' untrimmed, and for locked users the forced checkbox values are saved as well.
        With _App.NetObjects.Registry
            .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", txtFileName.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseVerwendung", IIf(IsUseVerwendung, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "ExportBehoerdenintern", IIf(IsExportBehoerdenintern, "1", "0"))
        End With
        ' Dialog beenden
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim PageName As String = WizardControl.SelectedPage.Name
        ' Only the file page is validated. Setting e.Cancel keeps the wizard on that page.
        If _
            PageName = Page_File.Name Then
            If Not clsAusgabedatei.Pruefen(_App, txtFileName, ".mdb", _AusgabedateiBestaetigt) Then
                e.Cancel = True
                Exit Sub
            End If
            ' Runs only after Pruefen succeeds and tests the directory part of the path; a failure
            ' shows a warning and blocks the step.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.CanWrite(IO.Path.GetDirectoryName(txtFileName.Value)) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Schreibrechte", "Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

#End Region
#End Region

End Class
End Namespace
