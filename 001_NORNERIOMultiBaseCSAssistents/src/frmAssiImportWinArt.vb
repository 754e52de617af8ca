' Runs a wizard dialog that collects WinArt database files (dBASE, Excel or OpenDocument) and
' import options. Each chosen file is wrapped in a clsWinArtFile and stored as the Tag of an item
' in lstFiles, and every counting, lookup and removal member scans that list. Adding an
' observation file copies its category into the category combo. BeforeNext and BeforeFinish both
' demand at least one observation file, and Finish also demands a category. WizardControl_Finish
' saves the import mode to the registry and closes with OK, and the public properties expose the
' chosen files and options.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class frmAssiImportWinArt
    '
    Private Const cRegistryName As String = "Assistents.frmAssiImportWinArt"
    '
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    '
    Public ReadOnly Property Files As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile)
        Get
            ' Collects only items whose Tag is a clsWinArtFile with a DataType other than NoData,
            ' so files that were listed but not recognised are left out of the result.
            Dim oList As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile)
            '
            For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.Items
                ' List items without a clsWinArtFile tag are ignored here and in every other loop
                ' over lstFiles.
                If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                    Continue For
                End If
                '
                If DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).DataType = NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.NoData Then
                    Continue For
                End If
                '
                oList.Add(DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile))
            Next
            '
            Return oList
        End Get
    End Property
    '
    Public ReadOnly Property DataFilesCount As Integer
        Get
            ' Counts the same set of items that Files returns, without building the list.
            Dim lAnz As Integer = 0
            '
            For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.Items
                If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                    Continue For
                End If
                '
                If DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).DataType = NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.NoData Then
                    Continue For
                End If
                '
                lAnz += 1
            Next
            '
            Return lAnz
        End Get
    End Property
    '
    Public ReadOnly Property DataFilesCount(ByVal DataType As NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType) As Integer
        Get
            ' This overload counts files of exactly the given type, so passing NoData counts the
            ' unrecognised files. cmdFilesAdd_Click uses it to allow one file per recognised type.
            Dim lAnz As Integer = 0
            '
            For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.Items
                If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                    Continue For
                End If
                '
                If DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).DataType <> DataType Then
                    Continue For
                End If
                '
                lAnz += 1
            Next
            '
            Return lAnz
        End Get
    End Property
    '
    Public ReadOnly Property GUID_Herkunft As String
        Get
            ' The value is normalised with FormatGUID_Std and returned only if it passes IsGUID;
            ' otherwise the result is "". There is no separate test for the empty GUID that
            ' InitForm sets as the default.
            Dim sReturn As String = txtHerkunft.Value
            sReturn = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sReturn)
            '
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(sReturn) = False Then
                Return ""
            End If
            '
            Return sReturn
        End Get
    End Property
    '
    Public ReadOnly Property ImportMode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImport_WinArt_Modus
        Get
            ' A numeric combo value is cast straight to eImport_WinArt_Modus; an empty or
            ' non-numeric value falls back to Standard.
            Dim sVal As String = txtMapping.Value
            '
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVal) Then
                Return CType(CInt(sVal), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImport_WinArt_Modus)
            End If
            '
            Return eImport_WinArt_Modus.Standard
        End Get
    End Property
    '
    Public ReadOnly Property Herkunft_Text As String
        Get
            ' Returns the displayed text of the origin, except when the value equals the empty
            ' GUID that InitForm sets as "nothing chosen", which gives "".
            Dim sReturn As String = txtHerkunft.Value
            sReturn = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(sReturn)
            '
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(sReturn, System.Guid.Empty.ToString) Then
                Return ""
            End If
            '
            Return txtHerkunft.Text
        End Get
    End Property
    '
    Public ReadOnly Property ID_Kategorie As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie
        Get
            ' Value is converted to the enum on return. The 0 set in InitForm is the value
            ' BeforeFinish tests against eKategorie.Alle.
            Return txtKategorie.Value
        End Get
    End Property
    '
    Private ReadOnly Property ContainsFile(ByVal FileName As String) As Boolean
        Get
            ' The comparison trims and lowercases both full paths, so "C:\A.DBF" and "c:\a.dbf "
            ' count as the same file.
            For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.Items
                If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                    Continue For
                End If
                '
                If DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).FileName.ToString.Trim.ToLower = FileName.Trim.ToLower Then
                    Return True
                End If
            Next
            '
            Return False
        End Get
    End Property
    '
    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        ' InitForm reads _App and the designer controls, so it must run after both
        ' InitializeComponent and the assignment of _App.
        MyBase.New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        '
        _App = Application
        '
        InitForm()
    End Sub
    '
    Private Sub AddFile(ByVal oFile As NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile)
        ' A path that is already listed is ignored, so calling AddFile twice with the same file
        ' leaves one entry.
        If ContainsFile(oFile.FileName) Then
            Exit Sub
        End If
        '
        Dim oItem As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        With oItem
            ' The plain file name is only a first label; RefreshFiles below replaces it with the
            ' file's Caption.
            .ShortText = System.IO.Path.GetFileName(oFile.FileName)
            .Tag = oFile
        End With
        '
        lstFiles.Items.Add(oItem)
        '
        Select Case oFile.DataType
            ' Only an observation file sets the category; the combo takes the category read from
            ' that file, and the user can still change it on the properties page.
            Case NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.Beobachtungen
                txtKategorie.Value = CInt(oFile.ID_Kategorie)
        End Select
        '
        Call RefreshFiles()
    End Sub
    '
    Private Sub RemoveFile(ByVal FileName As String)
        ' Only the first matching item is removed. The immediate Exit Sub stops iteration over the
        ' changed collection and also skips RefreshFiles, which cmdFilesDelete_Click calls
        ' afterwards instead.
        For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.Items
            If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                Continue For
            End If
            '
            If DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).FileName.Trim.ToLower = FileName.Trim.ToLower Then
                lstFiles.Items.Remove(oItem)
                Exit Sub
            End If
        Next
        '
        Call RefreshFiles()
    End Sub
    '
    Private Sub ClearFiles()
        ' Only the list is emptied; the category previously copied from an observation file stays
        ' in txtKategorie.
        lstFiles.Items.Clear()
        lstFiles.Refresh()
    End Sub
    '
    Private Sub InitForm()
        ' The wizard button captions are set in German to match the rest of the dialog.
        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
            .HelpButton.Text = "&Hilfe"
            '
            .HelpButton.Visible = True
            .HelpButton.Enabled = True
            '
        End With
        '
        With PageFiles
            .Description = "Wählen Sie alle vorhandenen Dateien einer WinArt-Datenbank aus."
            .Title = "Import aus einer WinArt-Datenbank"
        End With
        '
        With PageProperties
            .Description = "Legen Sie weitere Importoptionen fest."
            '
            .Title = "Import aus einer WinArt-Datenbank"
        End With
        '
        cmdFilesClear.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete_all)
        cmdFilesDelete.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete)
        '
        PageFiles.HelpVisible = True
        PageProperties.HelpVisible = True
        '
        PageFiles.HelpEnabled = True
        PageProperties.HelpEnabled = True
        '
        With txtKategorie
            Call .Clear()
            ' The category list comes from the shared combo datasets; the value is then set to 0
            ' so that no category counts as chosen yet.
            Call .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie, True, 0, eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorie))
            .Value = 0
            '
            .Refresh()
        End With
        '
        If txtHerkunft.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft) Then
            Dim columnsToSearch = New List(Of String)()
            columnsToSearch.Clear()
            columnsToSearch.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
            With txtHerkunft
                .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Dropdown
                .OwnerForm = Me.ParentForm
                Call .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), columnsToSearch)
                .IsShowAllIfOnlyOneLeft = True
            End With
        Else
            With txtHerkunft
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End With
        End If
        If txtHerkunft.MustRefresh Then
            txtHerkunft.Refresh()
        End If
        '
        txtHerkunft.Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
        '
        With txtMapping
            Call .Clear()
            Call .AddItem(CInt(eImport_WinArt_Modus.Standard), "Standard", "", Nothing)
            Call .AddItem(CInt(eImport_WinArt_Modus.SchleswigHolstein), "Schleswig-Holstein", "", Nothing)
            ' The last import mode is restored from the registry, with Standard as the default;
            ' WizardControl_Finish writes it back.
            .Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportWinArtModus", CStr(eImport_WinArt_Modus.Standard)))
            '
            .Refresh()
        End With
    End Sub
    '
    Private Sub cmdFilesAdd_Click(sender As Object, e As EventArgs) Handles cmdFilesAdd.Click
        Dim oOpenFileDialog As New System.Windows.Forms.OpenFileDialog
        Dim oFile As System.IO.FileInfo
        Dim sLastFile As String = ""
        Dim oFileWinArt As NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile
        '
        With oOpenFileDialog
            ' FilterIndex 7 below selects the seventh pair, "Alle unterstützten Dateiformate".
            ' That pattern also accepts .db3, .db4 and .db8, which have no filter entries of their
            ' own.
            .Filter = "dBASE Datenbank Datei (*.dbf)|*.dbf|dBASE 5 Datenbank Datei (*.db5)|*.db5" &
                "|dBASE 6 Datenbank Datei (*.db6)|*.db6" &
                "|dBASE 7 Datenbank Datei (*.db7)|*.db7" &
                "|Microsoft Excel-Dateien (*.xlsx)|*.xlsx" &
                "|OpenDocument Spreadsheet (*.ods)|*.ods" &
                "|Alle unterstützten Dateiformate|*.dbf;*.db3;*.db4;*.db5;*.db6;*.db7;*.db8;*.xlsx;*.ods"
            .Title = "WinArt-Datei auswählen"
            .DefaultExt = "*.dbf"
            .FilterIndex = 7
            .Multiselect = True
            ' The registry holds the last imported file path; only its directory is used as the
            ' start folder. With no saved path the initial directory stays "".
            sLastFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportWinArtFile", "")
            '
            If Not sLastFile = "" Then
                oFile = New System.IO.FileInfo(sLastFile)
                '
                sLastFile = oFile.DirectoryName
            End If
            '
            .InitialDirectory = sLastFile
            .CheckPathExists = True
            .RestoreDirectory = True
            '
            If Not .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub
            '
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' Next stays disabled while the files are read, so the page cannot be left while the
            ' list is half filled.
            WizardControl.NextButton.Enabled = False
            '
            Dim oProgress As New NORNERIO.Standard.Components.Forms.frmProgress(False, _App.Version.AppTitle, 0, 100, 1)
            With oProgress
                .Value = 0
                .AllowCancel = False
                .InfoText = "Kategorie der Import-Datenbank wird ermittelt... Bitte warten..."
                .IsShowMarquee = True
                .Show(Me)
            End With
            '
            For Each sFile As String In .FileNames
                ' Names returned by the dialog that no longer exist on disk are skipped.
                If Not System.IO.File.Exists(sFile) Then
                    Continue For
                End If
                '
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportWinArtFile", sFile)
                '
                If ContainsFile(sFile) Then
                    Continue For
                End If
                '
                oFileWinArt = New NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile(_App, sFile)
                '
                If oFileWinArt.DataType <> NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.NoData AndAlso DataFilesCount(oFileWinArt.DataType) > 0 Then
                    Continue For
                End If
                '
                Call AddFile(oFileWinArt)
            Next
            '
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing
        End With
        '
        Call RefreshFiles()
        WizardControl.NextButton.Enabled = True
        Cursor.Current = Windows.Forms.Cursors.Default
    End Sub
    '
    Private Sub RefreshFiles()
        ' Each item's label becomes its Caption and its icon follows its DataType; a type without
        ' a Case here keeps whatever image it had.
        For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.Items
            If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                Continue For
            End If
            '
            oItem.ShortText = DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).Caption
            '
            Select Case DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).DataType
                Case NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.Adressen
                    oItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.winArt_Mitarbeiter)
                Case NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.Beobachtungen
                    oItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.winArt_Beobachtungen)
                ' set aside: clsWinArtFile.eDataType declares no dtSpinnenWinArt2000: Case NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.dtSpinnenWinArt2000
                    ' oItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.winArt_SpinnenWinArt)
                ' set aside: clsWinArtFile.eDataType declares no dtNode: Case NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.dtNode
                    ' oItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.winArt_Node)
                Case NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.NoData
                    oItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.winArt_Unknown)
            End Select
        Next
        '
        Call lstFiles.Refresh()
    End Sub
    '
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        ' Finish repeats the observation-file check from BeforeNext. It also rejects
        ' eKategorie.Alle (0), because InitForm leaves the category at 0 until an observation
        ' file or the user sets one.
        If DataFilesCount(NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.Beobachtungen) = 0 Then
            MessageBox.Show("Es wurde bisher keine importierbare WinArt-Datendatei angegeben." & vbNewLine & vbNewLine & "Bitte geben Sie mindestens eine WinArt-Datendatei mit Beobachtungsdaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            '
        ElseIf Me.ID_Kategorie = eKategorie.Alle Then
            MessageBox.Show("Es wurde bisher keine Kategorie angegeben." & vbNewLine & vbNewLine & "Bitte geben Sie eine Kategorie für die zu importierenden Beobachtungsdaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        Else
        End If
        '
        '
    End Sub
    '
    Private Sub cmdFilesClear_Click(sender As Object, e As EventArgs) Handles cmdFilesClear.Click
        ClearFiles()
    End Sub
    '
    Private Sub cmdFilesDelete_Click(sender As Object, e As EventArgs) Handles cmdFilesDelete.Click
        ' The selected names are gathered first and removed afterwards, so SelectedItems is not
        ' enumerated while RemoveFile changes the list; the names are trimmed and lowercased, the
        ' same form RemoveFile compares against.
        Dim aFiles As New List(Of String)
        '
        For Each oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstFiles.SelectedItems
            If TypeOf oItem.Tag IsNot NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile Then
                Continue For
            End If
            '
            If Not aFiles.Contains(DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).FileName.Trim.ToLower) Then
                aFiles.Add(DirectCast(oItem.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile).FileName.Trim.ToLower)
            End If
        Next
        '
        For Each sFile As String In aFiles
            RemoveFile(sFile)
        Next
        '
        RefreshFiles()
    End Sub
    '
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        ' Only leaving PageFiles is checked; moving on from PageProperties has no validation, and
        ' the category is checked only at Finish.
        Dim sPageName As String = WizardControl.SelectedPage.Name
        '
        Select Case sPageName
            Case PageFiles.Name
                If DataFilesCount(NORNERIO.MultiBaseCS.BaseClasses.clsWinArtFile.eDataType.Beobachtungen) = 0 Then
                    MessageBox.Show("Es wurde bisher keine importierbare WinArt-Datendatei angegeben." & vbNewLine & vbNewLine & "Bitte geben Sie mindestens eine WinArt-Datendatei mit Beobachtungsdaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                End If
        End Select
    End Sub
    '
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' Cancelling returns Cancel without saving anything to the registry.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    '
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' The import mode is stored only on Finish, so InitForm restores the mode of the last
        ' completed import.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportWinArtModus", CInt(Me.ImportMode))
        '
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    '
    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        _App.System.ShowHelp(eHelpContext.Import_WinArt, "")
    End Sub
    '
    Private Sub frmAssiImportWinArt_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' The caption-bar help button is routed to the wizard's help, and e.Cancel = True stops
        ' the form from entering its standard help mode.
        Call WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub
    '
    Private Sub frmAssiImportWinArt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            ' The description label width leaves 30 logical units of margin without a picture and
            ' 97 with one; LogicalToDeviceUnits scales both the margins and the height of 35 to
            ' the current DPI.
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If
    End Sub
    '
End Class
