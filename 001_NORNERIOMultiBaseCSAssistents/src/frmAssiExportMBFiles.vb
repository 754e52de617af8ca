''' <summary>
''' A single-page Krypton wizard dialog that collects export options: a target file path and two
''' checkboxes for timeline and journal items. After the dialog closes with OK, the caller reads the
''' choices through Filename, UseTimeLineItems and UseJournalItems. The constructor only stores the
''' application. Assigning the Application property also resets the captions and re-checks both
''' options. BeforeFinish refuses to finish while the file name is blank, and Cancel closes the
''' dialog with DialogResult.Cancel.
''' </summary>
Public Class frmAssiExportMBFiles
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Registry section name passed to the application's save-file dialog, together with the value
    ''' name LastExportFile.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportMBFiles"

    Dim _App As BaseClasses.clsApplication = Nothing

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            ' Unlike the constructor, setting the property re-applies the captions and re-checks
            ' both options, so any choice the user already made is overwritten.
            RefreshDesign()
        End Set
    End Property


    Public ReadOnly Property Filename As String
        Get
            Return txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property UseTimeLineItems As Boolean
        Get
            Return chkUseTimeLineItems.Checked
        End Get
    End Property

    Public ReadOnly Property UseJournalItems As Boolean
        Get
            Return chkUseJournalItems.Checked
        End Get
    End Property

    Public Sub New(ByVal Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
    End Sub

    Private Sub RefreshDesign()

        GroupBox1.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Page_Main.Description = "Legen Sie hier die Exportoptionen fest."
        Page_Main.Title = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.Text = "MultiBaseCS"

        ' Both item types start enabled and selected, but these defaults apply only once
        ' Application is assigned.
        chkUseTimeLineItems.Enabled = True
        chkUseTimeLineItems.Checked = True

        chkUseJournalItems.Enabled = True
        chkUseJournalItems.Checked = True

    End Sub

    Private Sub frmAssiSaveSQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            ' With Next and Back hidden, the wizard behaves as a one-page dialog that is finished
            ' directly.
            .NextButton.Visible = False
            .BackButton.Visible = False

            .FinishButton.Enabled = True
        End With
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Main.CancelClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Main.FinishClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
        Dim sFileName As String = ""

        sFileName = _App.ShowSaveFileDialog("Bilder und Dokumente exportieren", cRegistryName, "LastExportFile", "MultiBaseCS Bilder und Dokumente-Datei (*.mbfilesx)|*.mbfilesx", 1, ".mbfilesx", "MultiBaseCS_Dokumente.mbfilesx")
        ' An empty result leaves the current file name unchanged.
        If sFileName = "" Then Exit Sub

        txtFileName.Value = sFileName
    End Sub

    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        ' Because of Trim, a name made only of spaces counts as missing. Setting e.Cancel keeps
        ' the dialog open so a file can still be chosen.
        If Filename.Trim = "" Then
            MessageBox.Show("Bitte geben Sie eine Exportdatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub frmAssiExportMBFiles_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Without an image the label keeps 30 logical pixels of margin, and with one it keeps 97
        ' to make room for the picture. The height is fixed at 35, and all values are scaled by
        ' LogicalToDeviceUnits, so at 200% scaling 97 becomes 194 device pixels.
        If PictureBox.Image Is Nothing = True Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub
End Class
