' A wizard dialog that collects the settings for a CSV export: the output folder, the delimiter,
' the text qualifier, the data source and two filter flags. The constructor fills the controls
' with the last-used values from the per-application form settings. BeforeFinish checks the file
' page and can block finishing. Finish stores the values again and closes with OK. Callers read
' the choices through the read-only properties once the dialog returns OK.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiExportCSVWolf

#Region "Felder"

    ''' <summary>
    ''' Settings key used for both loading and saving; renaming it makes earlier saved values
    ''' unreachable.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportCSVWolf"

    ''' <summary>
    ''' Assigned in the constructor and used later for the settings store and as the owner window of
    ''' the folder dialog.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

#End Region

#Region "Eigenschaften"

    Public ReadOnly Property ExportFolder() As String
        Get
            ' The trimmed path is also what Finish saves as LastExportPath.
            Return txtExportPath.Value.Trim
        End Get
    End Property

    Public ReadOnly Property DataSourceModus() As BaseClasses.clsEnums.eDataSourceMode
        Get
            ' Only index 1 maps to DataBase; any other index, including -1 when nothing is
            ' selected, yields ActiveFilter.
            If rgDatenquelle.SelectedIndex = 1 Then
                Return BaseClasses.clsEnums.eDataSourceMode.DataBase
            Else
                Return BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    Public ReadOnly Property Textbegrenzung() As String
        Get
            ' Returned untrimmed, so a space is kept as a valid qualifier character.
            Return txtTextbegrenzung.Value
        End Get
    End Property

    Public ReadOnly Property Trennzeichen() As String
        Get
            Return txtTrennzeichen.Value
        End Get
    End Property

    Public ReadOnly Property IsUseVerwendung() As Boolean
        Get
            Return chkUseVerwendung.Checked
        End Get
    End Property

    Public ReadOnly Property OnlyQualityChecked() As Boolean
        Get
            Return chkOnlyQualityChecked.Checked
        End Get
    End Property

    Public ReadOnly Property IsExportBehoerdenintern() As Boolean
        Get
            'nur sinnvoll, wenn der Datenumfang beschränkt ist.
            If IsUseVerwendung() = False Then
                ' When IsUseVerwendung is off, this returns False regardless of the checkbox
                ' state.
                Return False
            End If
            Return chkExportBehoerdenintern.Checked
        End Get
    End Property

#End Region

#Region "Konstruktor"

    Public Sub New(Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.  
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.  
        _App = Application
        txtExportPath.Value = ""
        ' Read-only, so the path can only change through the folder browser button.
        txtExportPath.IsReadOnly = True
        With _App.NetObjects.Registry
            txtExportPath.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPath", "")
            txtTrennzeichen.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Trennzeichen", ",")
            ' Chr(34) is the double quote, the default text qualifier on first use.
            txtTextbegrenzung.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Textbegrenzung", Chr(34))
            ' These two flags are reset on every opening and are not restored from settings.
            chkExportBehoerdenintern.Checked = False
            chkUseVerwendung.Checked = True
            ' Stored as "1" or "0"; CBool turns "1" into True and "0" into False, and the default
            ' "1" leaves the box checked on first use.
            chkOnlyQualityChecked.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyQualityChecked", "1"))
        End With

    End Sub

#End Region

#Region "Ereignisbehandlung"

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' The result is set before saving, so the caller sees OK once Close returns.
        DialogResult = System.Windows.Forms.DialogResult.OK
        With _App.NetObjects.Registry
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPath", ExportFolder)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Trennzeichen", Trennzeichen)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Textbegrenzung", Textbegrenzung)
            ' Written as "1"/"0" to match the CBool read in the constructor.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyQualityChecked", CType(IIf(OnlyQualityChecked, "1", "0"), String))
        End With
        Close()
    End Sub

    ''' <summary>
    ''' Runs before Finish; setting e.Cancel to True stops Finish, so nothing is saved.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        Dim PageName As String = WizardControl.SelectedPage.Name

        'Eingaben prüfen
        If PageName = Page_File.Name Then
            If txtExportPath.Value = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ausgabeverzeichnis angegeben", "Es ist kein Ausgabeverzeichnis für die CSV-Dateien festgelegt.", "MultiBaseCS", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                e.Cancel = True
            End If
            If txtTrennzeichen.Value = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kein Trennzeichen angegeben", "Es ist kein Trennzeichen für die CSV-Dateien festgelegt.", "MultiBaseCS", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                e.Cancel = True
            End If
            If txtTextbegrenzung.Value = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Textbegrenzung angegeben", "Es ist kein Zeichen für die Textbegrenzung für die CSV-Dateien festgelegt.", "MultiBaseCS", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                e.Cancel = True
            End If
        End If

        ' Puts the cursor back whether or not finishing was cancelled.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtExportPath_ButtonClick(Sender As Object) Handles txtExportPath.ButtonClick
        Using Dialog As New Windows.Forms.FolderBrowserDialog

        With Dialog
            ' Opens the browser at the current folder when one is already set.
            If txtExportPath.Value.Trim <> "" Then .SelectedPath = txtExportPath.Value.Trim
            .ShowNewFolderButton = True
            .Description = "Ausgabeverzeichnis auswählen"
            ' Exit Sub inside Using still disposes the dialog and leaves the path unchanged.
            If .ShowDialog(_App.System.MainWindow) <> Windows.Forms.DialogResult.OK Then Exit Sub
        End With

        txtExportPath.Value = Dialog.SelectedPath
        End Using
    End Sub

#End Region

End Class
End Namespace
