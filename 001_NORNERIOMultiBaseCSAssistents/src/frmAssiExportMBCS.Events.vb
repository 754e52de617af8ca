' Event handlers for an export wizard form. They set up the save dialog for the documents export
' file and refresh enabled state or buttons when checkboxes change. They also record the file name
' the user picked in _FileName_ReplaceConfirmed, which is reset to empty each time the form is
' shown. They manage lstRemoveZusatzfelder: the add handler builds a two-column table from two
' dataset queries, shows a multi-select search dialog and appends the picks, while the remove and
' clear handlers edit the same list.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCSConstants
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class frmAssiExportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Holds ListViewItems whose Text is the shown field name and whose Tag is the value used to
    ''' detect duplicates.
    ''' </summary>
    Private WithEvents lstRemoveZusatzfelder As ComponentFactory.Krypton.Toolkit.KryptonListBox

    Private Enum eAssiPageModus As Integer
        ExcludeFFHAndLockStatus = 1
        ExcludeFFH = 2
        ExcludeLockStatus = 3
        ExcludeNone = 4
    End Enum

    Public Enum eMBCEExportModus As Integer
        File = 1
        Online = 2
    End Enum

    ''' <summary>
    ''' Fills the ByRef dialog settings before the dialog opens. If the field is blank, it proposes
    ''' a name in the My Documents folder made of a yyyy-MM-dd date prefix and the fixed suffix
    ''' "_MBCS_Export.mbfilesx".
    ''' </summary>
    Private Sub txtDocuments_FilesOnline_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String)
        Cancel = False
        sFileName = txtDocuments_FilesOnline.Value

        If sFileName.Trim() = "" Then
            sFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' The trailing backslash makes the file name a child of the folder rather than being
            ' glued onto the folder name.
            If sFileName.EndsWith("\") = False Then
                sFileName = sFileName & "\"
            End If

            'Exportdateiname
            sFileName = sFileName & Now.ToString("yyyy-MM-dd") & "_MBCS_Export.mbfilesx"
        End If
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "MultiBaseCS Bilder & Dokumente exportieren ..."
        FileFilter = "MultiBaseCS Bilder & Dokumente Datei (*.mbfilesx)|*.mbfilesx"
        ' sFileName is non-blank here in both branches, so FilterIndex ends up as 1 whenever this
        ' line is reached.
        If sFileName.Trim() <> "" Then
            FilterIndex = 1
        End If

    End Sub
    Private Sub chkExportDocuments_FilesOnline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshEnabled()
    End Sub
    Private Sub frmAssiExportMBCS_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        WizardControl_Help(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The chosen name is stored only when the dialog finishes, so a name typed directly into the
    ''' field is not recorded here.
    ''' </summary>
    Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
        _FileName_ReplaceConfirmed = txtFileName.Value
    End Sub
    Private Sub frmAssiExportMBCS_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' LogicalToDeviceUnits converts 30 and 35 logical pixels to device pixels, so the
        ' description keeps its margin at any DPI.
        lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        _FileName_ReplaceConfirmed = ""
    End Sub
    ''' <summary>
    ''' One handler serves all seven master-data checkboxes, so toggling any of them refreshes the
    ''' buttons.
    ''' </summary>
    Private Sub chkMasterDataAtlas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMasterDataHerkunft.CheckedChanged, chkMasterDataAtlas.CheckedChanged, chkMasterDataBeobachter.CheckedChanged, chkMasterDataLiteratur.CheckedChanged, chkMasterDataOrte.CheckedChanged, chkMasterDataRegionen.CheckedChanged, chkMasterDataSammlung.CheckedChanged
        RefreshButtons()
    End Sub

    Private Sub cmdRemoveZusatzfelderAdd_Click(sender As Object, e As EventArgs)
        Dim lstValues As New List(Of String)

        Dim frmS As New frmListSearch("", "")
        Dim lst As ListViewItem
        Dim Values As DataTable
        Dim ComboBoxDatasets As DataTable
        Dim oRow As DataRow
        Dim irow As DataRow
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Values = New DataTable
        With Values
            .Columns.Add("Feldname", Type.GetType("System.String"))
            .Columns.Add("Wert", Type.GetType("System.String"))
        End With

        ' For the first source, both the shown name and the value are UserItem.
        ComboBoxDatasets = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DBStructureVD, False, 0, clsEnums.eAddInType.None, "", "")
        For Each irow In ComboBoxDatasets.Rows
            oRow = Values.NewRow
            With oRow
                .Item("Feldname") = irow.Item("UserItem")
                .Item("Wert") = irow.Item("UserItem")
            End With
            Values.Rows.Add(oRow)
        Next

        ' For the second source, the shown name gets the suffix " (VD)" and the value is the ID_UF
        ' as text, so equal names from the two sources still have distinct tags.
        ComboBoxDatasets = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DBStructureUF, False, 0, clsEnums.eAddInType.None, "", "")
        For Each irow In ComboBoxDatasets.Rows
            oRow = Values.NewRow
            With oRow
                .Item("Feldname") = irow.Item("UserField") & " (VD)"
                .Item("Wert") = irow.Item("ID_UF").ToString
            End With
            Values.Rows.Add(oRow)
        Next

        If ComboBoxDatasets IsNot Nothing Then
            ComboBoxDatasets.Dispose()
            ComboBoxDatasets = Nothing
        End If

        _App.NetObjects.Functions.SetStyle_ListSearch(frmS, _App)
        lstValues.Add("Feldname")
        With frmS
            .Datatable = Values
            .IndexColumn = "Wert"
            .HeaderTitle = "Zusatzfeld auswählen..."
            .ShowIndexColumn = False
            .VisibleColumns = lstValues
            .MultiSelect = True
            .SortedColumn = "Feldname"
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' If the dialog is cancelled, it is disposed here and the list stays unchanged.
        If frmS.ShowDialog <> DialogResult.OK Then
            frmS.Dispose()
            Return
        Else

            For i As Integer = 0 To frmS.SelectedValues.Count - 1
                lst = New ListViewItem(frmS.SelectedValue(i, "Feldname").ToString())
                lst.Tag = frmS.SelectedValue(i, "Wert")
                ' A pick is skipped when an item with the same Tag is already listed, so adding a
                ' field twice leaves a single entry.
                If clsGlobalFunctions.IsTagStringInListViewItems(lstRemoveZusatzfelder, lst.Tag) = False Then lstRemoveZusatzfelder.Items.Add(lst)
            Next
            lstRemoveZusatzfelder.Sorted = True
            lstRemoveZusatzfelder.DisplayMember = "Text"
            lstRemoveZusatzfelder.ValueMember = "Tag"
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End If
        frmS.Dispose()

    End Sub

    ''' <summary>
    ''' Does nothing when no item is selected.
    ''' </summary>
    Private Sub cmdRemoveZusatzfelderRemove_Click(sender As Object, e As EventArgs)
        If lstRemoveZusatzfelder.SelectedItems.Count = 0 Then Exit Sub

        ' Removes items from the highest selected index down. With indices 1 and 3 selected,
        ' removing 3 first leaves 1 valid. Going forward, removing 1 would shift the old item 4
        ' into index 3, and that item would be removed by mistake.
        For i As Integer = lstRemoveZusatzfelder.SelectedIndices.Count - 1 To 0 Step -1
            lstRemoveZusatzfelder.Items.RemoveAt(lstRemoveZusatzfelder.SelectedIndices.Item(i))
        Next

    End Sub

    ''' <summary>
    ''' Empties the whole list regardless of selection.
    ''' </summary>
    Private Sub cmdRemoveZusatzfelderClear_Click(sender As Object, e As EventArgs)
        lstRemoveZusatzfelder.Items.Clear()
    End Sub

End Class
