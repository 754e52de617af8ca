' A single-page wizard dialog that collects an export file path and two scope flags for exporting
' pictures and documents. The caller constructs it with the application object, shows it, and
' after an OK result reads Filename, UseTimeLineItems and UseJournalItems. The browse button fills
' the path through the application's save dialog. BeforeFinish blocks finishing while the path is
' blank, so an OK result always comes with a non-blank name.
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx

Public Class frmAssiExportMBFiles
    Const cRegistryName As String = "Assistents.frmAssiExportMBFiles"

    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' The setter reruns RefreshDesign, which checks both scope boxes again, so assigning after the
    ''' user has changed them discards their choices.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property Filename() As String
        Get
            ' This returns the text untrimmed, so the caller gets any surrounding spaces the user
            ' typed.
            Return txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property UseTimeLineItems() As Boolean
        Get
            Return chkUseTimeLineItems.Checked
        End Get
    End Property

    Public ReadOnly Property UseJournalItems() As Boolean
        Get
            Return chkUseJournalItems.Checked
        End Get
    End Property

    Public Sub New(Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = Application

        RefreshDesign()
    End Sub

    Private Sub RefreshDesign()
        grp_Main.Text = "Exportdatei und Umfang"
        Page_Main.DescriptionText = "Legen Sie die Exportdatei und den Umfang des Exports fest."
        Page_Main.Text = "Exportoptionen"

        Me.Text = "Bilder und Dokumente exportieren"

        Pflichtfelder.Kennzeichnen(itemFileName, True)

        chkUseTimeLineItems.Enabled = True
        chkUseTimeLineItems.Checked = True

        chkUseJournalItems.Enabled = True
        chkUseJournalItems.Checked = True
    End Sub

    ''' <summary>
    ''' Back is hidden and Finish is allowed at once because there is only one page. Validation is
    ''' left to BeforeFinish.
    ''' </summary>
    Private Sub frmAssiExportMBFiles_Load(sender As Object, e As EventArgs) Handles Me.Load
        With WizardControl
            .ZurueckSichtbar = False
            .FertigErlaubt = True
        End With
    End Sub


    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
        Dim fn As String = ""

        fn = _App.ShowSaveFileDialog("Bilder und Dokumente exportieren", cRegistryName, "LastExportFile", "MultiBaseCS Bilder und Dokumente-Datei (*.mbfilesx)|*.mbfilesx", 1, ".mbfilesx", "MultiBaseCS_Dokumente.mbfilesx")
        ' If the save dialog gives back nothing, the path already in the box stays unchanged.
        If fn = "" Then
            Exit Sub
        End If

        txtFileName.Value = fn
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the dialog open, so Finish never sets OK. A name of "  " trims to ""
    ''' and is rejected too.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        If Me.Filename.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Exportdatei angegeben", "Bitte geben Sie eine Exportdatei an.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            e.Cancel = True

            Exit Sub
        End If
    End Sub
End Class
End Namespace
