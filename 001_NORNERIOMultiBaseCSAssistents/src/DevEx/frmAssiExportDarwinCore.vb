' Wizard dialog that gathers the settings for a Darwin Core archive export: the target .zip file,
' the data limits, the metadata and the licence. On Load it fills the licence list from the enum
' and restores the last values from per-form registry settings. It then overrides the data-limit
' boxes for users without the matching right. BeforeNext checks each page as the user leaves it,
' and BeforeFinish checks the contact name before saving every setting back. The caller reads the
' result through the read-only properties and DialogResult, so Application must be set before Load
' or the controls stay unfilled.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiExportDarwinCore
#Region "Konstanten"
    ''' <summary>
    ''' Registry section for every setting this form reads or writes. It is also handed to
    ''' ShowSaveFileDialog with the same "LastExportFile" key, so both use one stored entry.
    ''' </summary>
    Const cRegistryName = "Assistents.frmAssiExportDarwinCore"
#End Region

#Region "lokale Variablen"
    Dim _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' Path last returned by the save-file dialog, passed with the path box to
    ''' clsAusgabedatei.Pruefen when leaving the file page. It stays empty if the user only typed a
    ''' path by hand.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""
#End Region

#Region "Properties"
    ' Datenabgrenzung
    Public ReadOnly Property IsUseVerwendung As Boolean
        Get
            ' These properties read the controls live, so they give whatever state the user left
            ' when the wizard ended.
            Return chkUseVerwendung.Checked
        End Get
    End Property

    Public ReadOnly Property IsUseHerausgabe As Boolean
        Get
            Return chkUseHerausgabe.Checked
        End Get
    End Property

    Public ReadOnly Property IsExportBehoerdenintern As Boolean
        Get
            Return chkExportBehoerdenintern.Checked
        End Get
    End Property

    Public ReadOnly Property IsExportBeobachterIDs As Boolean
        Get
            Return chkExportBeobachterIDs.Checked
        End Get
    End Property
    ' Metadaten
    Public ReadOnly Property MetaData_Titel As String
        Get
            Return txtMeta_Titel.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_GeographischeBeschreibung As String
        Get
            Return txtMeta_GeographischeBeschreibung.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_Beschreibung As String
        Get
            Return txtMeta_Beschreibung.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_Organisation As String
        Get
            Return txtMeta_Organisation.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_Position As String
        Get
            Return txtMeta_Position.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_Vorname As String
        Get
            Return txtMeta_Vorname.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_Nachname As String
        Get
            Return txtMeta_Nachname.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_EMail As String
        Get
            Return txtMeta_EMail.Value
        End Get
    End Property

    Public ReadOnly Property MetaData_License As clsEnums.eCreativeCommonsLicense
        Get
            ' Load adds each enum member keyed by its integer value, so the selected key casts
            ' straight back to the member.
            Return CType(txtMeta_License.Value, clsEnums.eCreativeCommonsLicense)
        End Get
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return txtExportPath.Value
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            ' Only two modes exist: any state other than optDataBase being checked yields
            ' ActiveFilter.
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property
#End Region

    Sub New(Application As clsApplication)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _App = Application
    End Sub

    ''' <summary>
    ''' Only updates the licence hint label. CC_0 and CC_BY show green, CC_BY_NC shows orange, and
    ''' every other member falls to the red text.
    ''' </summary>
    Private Sub RefreshButtons()
        Select Case MetaData_License
            Case clsEnums.eCreativeCommonsLicense.CC_0,
            clsEnums.eCreativeCommonsLicense.CC_BY
                lblMeta_License_Info.Text = "von GBIF akzeptiert"
                lblMeta_License_Info.Appearance.ForeColor = Color.DarkGreen

            Case clsEnums.eCreativeCommonsLicense.CC_BY_NC
                lblMeta_License_Info.Text = "von GBIF akzeptiert, jedoch nicht empfohlen"
                lblMeta_License_Info.Appearance.ForeColor = Color.Orange

            Case Else
                lblMeta_License_Info.Text = "von GBIF nicht akzeptiert"
                lblMeta_License_Info.Appearance.ForeColor = Color.Red
        End Select
    End Sub


    Private Sub frmAssiExportDarwinCore_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Set before the null guard, so the help button appears even when no application is
        ' attached.
        WizardControl.HilfeSichtbar = True

        If _App Is Nothing Then Exit Sub
        ' Cleared first so that a second Load does not list each licence twice.
        txtMeta_License.Clear()
        For Each i As clsEnums.eCreativeCommonsLicense In [Enum].GetValues(GetType(clsEnums.eCreativeCommonsLicense))
            txtMeta_License.AddItem(CType(i, Integer), clsEnums.GetEnumDescription(i), "", Nothing)
        Next
        txtExportPath.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportFile", "")
        ' Left editable so a path can be typed directly; such a path is then checked without a
        ' dialog-confirmed value.
        txtExportPath.IsReadOnly = False

        ' Metadaten einlesen
        txtMeta_Titel.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Titel", "")
        txtMeta_Beschreibung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Beschreibung", "")
        txtMeta_GeographischeBeschreibung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_GeographischeBeschreibung", "")
        txtMeta_Vorname.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Vorname", "")
        txtMeta_Nachname.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Nachname", "")
        txtMeta_Organisation.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Organisation", "")
        txtMeta_Position.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Position", "")
        txtMeta_EMail.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_EMail", "")
        ' The stored value is a string key, and the default "1" selects the member whose integer
        ' value is 1.
        txtMeta_License.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_License", CStr(1))

        ' Datenabgrenzung
        chkUseVerwendung.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseVerwendung", True))
        chkExportBehoerdenintern.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportBehoerdenintern", False))
        chkUseHerausgabe.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHerausgabe", True))
        ' Observer IDs are checked on every load and are never read from or saved to the registry.
        chkExportBeobachterIDs.Checked = True

        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.ExportDarwinCore))
        ' This runs after the registry reads on purpose. Users without CanDisableHerausgabe get
        ' fixed values and locked boxes, whatever was stored before.
        If Not _App.User.CanDisableHerausgabe Then
            chkUseHerausgabe.Checked = True
            chkUseVerwendung.Checked = True
            chkExportBehoerdenintern.Checked = False

            chkUseHerausgabe.Enabled = False
            chkUseVerwendung.Enabled = False
            chkExportBehoerdenintern.Enabled = False
        Else
            chkUseHerausgabe.Enabled = True
            chkUseVerwendung.Enabled = True
            chkExportBehoerdenintern.Enabled = True
        End If

        ' Brings the hint label in line with the licence just restored from the registry.
        RefreshButtons()
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' DialogResult tells the caller whether to run the export; Cancel saves nothing.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Other pages are checked in BeforeNext; only the contact surname is checked here. Settings
    ''' are saved only after this check passes, so a rejected finish leaves the stored values
    ''' unchanged.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        If txtMeta_Nachname.Value = "" Then
            Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kontakt angegeben", "Bitte geben Sie einen Namen für den Kontakt für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Return
        End If
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseVerwendung", chkUseVerwendung.Checked)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHerausgabe", chkUseHerausgabe.Checked)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportBehoerdenintern", chkExportBehoerdenintern.Checked)
        ' Saved under the same key ShowSaveFileDialog uses, so the next run starts from this file.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportFile", txtExportPath.Value)

        ' Metadaten speichern
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Titel", txtMeta_Titel.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Beschreibung", txtMeta_Beschreibung.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_GeographischeBeschreibung", txtMeta_GeographischeBeschreibung.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Vorname", txtMeta_Vorname.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Nachname", txtMeta_Nachname.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Organisation", txtMeta_Organisation.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_Position", txtMeta_Position.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_EMail", txtMeta_EMail.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Meta_License", txtMeta_License.Value)
    End Sub

    Private Sub txtExportPath_ButtonClick(Sender As Object) Handles txtExportPath.ButtonClick
        Dim s As String = ""

        ' Proposes today's date plus "_DarwinCore.zip", using filter index 1 and the .zip default
        ' extension. An empty result means the dialog was cancelled, and the old path is kept.
        s = _App.ShowSaveFileDialog("Darwin Core-Archiv exportieren", cRegistryName, "LastExportFile", "Zip-Dateien (*.zip)|*.zip", 1, ".zip", Now.ToString("yyyy-MM-dd") & "_DarwinCore.zip")
        If s = "" Then Exit Sub

        txtExportPath.Value = s
        _AusgabedateiBestaetigt = s
    End Sub

    Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        ' Checks depend on the page being left. The file page checks the path against .zip, and
        ' the metadata page requires a title and then a location description. Any other page
        ' passes.
        Select Case WizardControl.SelectedPage.Name
            Case Page_Filename.Name
                ' Setting Cancel keeps the wizard on the file page until the path check succeeds.
                If Not clsAusgabedatei.Pruefen(_App, txtExportPath, ".zip", _AusgabedateiBestaetigt) Then e.Cancel = True
            Case Page_Meta_Daten.Name
                ' The fields are checked in order, stopping at the first empty one, so only one
                ' message appears per attempt.
                If txtMeta_Titel.Value = "" Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine Bezeichnung angegeben", "Bitte geben Sie eine Bezeichnung für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If
                If txtMeta_GeographischeBeschreibung.Value = "" Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine Lagebeschreibung angegeben", "Bitte geben Sie eine Lagebeschreibung (geographische Lage der Beobachtungsdaten) für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If
            Case Else
        End Select
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        ' Guard for a form opened without an application, since help needs it for the context
        ' call.
        If _App Is Nothing Then Exit Sub
        _App.System.ShowHelp(clsEnums.eHelpContext.Export_Darwin_Core, "")
    End Sub

    Private Sub txtMeta_License_ValueChanged(Sender As Object) Handles txtMeta_License.ValueChanged
        ' Recolours the hint on each licence change so the user sees at once whether the licence
        ' is accepted.
        RefreshButtons()
    End Sub
End Class
End Namespace
