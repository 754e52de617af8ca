' Wizard dialog that collects an output Access .mdb file, a federal state and a starting year for
' positive records, restoring the last file name and year from stored form settings when it is
' built. The file button picks a path and remembers it as confirmed. Finish checks the file, state
' and year before saving the settings and closing with OK, while Cancel closes with Cancel.
' Callers then read Filename, Bundesland and Jahr.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class frmAssiExportBundeslandvorkommen

    Private Const cRegistryName As String = "Assistents.frmAssiExportBundeslandvorkommen"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Empty until a path is picked through the file button, then handed to clsAusgabedatei.Pruefen
    ''' on Finish.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""

    Public ReadOnly Property Filename As String
        Get
            Return txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property Bundesland As eBundeslaender
        Get
            Return cboBundesland.Bundesland
        End Get
    End Property

    ''' <summary>
    ''' Non-numeric text yields 0, which Finish rejects because it lies below 1753.
    ''' </summary>
    Public ReadOnly Property Jahr As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahr.Value) Then
                Return CInt(txtJahr.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
        WizardControl.ZurueckSichtbar = False
        WizardControl.FertigErlaubt = True
        Page_Main.DescriptionText = "Legen Sie Datei, Bundesland und Positivnachweis fest."
        Page_Main.Text = "Angaben zum Export"

        txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", "")
        ' The year defaults to the current year minus 20 when no setting exists.
        txtJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", CStr(Now.Year - 20))

    End Sub

    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick

        Dim Dateiname As String = _App.ShowSaveFileDialog("Ausgabedatei festlegen", cRegistryName, "FileName", "Microsoft Access-Datenbank (*.mdb)|*.mdb", 1, ".mdb", "")
        ' A blank result leaves both the field and the confirmed path unchanged.
        If Dateiname.Trim = "" Then Exit Sub

        txtFileName.Value = Dateiname
        _AusgabedateiBestaetigt = Dateiname

    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel

        DialogResult = DialogResult.Cancel
        Close()

    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish

        If clsAusgabedatei.Pruefen(_App, txtFileName, ".mdb", _AusgabedateiBestaetigt) = False Then Exit Sub

        ' The enum's zero value counts as no state selected.
        If cboBundesland.Bundesland = CType(0, eBundeslaender) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Bundesland ausgewählt", "Bitte wählen Sie ein Bundesland aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Accepts 1753 through the current year inclusive, so a year after the current year is
        ' rejected.
        If Jahr < 1753 OrElse Jahr > Now.Year Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Jahr", "Bitte geben Sie das Jahr an, ab dem ein Nachweis der Art als Positivnachweis gewertet wird (1753 bis " & CStr(Now.Year) & ").", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Settings are written only after every check has passed, so rejected input is never
        ' stored.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", txtFileName.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahr", CStr(Jahr))

        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub frmAssiExportBundeslandvorkommen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The state is not read from the stored settings but taken from the application's system
        ' state each time the form is shown.
        cboBundesland.Bundesland = _App.System.Bundesland
    End Sub

End Class
End Namespace
