' A wizard dialog that collects the settings for a BirdBase export: the export type, the data
' source and one or two output paths. Export_Stammdaten switches between two disjoint sets of
' types, the master-data types (Arten, Kreise, Orte) and all others; FillCombo refills the combo
' and rewires the page order to match. Choosing a type loads its last used path from the settings
' store. The browse buttons write the chosen path back under a key for that type. BeforeFinish
' checks the paths before Finish closes with OK, after which the caller reads ExportType,
' DataSourceModus and the Filename properties.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Tools

Public Class frmAssiExportBirdBase

    ''' <summary>
    ''' Section name used for every path stored or read through Save34uFormSetting and
    ''' Get34uFormSetting in this form.
    ''' </summary>
    Const cRegistryName = "Assistents.frmAssiExportBirdBase"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' False by default, so the non-master-data types are offered unless the caller sets the
    ''' property to True.
    ''' </summary>
    Private _Export_Stammdaten As Boolean = False


    ''' <summary>
    ''' The setter calls FillCombo at once, so each assignment rebuilds the type list, resets the
    ''' selection to that mode's default type and rewires the wizard pages.
    ''' </summary>
    Public Property Export_Stammdaten As Boolean
        Get
            Return _Export_Stammdaten
        End Get
        Set(value As Boolean)
            _Export_Stammdaten = value
            FillCombo()
        End Set
    End Property

    ''' <summary>
    ''' For the two SDF observation types the paths are exposed only through Filename_Beringungen
    ''' and Filename_Wiederfunde, so this returns an empty string for them and the main text box for
    ''' every other type.
    ''' </summary>
    Public ReadOnly Property Filename As String
        Get
            Select Case ExportType
                Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                    Return ""
                Case eExport_BirdBase_Type.Beobachtungen_SDF
                    Return ""
                Case Else
                    Return txtFileName.Value
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-empty only for the two-file types, Beobachtungen_SDF and Beobachtungen_SDF_4; every
    ''' other type falls through to the empty string.
    ''' </summary>
    Public ReadOnly Property Filename_Beringungen As String
        Get
            Select Case ExportType
                Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                    Return txtFileName.Value
                Case eExport_BirdBase_Type.Beobachtungen_SDF
                    Return txtFileName.Value
            End Select
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Reads the second text box, which cboExportType_ValueChanged shows only for the same two
    ''' types.
    ''' </summary>
    Public ReadOnly Property Filename_Wiederfunde As String
        Get
            Select Case ExportType
                Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                    Return txtFileName2.Value
                Case eExport_BirdBase_Type.Beobachtungen_SDF
                    Return txtFileName2.Value
            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' FillCombo stores each item's value as CInt of the enum member, so the integer converts
    ''' straight back to the enum.
    ''' </summary>
    Public ReadOnly Property ExportType As eExport_BirdBase_Type
        Get
            Return CInt(cboExportType.Value)
        End Get
    End Property

    ''' <summary>
    ''' The options are tested in order: the database option wins, then the empty option, and
    ''' anything else, including neither being checked, counts as the active filter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As eDataSourceMode
        Get
            If optDataBase.Checked Then Return eDataSourceMode.DataBase
            If optNoData.Checked Then Return eDataSourceMode.EmptyDataBase
            Return eDataSourceMode.ActiveFilter
        End Get
    End Property


    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = Application


        ' The local reference serves only to set up the help button and is released straight
        ' after.
        Dim xWizard As WizardControl = Me.WizardControl
        xWizard.HelpButton.Text = "&Hilfe"
        xWizard.HelpButton.Visible = True
        xWizard.HelpButton.Enabled = True
        xWizard = Nothing

        With Page_Dateiname
            .Description = "Bitte geben Sie den Speicherort für die Ausgabedatei an."
            .Title = "Export von Vogeldaten für BeriHidd"
        End With
        With Page_Datenquelle
            .Description = "Wählen Sie die Datenquelle."
            .Title = "Export von Vogeldaten für BeriHidd"
        End With
        With Page_Modus
            .Description = "Bitte wählen Sie den Exporttyp für Ihren Datenexport aus."
            .Title = "Export von Vogeldaten für BeriHidd"
        End With

        ' Help is switched on for each of the three pages, so the Help event can fire from any of
        ' them.
        Page_Dateiname.HelpVisible = True
        Page_Datenquelle.HelpVisible = True
        Page_Modus.HelpVisible = True
        Page_Dateiname.HelpEnabled = True
        Page_Datenquelle.HelpEnabled = True
        Page_Modus.HelpEnabled = True

    End Sub

    ''' <summary>
    ''' One handler serves the Cancel button of all three pages and closes with DialogResult.Cancel.
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Page_Modus.CancelClick, Page_Dateiname.CancelClick, Page_Datenquelle.CancelClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage3_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Load sets the German button captions and fills the combo, so the list is populated even if
    ''' Export_Stammdaten is never assigned.
    ''' </summary>
    Private Sub frmAssiExportFFH_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
        End With

        FillCombo()

    End Sub

    ''' <summary>
    ''' Clears the combo and walks every enum value. The Arten, Kreise and Orte types, including the
    ''' _4 variants, are added only in master-data mode, and every other value only in observation
    ''' mode, so the two lists never overlap. Each item's value is the enum integer and its text is
    ''' the enum description.
    ''' </summary>
    Private Sub FillCombo()

        With cboExportType
            .Clear()
            For Each xItem As eExport_BirdBase_Type In [Enum].GetValues(GetType(eExport_BirdBase_Type))
                Select Case xItem
                    Case eExport_BirdBase_Type.Arten_DBF
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    Case eExport_BirdBase_Type.Arten_SDF
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    Case eExport_BirdBase_Type.Kreise_DBF
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    Case eExport_BirdBase_Type.Kreise_SDF
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    Case eExport_BirdBase_Type.Orte_DBF
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    Case eExport_BirdBase_Type.Orte_SDF
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    Case eExport_BirdBase_Type.Orte_SDF_4, eExport_BirdBase_Type.Orte_DBF_4
                        If Export_Stammdaten Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                    ' Every type not listed above (EURING, Excel, SDF and SD4 observations and any
                    ' later members) counts as observation data.
                    Case Else
                        If Export_Stammdaten = False Then .AddItem(CInt(xItem), GetEnumDescription(xItem), "", Nothing)
                End Select
            Next
            .IsSorted = True
            ' Each default must be one of the items just added for its mode: Arten_DBF exists only
            ' in master-data mode and Beobachtungen_SDF only in observation mode.
            If Export_Stammdaten Then
                cboExportType.Value = eExport_BirdBase_Type.Arten_DBF
            Else
                cboExportType.Value = eExport_BirdBase_Type.Beobachtungen_SDF
            End If
        End With

        ' Master data skips the data-source page (Modus to Dateiname), while observations go
        ' Modus, Datenquelle, Dateiname. The Previous links are set to match so Back retraces the
        ' same path.
        If Export_Stammdaten Then
            Page_Modus.NextPage = Page_Dateiname
            Page_Dateiname.PreviousPage = Page_Modus

            Page_Datenquelle.Visible = False
        Else
            Page_Modus.NextPage = Page_Datenquelle
            Page_Datenquelle.NextPage = Page_Dateiname
            Page_Dateiname.PreviousPage = Page_Datenquelle
            Page_Datenquelle.PreviousPage = Page_Modus

            Page_Datenquelle.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Browse handler for the main path. It picks the file filter from the export type, seeds the
    ''' dialog from the current text, stores the chosen path under that type's settings key and
    ''' writes it into the box.
    ''' </summary>
    Private Sub txtFileName_ButtonClick() Handles txtFileName.ButtonClick

        Dim xDialog As New SaveFileDialog
#Region "Set dialog options"
        With xDialog

            Select Case ExportType
                ' All DBF variants, including Orte_DBF_4, share the dBase IV filter.
                Case eExport_BirdBase_Type.Arten_DBF,
                    eExport_BirdBase_Type.Kreise_DBF,
                    eExport_BirdBase_Type.Orte_DBF,
                    eExport_BirdBase_Type.Orte_DBF_4
                    .Filter = "dBase IV-Dateien (*.dbf)|*.dbf"
                    .DefaultExt = ".dbf"
                Case eExport_BirdBase_Type.Arten_SDF,
                    eExport_BirdBase_Type.Kreise_SDF,
                    eExport_BirdBase_Type.Orte_SDF,
                    eExport_BirdBase_Type.Orte_SDF_4
                    .Filter = "SDF-Dateien (*.sdf)|*.sdf"
                    .DefaultExt = ".sdf"
                Case eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                    .Filter = "EURing-Dateien (*.euring)|*.euring"
                    .DefaultExt = ".euring"
                Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                    .Filter = "SD4-Dateien (*.sd4)|*.sd4"
                    .DefaultExt = ".sd4"
                Case eExport_BirdBase_Type.Beobachtungen_Excel_mit_Familienangaben,
                    eExport_BirdBase_Type.Beobachtungen_Excel_mit_Bundesland,
                    eExport_BirdBase_Type.Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten
                    ' Two filters are offered; index 1 (filter indexes start at 1) selects xlsx
                    ' first, and the shared block below sets FilterIndex to 1 again for every
                    ' type.
                    .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                    .FilterIndex = 1
                    .DefaultExt = ".xlsx"
                ' Reached by Beobachtungen_SDF and any type not listed, giving the plain SDF
                ' filter.
                Case Else
                    .Filter = "SDF-Dateien (*.sdf)|*.sdf"
                    .DefaultExt = ".sdf"
            End Select

            Dim xOldPath As String = txtFileName.Value
            ' For a bare file name such as "x.sdf", GetDirectoryName yields an empty string and
            ' Directory.Exists returns False, so the initial directory is left unset.
            If (System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(xOldPath))) Then
                .InitialDirectory = System.IO.Path.GetDirectoryName((xOldPath))
            End If

            .FileName = System.IO.Path.GetFileName(xOldPath)
            .Title = "BirdBase-Export"
            .CheckPathExists = True
            .RestoreDirectory = True
            .AddExtension = True
            .FilterIndex = 1
        End With
#End Region
        ' On Cancel neither the text box nor the stored setting changes.
        If xDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub


        Dim xNewPath As String = xDialog.FileName

        If (xNewPath = "") Then Exit Sub

        ' Keys mirror those read in cboExportType_ValueChanged. The DBF and DBF_4 Orte types share
        ' one key, all three Excel types share "LastSaveExcel", and Beobachtungen_SDF falls to
        ' Else, "LastSaveSDFBeringungen".
        Select Case ExportType
            Case eExport_BirdBase_Type.Arten_DBF
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFArten", xNewPath)
            Case eExport_BirdBase_Type.Kreise_DBF
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFKreise", xNewPath)
            Case eExport_BirdBase_Type.Orte_DBF, eExport_BirdBase_Type.Orte_DBF_4
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFOrte", xNewPath)
            Case eExport_BirdBase_Type.Arten_SDF
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFArten", xNewPath)
            Case eExport_BirdBase_Type.Kreise_SDF
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFKreise", xNewPath)
            Case eExport_BirdBase_Type.Orte_SDF, eExport_BirdBase_Type.Orte_SDF_4
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFOrte", xNewPath)
            Case eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveEURing", xNewPath)
            Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Beringungen", xNewPath)
            Case eExport_BirdBase_Type.Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", xNewPath)
            Case eExport_BirdBase_Type.Beobachtungen_Excel_mit_Familienangaben
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", xNewPath)
            Case eExport_BirdBase_Type.Beobachtungen_Excel_mit_Bundesland
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", xNewPath)
            Case Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFBeringungen", xNewPath)
        End Select

        ' This value is what Filename or Filename_Beringungen returns after Finish.
        txtFileName.Value = xNewPath

    End Sub

    ''' <summary>
    ''' Browse handler for the second path, used only by the two-file types: SD4 for
    ''' Beobachtungen_SDF_4, SDF otherwise, with the same seeding and storing steps as the main box.
    ''' </summary>
    Private Sub txtFileName2_ButtonClick() Handles txtFileName2.ButtonClick

        Dim xDialog As New SaveFileDialog
        Dim xFolder As String = ""

#Region "Set dialog options"
        With xDialog
            Select Case ExportType
                Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                    .Filter = "SD4-Dateien (*.sd4)|*.sd4"
                    .DefaultExt = ".sd4"
                Case Else
                    .Filter = "SDF-Dateien (*.sdf)|*.sdf"
                    .DefaultExt = ".sdf"
            End Select

            xFolder = txtFileName2.Value
            If (System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(xFolder))) Then
                .InitialDirectory = System.IO.Path.GetDirectoryName((xFolder))
            End If

            .FileName = System.IO.Path.GetFileName(xFolder)
            .Title = "BirdBase-Export"
            .CheckPathExists = True
            .RestoreDirectory = True
            .AddExtension = True
            .FilterIndex = 1
        End With
#End Region
        If xDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub


        xFolder = xDialog.FileName
        If (xFolder = "") Then Exit Sub

        ' These two keys are the ones cboExportType_ValueChanged reads back into txtFileName2.
        Select Case ExportType
            Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Wiederfunde", xFolder)
            Case Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFWiederfunde", xFolder)
        End Select


        txtFileName2.Value = xFolder
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the wizard open, and each check exits on its first failure, so only
    ''' one message shows. Two-file types need both boxes filled and pointing into existing folders;
    ''' all other types check only the main box. The files themselves need not exist.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        Select Case ExportType
            Case eExport_BirdBase_Type.Beobachtungen_SDF, eExport_BirdBase_Type.Beobachtungen_SDF_4
                If txtFileName.Value.Trim = "" Then
                    MsgBox("Bitte geben Sie einen Dateinamen für die Beringungsdaten an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not VerzeichnisExistiert(Me.txtFileName.Value) Then
                    MsgBox("Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) für die Beringungsdaten an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                ElseIf Me.txtFileName2.Value.Trim = "" Then
                    MsgBox("Bitte geben Sie einen Dateinamen für die Wiederfunddaten an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not VerzeichnisExistiert(Me.txtFileName2.Value) Then
                    MsgBox("Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) für die Wiederfunddaten an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                End If
            Case Else
                If txtFileName.Value.Trim = "" Then
                    MsgBox("Bitte geben Sie einen Dateinamen an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not VerzeichnisExistiert(Me.txtFileName.Value) Then
                    MsgBox("Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                    e.Cancel = True
                    Exit Sub
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Checks only the folder part: "C:\Daten\x.sdf" tests "C:\Daten". A bare name such as "x.sdf"
    ''' yields an empty folder and returns False, which enforces the path required by the messages.
    ''' The two caught exception types also map to False.
    ''' </summary>
    Private Function VerzeichnisExistiert(ByVal Pfad As String) As Boolean
        Try
            Return System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Pfad))
        Catch ex As ArgumentException
            Return False
        Catch ex As System.IO.PathTooLongException
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Each type change overwrites the label and path with that type's stored value, defaulting to
    ''' a fixed file on the desktop. For example, choosing Kreise_SDF with nothing stored gives
    ''' Desktop\KREISE.SDF. The second box is shown only for the two-file types, and any path typed
    ''' before the change is replaced.
    ''' </summary>
    Private Sub cboExportType_ValueChanged(Sender As Object) Handles cboExportType.ValueChanged
        Select Case ExportType
            Case eExport_BirdBase_Type.Arten_DBF
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFArten", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ARTEN.DBF")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Kreise_DBF
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFKreise", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\KREISE.DBF")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Orte_DBF, eExport_BirdBase_Type.Orte_DBF_4
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFOrte", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEZUGORT.DBF")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Arten_SDF
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFArten", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ARTEN.SDF")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Kreise_SDF
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFKreise", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\KREISE.SDF")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Orte_SDF, eExport_BirdBase_Type.Orte_SDF_4
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFOrte", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEZUGORT.SDF")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveEURing", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEOBACHTUNGEN.euring")
                txtFileName2.Visible = False
            Case eExport_BirdBase_Type.Beobachtungen_Excel_mit_Familienangaben, eExport_BirdBase_Type.Beobachtungen_Excel_mit_Bundesland, eExport_BirdBase_Type.Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten
                txtFileName.Label = "Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEOBACHTUNGEN.xlsx")
                txtFileName2.Visible = False
            ' Two-file type: the main box labelled Beringungen, the second box for Wiederfunde,
            ' both with .SD4 defaults.
            Case eExport_BirdBase_Type.Beobachtungen_SDF_4
                txtFileName.Label = "Beringungen"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Beringungen", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BERINGUNGEN.SD4")
                txtFileName2.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Wiederfunde", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\WIEDERFUNDE.SD4")
                txtFileName2.Visible = True
            ' Reached by Beobachtungen_SDF (the observation default) and any type not listed,
            ' giving the SDF pair of paths.
            Case Else
                txtFileName.Label = "Beringungen"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFBeringungen", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BERINGUNGEN.SDF")
                txtFileName2.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFWiederfunde", Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\WIEDERFUNDE.SDF")
                txtFileName2.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Raised only after BeforeFinish was not cancelled, so the paths have passed validation when
    ''' OK is returned.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub
    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
        ' The null-conditional calls do nothing if _App or its System member is Nothing.
        _App?.System?.ShowHelp(eHelpContext.Exportfunktionen)
    End Sub
    ''' <summary>
    ''' The title-bar help button routes to the same help context as the wizard's Help button.
    ''' </summary>
    Private Sub frmAssiExportBirdBase_HelpButtonClicked(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Sizes the description label for the current DPI via LogicalToDeviceUnits, leaving 97 logical
    ''' pixels of the panel width free when an image is present and 30 otherwise, at a fixed height
    ''' of 35 logical pixels.
    ''' </summary>
    Private Sub frmAssiExportBirdBase_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If
    End Sub
End Class
