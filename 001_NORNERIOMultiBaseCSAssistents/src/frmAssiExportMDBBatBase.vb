' A wizard dialog collects the options for an Access (.mdb) export: the data source, the output
' file, whether to use all data for a ring number, and how the winter period is chosen, with
' optional custom start and end dates. The constructor fills the page texts and the period combo
' box, then restores the last used values from registry settings. BeforeNext blocks leaving the
' file page or the filter page while their inputs are invalid. Finish sets DialogResult to OK,
' saves the inputs back to the registry and closes the form, after which the caller reads the
' choices through the read-only properties.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.IO

Public Class frmAssiExportMDBBatBase

    ''' <summary>
    ''' Supplies the registry object used to load the settings in the constructor and to save them
    ''' on Finish.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Together with cApplicationName, this is the key under which all five settings are stored and
    ''' read.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportMDBBatBase"
    Private Const cApplicationName As String = "MultiBaseCS"

    Public ReadOnly Property DataSourceModus() As clsEnums.eDataSourceMode
        Get
            ' Any state other than optDataBase being checked is reported as SelectedEntrys.
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.Database
            Else
                Return clsEnums.eDataSourceMode.SelectedEntrys
            End If
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            ' The value is trimmed here, while Finish saves the untrimmed text to the registry.
            Return txtFileName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property UseAllDataFromRingnummer() As Boolean
        Get
            Return chkUseAllDataFromRingnummer.Checked
        End Get
    End Property

    Public ReadOnly Property UseArtensteckbrief() As Boolean
        Get
            '1- starr, 2 - Artensteckbrief, 3 benutzerdefiniert
            If cboZeitraumModus.Value = 2 Then
                Return True
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns a value only in custom mode 3, and only when the text parses as a date, either as
    ''' typed or with a year appended. The text is then converted implicitly to Date on return.
    ''' </summary>
    Public ReadOnly Property WinterEnde() As Nullable(Of Date)
        Get
            '1- starr, 2 - Artensteckbrief, 3 benutzerdefiniert
            If cboZeitraumModus.Value <> 3 Then Return Nothing
            ' A complete date such as "31.03.2015" keeps its own year.
            If IsDate(txtWinterEnde.Value) Then Return txtWinterEnde.Value
            ' A day and month without a year, such as "31.03.", is completed with year 2000 to
            ' parse, giving 31.03.2000; 2000 is a leap year, so "29.02." is accepted too.
            If IsDate(txtWinterEnde.Value & "2000") Then Return txtWinterEnde.Value & "2000"
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Works the same way as WinterEnde, but for the start of the winter period.
    ''' </summary>
    Public ReadOnly Property WinterStart() As Nullable(Of Date)
        Get
            '1- starr, 2 - Artensteckbrief, 3 benutzerdefiniert
            If cboZeitraumModus.Value <> 3 Then Return Nothing
            If IsDate(txtWinterStart.Value) Then Return txtWinterStart.Value
            ' Same year completion as in WinterEnde, for example "01.10." becomes 01.10.2000.
            If IsDate(txtWinterStart.Value & "2000") Then Return txtWinterStart.Value & "2000"
            Return Nothing
        End Get
    End Property


    Public Sub New(ByVal Application As clsApplication)
        ' InitializeComponent must run before any control is touched. The combo items must exist
        ' before the saved mode is assigned to cboZeitraumModus.Value further down.
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        _App = Application
        txtFileName.Value = ""
        txtFileName.IsReadOnly = True
        With Page_Datasource
            .Description = "Legen Sie die Datenquelle für den Export fest."
            .Title = "Export als Datenbank (BatBase)"
        End With
        With Page_DataFilter
            .Description = "Legen Sie einen Filter für die Eingangsdaten fest."
            .Title = "Export als Datenbank (BatBase)"
        End With
        With Page_File
            .Description = "Legen Sie den Pfad zur Ausgabedatei fest."
            .Title = "Export als Datenbank (BatBase)"
        End With
        With Page_Properties
            .Description = "Legen Sie weitere Exportoptionen fest."
            .Title = "Export als Datenbank (BatBase)"
        End With

        With cboZeitraumModus
            .IsSorted = False
            .Clear()
            .AddItem(1, "Starre Daten (Oktober - März)", "", Nothing)
            .AddItem(2, "Nach Artensteckbrief", "", Nothing)
            .AddItem(3, "Benutzerdefinierte Daten", "", Nothing)
        End With

        ' The date fields start out disabled. Only cboZeitraumModus_ValueChanged enables them, and
        ' only for mode 3.
        txtWinterEnde.Enabled = False
        txtWinterStart.Enabled = False

        With _App.NetObjects.Registry
            txtFileName.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", "")
            txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
            txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")
            ' If no setting is stored, the checkbox defaults to True and the mode defaults to 1. A
            ' stored text that is not a valid Boolean or number makes CBool or CInt throw.
            chkUseAllDataFromRingnummer.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(True)))
            cboZeitraumModus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CStr(1)))
        End With
    End Sub

    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        ' The handler fills the ByRef parameters that describe a save dialog. The dialog opens on
        ' the current path, and OverwritePromt is left as it was passed in.
        Cancel = False
        FileName = txtFileName.Value
        DialogType = Standard.Controls.Eingabe.eDialogType.SaveFileDialog
        Title = "Microsoft Access-Datenbank exportieren ..."
        FileFilter = "Microsoft Access-Datenbank (*.mdb)|*.mdb"
        FilterIndex = 1
    End Sub

    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        ' Only the File and DataFilter pages are checked; leaving any other page always passes.
        Select Case WizardControl.SelectedPage.Name
            Case Page_File.Name
                If txtFileName.Value = "" Then
                    MessageBox.Show("Es ist keine Export Datei festgelegt.", _
                    cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
                ' The write test runs on the folder of the chosen file, which
                ' Path.GetDirectoryName extracts from the full path.
                If Not clsGlobalFunctions.CanWrite(Path.GetDirectoryName(txtFileName.Value)) Then
                    MessageBox.Show("Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.", _
                                    cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub
                End If
            Case Page_DataFilter.Name
                If cboZeitraumModus.Value = 3 Then
                    ' The same two forms are accepted here as in the WinterStart and WinterEnde
                    ' properties, so dates that pass this check are the ones those properties
                    ' return.
                    If Not IsDate(txtWinterStart.Value & "2000") And Not IsDate(txtWinterStart.Value) Then
                        MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", _
                                 cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                        Exit Sub
                    End If
                    If Not IsDate(txtWinterEnde.Value & "2000") And Not IsDate(txtWinterEnde.Value) Then
                        MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", _
                                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' This line is reached only when no check has cancelled the page change.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        ' CheckData tests only that a file name is present. The date checks have already run in
        ' BeforeNext.
        If Not CheckData() Then
            MessageBox.Show("Die eingegebenen Daten können nicht verwendet werden.", cApplicationName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Exit Sub
        End If

        ' Settings are saved only on a successful Finish. Cancelling keeps the values stored by
        ' the previous run.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        With _App.NetObjects.Registry
            .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", txtWinterEnde.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", txtWinterStart.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(chkUseAllDataFromRingnummer.Checked))
            ' The mode is saved as the combo value and read back with CInt in the constructor.
            .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", cboZeitraumModus.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", txtFileName.Value)
        End With
        Me.Close()
    End Sub

    Private Function CheckData() As Boolean
        If txtFileName.Value.Trim = "" Then Return False

        Return True
    End Function

    Private Sub cboZeitraumModus_ValueChanged() Handles cboZeitraumModus.ValueChanged
        ' Switching away from mode 3 disables the date fields but keeps their text, which Finish
        ' still saves.
        If cboZeitraumModus.Value = 3 Then
            txtWinterStart.Enabled = True
            txtWinterEnde.Enabled = True
        Else
            txtWinterStart.Enabled = False
            txtWinterEnde.Enabled = False
        End If
    End Sub

    Private Sub frmAssiExportMDBBatBase_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The label width is the panel width minus 30 logical units without a picture, or minus 97
        ' with one, scaled by LogicalToDeviceUnits. The height is 35 units. For example, at a
        ' scale of 1 with a 500-pixel panel, the width is 470 or 403.
        If PictureBox.Image Is Nothing Then
            Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), _
                                              Me.LogicalToDeviceUnits(35))
        Else
            Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(97), _
                                              Me.LogicalToDeviceUnits(35))
        End If
    End Sub
End Class
