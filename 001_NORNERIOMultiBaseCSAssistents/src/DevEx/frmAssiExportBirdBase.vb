' Runs a wizard dialog that collects export settings: the export type, for most types a data
' source, and one or two output paths that the caller reads back through properties after a
' DialogResult of OK. FillCombo builds the type list from the Export_Stammdaten flag and adds or
' removes the data-source page. Choosing a type in cboExportType fills the path boxes with the
' last path remembered under cRegistryName, and shows the second path box only for two-file types.
' The browse buttons write the chosen path back to those same keys, and BeforeFinish refuses to
' finish until every required path names an existing directory. SD4 and SDF_kompatibel_JVSC4 are
' the two-file cases in validation and in the Filename properties.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiExportBirdBase

    ''' <summary>
    ''' Section name under which every remembered output path is saved and read, together with the
    ''' application title; the key names used with it must match between cboExportType_ValueChanged
    ''' and the two browse handlers.
    ''' </summary>
    Const cRegistryName As String = "Assistents.frmAssiExportBirdBase"

    ''' <summary>
    ''' Set once by the constructor. The help call tolerates Nothing through the null-conditional
    ''' chain, but the validation messages and the registry reads and writes dereference it
    ''' directly.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Requires the application object, which supplies the title for messages, the help system and
    ''' the settings store that holds the remembered paths.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        _App = Application
        Me.WizardControl.HilfeSichtbar = True
    End Sub

    ''' <summary>
    ''' Builds the type list when the form loads, using whatever Export_Stammdaten was set to after
    ''' construction; the property setter may already have built it once.
    ''' </summary>
    Private Sub frmAssiExportBirdBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillCombo()
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' Both Cancel and Finish close the form, and the caller tells them apart only through
        ' DialogResult, so it must be set before Close.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' OK is the signal for the caller to read ExportType, DataSourceModus and the Filename
        ' properties.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        ' The null-conditional chain makes Help do nothing when no application or system object is
        ' present.
        _App?.System?.ShowHelp(clsEnums.eHelpContext.BirdBase_Allgemein)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first problem, so the user sees one message at a
    ''' time, and setting e.Cancel keeps the wizard open. Only the directory part of each path is
    ''' checked; the file itself need not exist yet.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        Select Case ExportType

            ' Two-file types need both the Beringungen path in txtFileName and the Wiederfunde
            ' path in txtFileName2, each checked first for being non-blank and then for an
            ' existing directory.
            Case clsEnums.eExport_BirdBase_Type.SD4, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC4

                ' Trim makes a box that holds only spaces, such as "   ", count as empty.
                If txtFileName.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Dateiname angegeben", "Bitte geben Sie einen Dateinamen für die Beringungsdaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

                If Not VerzeichnisExistiert(txtFileName.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Dateiname", "Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) für die Beringungsdaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

                If txtFileName2.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Dateiname angegeben", "Bitte geben Sie einen Dateinamen für die Wiederfunddaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

                If Not VerzeichnisExistiert(txtFileName2.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Dateiname", "Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) für die Wiederfunddaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

            ' Every other type writes one file, so only txtFileName is checked, and the hidden
            ' second box is ignored even if it still holds an old path.
            Case Else

                If txtFileName.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Dateiname angegeben", "Bitte geben Sie einen Dateinamen an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

                If Not VerzeichnisExistiert(txtFileName.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Dateiname", "Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Returns True when the directory part of Pfad exists. A bare name such as "export.sdf" has an
    ''' empty directory part, so Directory.Exists returns False and the path is rejected, which is
    ''' why the message asks for a full path. Malformed or overlong paths make Path.GetDirectoryName
    ''' throw, and those two exceptions become False instead of escaping from BeforeFinish.
    ''' </summary>
    Private Function VerzeichnisExistiert(Pfad As String) As Boolean
        Try
            Return Directory.Exists(Path.GetDirectoryName(Pfad))
        Catch ex As ArgumentException
            Return False
        Catch ex As PathTooLongException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens a save dialog for the first path box, with a filter and default extension matched to
    ''' the current type and starting from the box's current path. On OK it remembers the choice
    ''' under the type's key and writes it back into the box.
    ''' </summary>
    Private Sub txtFileName_ButtonClick() Handles txtFileName.ButtonClick
        Dim dlgSave As New SaveFileDialog
        Dim strFile As String

        With dlgSave
            Select Case ExportType
                ' These cases mirror the default file names in cboExportType_ValueChanged. Any
                ' type not listed, including SDF_kompatibel_JVSC4, falls through to the sdf
                ' filter.
                Case clsEnums.eExport_BirdBase_Type.DBF_Arten, clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC2, clsEnums.eExport_BirdBase_Type.DBF_Orte, clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC18
                    .Filter = "dBase IV-Dateien (*.dbf)|*.dbf"
                    .DefaultExt = ".dbf"
                Case clsEnums.eExport_BirdBase_Type.SDF_Arten, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC1, clsEnums.eExport_BirdBase_Type.SDF_Orte, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC17
                    .Filter = "SDF-Dateien (*.sdf)|*.sdf"
                    .DefaultExt = ".sdf"
                Case clsEnums.eExport_BirdBase_Type.EURing
                    .Filter = "EURing-Dateien (*.euring)|*.euring"
                    .DefaultExt = ".euring"
                Case clsEnums.eExport_BirdBase_Type.SD4
                    .Filter = "SD4-Dateien (*.sd4)|*.sd4"
                    .DefaultExt = ".sd4"
                Case clsEnums.eExport_BirdBase_Type.Excel_Euring2005,
                        clsEnums.eExport_BirdBase_Type.Excel_Euring2000,
                        clsEnums.eExport_BirdBase_Type.Excel_Classic
                    ' Two filter entries. FilterIndex is 1-based, so 1 preselects the xlsx entry,
                    ' and the ods entry lets the user pick the other format.
                    .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                    .FilterIndex = 1
                    .DefaultExt = ".xlsx"
                Case Else
                    .Filter = "SDF-Dateien (*.sdf)|*.sdf"
                    .DefaultExt = ".sdf"
            End Select

            ' strFile first holds the current box value to seed the dialog, and is later
            ' overwritten with the dialog result.
            strFile = txtFileName.Value
            ' InitialDirectory is set only when the folder of the current value still exists;
            ' otherwise the dialog picks its own start folder.
            If Directory.Exists(Path.GetDirectoryName(strFile)) Then .InitialDirectory = Path.GetDirectoryName(strFile)
            .FileName = Path.GetFileName(strFile)
            .Title = "BirdBase-Export"
            .CheckPathExists = True
            ' Puts the process's current directory back after the dialog closes, so browsing does
            ' not shift relative paths elsewhere in the program.
            .RestoreDirectory = True
            .AddExtension = True
            .FilterIndex = 1

            ' Cancelling the dialog returns before anything is saved, leaving both the box and the
            ' remembered path unchanged.
            If .ShowDialog(Me) <> DialogResult.OK Then Return

            strFile = .FileName
            If strFile = "" Then Return

            ' Key names must equal those read in cboExportType_ValueChanged for the same type,
            ' otherwise the next selection would show the Desktop default. The Orte pairs share
            ' one key per format, and all three spreadsheet types share LastSaveExcel, so a path
            ' chosen for one type is offered for the others.
            Select Case ExportType
                Case clsEnums.eExport_BirdBase_Type.DBF_Arten
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFArten", strFile)
                Case clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC2
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFKreise", strFile)
                Case clsEnums.eExport_BirdBase_Type.DBF_Orte, clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC18
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFOrte", strFile)
                Case clsEnums.eExport_BirdBase_Type.SDF_Arten
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFArten", strFile)
                Case clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC1
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFKreise", strFile)
                Case clsEnums.eExport_BirdBase_Type.SDF_Orte, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC17
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFOrte", strFile)
                Case clsEnums.eExport_BirdBase_Type.EURing
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveEURing", strFile)
                Case clsEnums.eExport_BirdBase_Type.SD4
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Beringungen", strFile)
                Case clsEnums.eExport_BirdBase_Type.Excel_Euring2005
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", strFile)
                Case clsEnums.eExport_BirdBase_Type.Excel_Euring2000
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", strFile)
                Case clsEnums.eExport_BirdBase_Type.Excel_Classic
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel", strFile)
                ' This fallback key matches the Case Else branch of cboExportType_ValueChanged,
                ' which covers SDF_kompatibel_JVSC4 and any other type not listed.
                Case Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFBeringungen", strFile)
            End Select
        End With

        ' Reached only when a non-empty name was chosen; the earlier returns skip this assignment.
        txtFileName.Value = strFile
    End Sub

    ''' <summary>
    ''' Same flow as the first browse handler, but for the Wiederfunde box, which is shown only for
    ''' two-file types. SD4 gets sd4 files and every other type gets sdf.
    ''' </summary>
    Private Sub txtFileName2_ButtonClick() Handles txtFileName2.ButtonClick
        Dim dlgSave As New SaveFileDialog
        Dim strFile As String = ""

        With dlgSave
            Select Case ExportType
                Case clsEnums.eExport_BirdBase_Type.SD4
                    .Filter = "SD4-Dateien (*.sd4)|*.sd4"
                    .DefaultExt = ".sd4"
                Case Else
                    .Filter = "SDF-Dateien (*.sdf)|*.sdf"
                    .DefaultExt = ".sdf"
            End Select

            strFile = txtFileName2.Value
            If Directory.Exists(Path.GetDirectoryName(strFile)) Then .InitialDirectory = Path.GetDirectoryName(strFile)
            .FileName = Path.GetFileName(strFile)
            .Title = "BirdBase-Export"
            .CheckPathExists = True
            .RestoreDirectory = True
            .AddExtension = True
            .FilterIndex = 1

            If .ShowDialog(Me) <> DialogResult.OK Then Return

            strFile = .FileName
            If strFile = "" Then Return

            ' These keys pair with the txtFileName2 defaults loaded in the two-file branches of
            ' cboExportType_ValueChanged.
            Select Case ExportType
                Case clsEnums.eExport_BirdBase_Type.SD4
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Wiederfunde", strFile)
                Case Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFWiederfunde", strFile)
            End Select
        End With

        txtFileName2.Value = strFile
    End Sub

    ''' <summary>
    ''' Runs when the selected type changes. It sets the caption of the first path box, loads the
    ''' remembered path for the type with a Desktop-based path passed as the default, and shows or
    ''' hides the second box. For example, with no saved LastSaveDBFArten value, picking DBF_Arten
    ''' fills the box with the Desktop folder followed by \ARTEN.DBF.
    ''' </summary>
    Private Sub cboExportType_ValueChanged(Sender As Object) Handles cboExportType.ValueChanged
        Select Case ExportType
            Case clsEnums.eExport_BirdBase_Type.DBF_Arten

                ' The ampersand marks the access key in the caption. Single-file types label the
                ' box as the output file, and the two-file branches below relabel it for
                ' Beringungen.
                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFArten",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ARTEN.DBF"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC2

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFKreise",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\KREISE.DBF"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.DBF_Orte, clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC18

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveDBFOrte",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEZUGORT.DBF"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.SDF_Arten

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFArten",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ARTEN.SDF"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC1

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFKreise",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\KREISE.SDF"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.SDF_Orte, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC17

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFOrte",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEZUGORT.SDF"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.EURing

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveEURing",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEOBACHTUNGEN.euring"))
                ZeigeWiederfunde(False)

            Case clsEnums.eExport_BirdBase_Type.Excel_Euring2005, clsEnums.eExport_BirdBase_Type.Excel_Classic,
                    clsEnums.eExport_BirdBase_Type.Excel_Euring2000

                itemFileName.Text = "&Ausgabedatei"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveExcel",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BEOBACHTUNGEN.xlsx"))
                ZeigeWiederfunde(False)

            ' Two-file types fill both boxes. txtFileName2 is loaded only here and in Case Else,
            ' so for single-file types it keeps its previous, hidden contents.
            Case clsEnums.eExport_BirdBase_Type.SD4

                itemFileName.Text = "&Beringungen"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Beringungen",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BERINGUNGEN.SD4"))
                txtFileName2.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSD4Wiederfunde",
                                                                                (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\WIEDERFUNDE.SD4"))
                ZeigeWiederfunde(True)

            Case Else

                itemFileName.Text = "&Beringungen"
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFBeringungen",
                                                                               (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\BERINGUNGEN.SDF"))
                txtFileName2.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveSDFWiederfunde",
                                                                                (Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\WIEDERFUNDE.SDF"))

                ZeigeWiederfunde(True)

        End Select
    End Sub

    ''' <summary>
    ''' Switches the wizard between the eight DBF and SDF types listed in the first case of
    ''' FillCombo and all remaining types. Changing the flag rebuilds the type list at once.
    ''' </summary>
    Private _Export_Stammdaten As Boolean = False

    Public Property Export_Stammdaten() As Boolean
        Get
            Return _Export_Stammdaten
        End Get
        Set(value As Boolean)
            _Export_Stammdaten = value
            ' Rebuilding here keeps the list, the preselected type and the data-source page in
            ' step with the flag when it is set after construction. Load rebuilds once more with
            ' the same value.
            FillCombo()
        End Set
    End Property

    ''' <summary>
    ''' For SD4 and SDF_kompatibel_JVSC4 this returns an empty string, and the paths come from
    ''' Filename_Beringungen and Filename_Wiederfunde. For every other type it returns the first
    ''' box, and those two return empty strings.
    ''' </summary>
    Public ReadOnly Property Filename As String
        Get
            Select Case ExportType
                Case clsEnums.eExport_BirdBase_Type.SD4, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC4
                    Return ""
                Case Else
                    Return txtFileName.Value
            End Select
        End Get
    End Property

    Public ReadOnly Property Filename_Beringungen As String
        Get
            Select Case ExportType
                Case clsEnums.eExport_BirdBase_Type.SD4, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC4
                    Return txtFileName.Value
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Filename_Wiederfunde As String
        Get
            Select Case ExportType
                Case clsEnums.eExport_BirdBase_Type.SD4, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC4
                    Return txtFileName2.Value
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Converts the combo's current value, passed through NZ with 0, into the enum. Every
    ''' type-dependent branch in the form goes through this property, so it always reflects the live
    ''' selection.
    ''' </summary>
    Public ReadOnly Property ExportType As clsEnums.eExport_BirdBase_Type
        Get
            Return CInt(clsGlobalFunctions.NZ(cboExportType.Value, 0))
        End Get
    End Property

    ''' <summary>
    ''' Maps the radio group index: 1 gives DataBase, 2 gives EmptyDataBase, and 0 or any other
    ''' index, including -1 for no selection, gives ActiveFilter. It is meaningful only when the
    ''' data-source page is shown, which FillCombo limits to exports where Export_Stammdaten is
    ''' False.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            Select Case rgDatenquelle.SelectedIndex
                Case 1
                    Return clsEnums.eDataSourceMode.DataBase
                Case 2
                    Return clsEnums.eDataSourceMode.EmptyDataBase
                Case Else
                    Return clsEnums.eDataSourceMode.ActiveFilter
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds cboExportType from every value of the enum. The eight types in the first case are
    ''' kept only when Export_Stammdaten is True, and every other type only when it is False, so the
    ''' two lists never overlap.
    ''' </summary>
    Private Sub FillCombo()
        Dim Werte As New List(Of KeyValuePair(Of Integer, String))

        For Each MyEnum As clsEnums.eExport_BirdBase_Type In [Enum].GetValues(GetType(clsEnums.eExport_BirdBase_Type))
            Select Case MyEnum
                Case clsEnums.eExport_BirdBase_Type.DBF_Arten, clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC2,
                            clsEnums.eExport_BirdBase_Type.DBF_Orte, clsEnums.eExport_BirdBase_Type.DBF_kompatibel_JVSC18,
                            clsEnums.eExport_BirdBase_Type.SDF_Arten, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC1,
                            clsEnums.eExport_BirdBase_Type.SDF_Orte, clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC17

                    If Export_Stammdaten = True Then Werte.Add(New KeyValuePair(Of Integer, String)(MyEnum,
                                clsEnums.GetEnumDescription(MyEnum)))
                Case Else

                    If Export_Stammdaten = False Then Werte.Add(New KeyValuePair(Of Integer, String)(MyEnum,
                                clsEnums.GetEnumDescription(MyEnum)))
            End Select
        Next

        With cboExportType
            .Clear()
            ' Items are sorted by their description text, not by enum value, so the display order
            ' follows the descriptions.
            For Each MyData In Werte.OrderBy(Function(oWert) oWert.Value)
                .AddItem(MyData.Key, MyData.Value)
            Next

            ' Preselects a type that the list just built contains: DBF_Arten when
            ' Export_Stammdaten is True, SDF_kompatibel_JVSC4 otherwise.
            If Export_Stammdaten = True Then
                .Value = clsEnums.eExport_BirdBase_Type.DBF_Arten
            Else
                .Value = clsEnums.eExport_BirdBase_Type.SDF_kompatibel_JVSC4
            End If
        End With

        ' The data-source page is needed only when Export_Stammdaten is False.
        ZeigeDatenquelle(Not Export_Stammdaten)
    End Sub

    ''' <summary>
    ''' Inserts Page_Datenquelle as the second page (index 1) only if it is missing, and removes it
    ''' only if present, so repeated calls from FillCombo never add it twice.
    ''' </summary>
    Private Sub ZeigeDatenquelle(Gebraucht As Boolean)
        Dim intIndex As Integer = WizardControl.Pages.IndexOf(Page_Datenquelle)

        If Gebraucht Then
            If intIndex < 0 Then WizardControl.Pages.Insert(1, Page_Datenquelle)
        Else
            If intIndex >= 0 Then WizardControl.Pages.Remove(Page_Datenquelle)
        End If
    End Sub

    ''' <summary>
    ''' Hiding the item does not clear txtFileName2; Filename_Wiederfunde returns an empty string
    ''' for single-file types anyway.
    ''' </summary>
    Private Sub ZeigeWiederfunde(Sichtbar As Boolean)
        If Sichtbar Then
            itemFileName2.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            itemFileName2.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Sub

End Class
End Namespace
