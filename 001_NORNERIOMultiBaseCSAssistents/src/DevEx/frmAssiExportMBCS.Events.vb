' Event handlers for the MultiBaseCS export wizard form. The export file field proposes a dated
' name in My Documents and keeps its extension (.xml or .mbce) in step with the chosen format; the
' documents file field does the same with .mbfilesx. Checkbox and field changes are passed on to
' RefreshEnabled or RefreshButtons. Group header buttons are found and dispatched by their string
' Tag, and KopfschaltflaechenBelegen gives those same Tags their icons. The list of additional
' fields is filled through a multi-select search dialog and skips fields it already holds.
' _FileName_ReplaceConfirmed is cleared when the form is shown and set to the file name after the
' file dialog finishes.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList
Imports System.ComponentModel

Namespace DevEx
Partial Public Class frmAssiExportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Four page modes whose names state which of the FFH and lock-status sections are left out;
    ''' the value 4 leaves out neither.
    ''' </summary>
    Private Enum eAssiPageModus
        ExcludeFFHAndLockStatus = 1
        ExcludeFFH = 2
        ExcludeLockStatus = 3
        ExcludeNone = 4
    End Enum

#Region "Properties for Create and Show Wizard"

    ''' <summary>
    ''' WizardControl_Help picks the help topic from this mode; any value other than Online falls
    ''' back to the file export topic.
    ''' </summary>
    Enum eMBCEExportModus
        File = 1
        Online = 2
    End Enum

    ''' <summary>
    ''' Legt fest, ob die Daten in eine Datei exportiert werden sollen oder direkt in eine online Datenbank
    ''' </summary>

#End Region

#Region "Methods for Create and Show Wizard"

    ''' <summary>
    ''' verwendete Instanz der Haupt-dll
    ''' </summary>

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Fills the ByRef settings for the save dialog. An empty field proposes
    ''' "&lt;yyyy-MM-dd&gt;_MBCS_Export.mbce" in My Documents, and the filter follows the selected
    ''' format.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        ' The dialog opens on the name already in the field; only a blank or whitespace-only name
        ' is replaced by the proposal.
        Cancel = False
        sFileName = txtFileName.Value
        If sFileName.Trim = "" Then
            sFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' The separator is added only when the folder path lacks it, so the proposed path
            ' never has a doubled separator.
            If Not sFileName.EndsWith(System.IO.Path.DirectorySeparatorChar) Then sFileName &= System.IO.Path.DirectorySeparatorChar
            sFileName &= Now.ToString("yyyy-MM-dd") & "_MBCS_Export.mbce"
        End If
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "MultiBaseCS-Datenbank exportieren"
        ' Each filter has exactly one entry, so FilterIndex 1 always selects the format that
        ' matches the current option.
        If optXML.Checked Then
            FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
        Else
            FileFilter = "MultiBaseCS Datenbank (*.mbce)|*.mbce"
        End If
        ' sFileName is never blank at this point because a blank name was replaced above, so
        ' FilterIndex is always set to 1.
        If sFileName.Trim <> "" Then FilterIndex = 1
    End Sub

    ''' <summary>
    ''' All four FFH checkboxes share this handler and only call RefreshEnabled.
    ''' </summary>
    Private Sub chkExportFFHData_CheckedChanged(sender As Object, e As EventArgs) Handles chkExportFFHData.CheckedChanged, chkExportFFHSelectedOrte.CheckedChanged, chkExportFFHBeobachtungen.CheckedChanged, chkFFHZeitraum.CheckedChanged
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' The species and habitat-type checkboxes share this handler and also only call
    ''' RefreshEnabled.
    ''' </summary>
    Private Sub chkFFHArten_CheckedChanged(sender As Object, e As EventArgs) Handles chkFFHArten.CheckedChanged, chkFFHLRT.CheckedChanged
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' When the format changes, the extension of an entered file name is replaced to match it while
    ''' the folder and base name are kept, e.g. "C:\Daten\export.mbce" becomes "C:\Daten\export.xml".
    ''' An empty name is left alone.
    ''' </summary>
    Private Sub optFormatVersion4_CheckedChanged(sender As Object, e As EventArgs) Handles optMBS.CheckedChanged, optXML.CheckedChanged
        If txtFileName.Value.Trim() = "" Then Exit Sub
        ' GetDirectoryName returns Nothing for a root such as "C:\", so GetPathRoot is used
        ' instead; for a bare "export.mbce" it returns "", and the result becomes "export.xml"
        ' with no folder.
        Dim stemp As String = If(System.IO.Path.GetDirectoryName(txtFileName.Value), System.IO.Path.GetPathRoot(txtFileName.Value))
        ' A separator is added only to a non-empty folder, so a bare file name does not become
        ' rooted as "\export.xml".
        If stemp <> "" AndAlso Not stemp.EndsWith(System.IO.Path.DirectorySeparatorChar) Then stemp = stemp & System.IO.Path.DirectorySeparatorChar
        stemp = stemp & System.IO.Path.GetFileNameWithoutExtension(txtFileName.Value)
        If optXML.Checked Then
            txtFileName.Value = stemp & ".xml"
        Else
            txtFileName.Value = stemp & ".mbce"
        End If
        chkExportDocuments_Files.Visible = True
    End Sub

    ''' <summary>
    ''' An extension is added only when the name has none, e.g. "Daten" becomes "Daten.mbce" with MBS
    ''' selected. A name with any other extension, such as "Daten.txt", is kept as typed.
    ''' </summary>
    Private Sub txtFileName_Leave(sender As Object, e As EventArgs) Handles txtFileName.Leave
        ' The trimmed text is written back only when an extension is added; otherwise the field
        ' keeps any surrounding spaces.
        Dim sFilename As String = txtFileName.Value.Trim()
        If sFilename = "" Then Exit Sub
        If System.IO.Path.GetExtension(sFilename) = "" Then
            If optXML.Checked Then
                txtFileName.Value = sFilename & ".xml"
            Else
                txtFileName.Value = sFilename & ".mbce"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the documents file, except the extension is always .mbfilesx whatever format
    ''' is selected.
    ''' </summary>
    Private Sub txtDocuments_FilesOnline_Leave(sender As Object, e As EventArgs) Handles txtDocuments_FilesOnline.Leave
        Dim sFilename As String = txtDocuments_FilesOnline.Value.Trim()
        If sFilename = "" Then Exit Sub
        If System.IO.Path.GetExtension(sFilename) = "" Then
            txtDocuments_FilesOnline.Value = sFilename & ".mbfilesx"
        End If
    End Sub

    Private Sub grpMasterData_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpMasterData.CustomButtonClick
        Dim btn As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If btn Is Nothing Then Exit Sub

        ' TryCast yields Nothing for a Tag that is not a String, so no Case matches and the click
        ' does nothing.
        Select Case TryCast(btn.Tag, String)
            Case "CheckAllStammdaten"
                SetCheckStatus_Used(True)
            Case "UncheckAllStammdaten"
                SetCheckStatus_Used(False)
        End Select
    End Sub
    ''' <summary>
    ''' Each of the seven master-data boxes whose state actually changes raises CheckedChanged, so
    ''' RefreshButtons can run up to seven times.
    ''' </summary>
    Private Sub SetCheckStatus_Used(bCheckStatus As Boolean)
        chkMasterDataBeobachter.Checked = bCheckStatus
        chkMasterDataHerkunft.Checked = bCheckStatus
        chkMasterDataSammlung.Checked = bCheckStatus
        chkMasterDataAtlas.Checked = bCheckStatus
        chkMasterDataOrte.Checked = bCheckStatus
        chkMasterDataRegionen.Checked = bCheckStatus
        chkMasterDataLiteratur.Checked = bCheckStatus
    End Sub

    Private Sub chkFFHBundesland_CheckedChanged(sender As Object, e As EventArgs) Handles chkFFHBundesland.CheckedChanged
        RefreshEnabled()
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        ' Without the application instance no help is shown at all.
        If _App Is Nothing Then Exit Sub
        Select Case Me.MBCEExportModus
            Case eMBCEExportModus.File
                _App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Datenbank, "")
            Case eMBCEExportModus.Online
                _App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Online_Speicher, "")
            Case Else
                _App.System.ShowHelp(clsEnums.eHelpContext.Export_MultiBaseCS_Datenbank, "")
        End Select
    End Sub

    Private Sub txtDocuments_FilesOnline_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtDocuments_FilesOnline.FileDialog
        Cancel = False
        sFileName = txtDocuments_FilesOnline.Value
        If sFileName.Trim = "" Then
            sFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' Unlike the export file dialog, this check compares against a literal backslash.
            If Not sFileName.EndsWith("\") Then sFileName &= "\"
            sFileName &= Now.ToString("yyyy-MM-dd") & "_MBCS_Export.mbfilesx"
        End If
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "MultiBaseCS Bilder & Dokumente exportieren"
        FileFilter = "MultiBaseCS Bilder & Dokumente Datei (*.mbfilesx)|*.mbfilesx"
        ' As in the export file dialog, sFileName is never blank here, so FilterIndex is always 1.
        If sFileName.Trim <> "" Then FilterIndex = 1
    End Sub

    ''' <summary>
    ''' This control's ValueChanged event passes only the sender, so the signature has no event
    ''' arguments.
    ''' </summary>
    Private Sub txtExportDocuments_FilesOnline_ValueChanged(Sender As Object) Handles txtExportDocuments_FilesOnline.ValueChanged
        RefreshEnabled()
    End Sub

    Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
        ' Records the name chosen through the save dialog; it is cleared again each time the form
        ' is shown.
        _FileName_ReplaceConfirmed = txtFileName.Value
    End Sub

#End Region

#Region "Create and Show Wizard"

    Private Sub frmAssiExportMBCS_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' WizardControl_Help does not use its arguments, so Nothing is passed; setting Cancel
        ' suppresses the form's default help-button handling.
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub

    Private Sub frmAssiExportMBCS_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Clears the remembered name from any earlier showing, so a name chosen then does not
        ' carry over.
        _FileName_ReplaceConfirmed = ""
    End Sub

    ''' <summary>
    ''' All seven master-data checkboxes share this handler, including the ones set in bulk by
    ''' SetCheckStatus_Used.
    ''' </summary>
    Private Sub chkMasterDataAtlas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMasterDataBeobachter.CheckedChanged, chkMasterDataHerkunft.CheckedChanged, chkMasterDataSammlung.CheckedChanged, chkMasterDataAtlas.CheckedChanged, chkMasterDataOrte.CheckedChanged, chkMasterDataRegionen.CheckedChanged, chkMasterDataLiteratur.CheckedChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Sucht in der Gruppe einen Kopfschaltknopf mit der spezifizierten Kennung
    ''' </summary>
    ''' <param name="Gruppe">Die Gruppe, deren Schaltfläche gesucht werden soll</param>
    ''' <param name="Kennung">Die Kennung der Schaltfläche</param>
    Private Function Kopfknopf(Gruppe As LayoutControlGroup, Kennung As String) As GroupBoxButton
        ' A missing group yields Nothing. Header buttons that are not GroupBoxButton are skipped,
        ' and the first button whose String Tag equals Kennung is returned.
        If Gruppe Is Nothing Then Return Nothing
        For Each Knopf As IBaseButton In Gruppe.CustomHeaderButtons
            Dim GefundenerKnopf As GroupBoxButton = TryCast(Knopf, GroupBoxButton)
            If GefundenerKnopf IsNot Nothing Then
                If TryCast(GefundenerKnopf.Tag, String) = Kennung Then Return GefundenerKnopf
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' A Tag with no matching button is skipped without error; the image comes from _App's
    ''' resources, so _App must be set before this runs.
    ''' </summary>
    Private Sub SymbolSetzen(Gruppe As LayoutControlGroup, Kennung As String, Symbol As eIcons16)
        Dim Knopf As GroupBoxButton = Kopfknopf(Gruppe, Kennung)
        If Knopf Is Nothing Then Exit Sub
        Knopf.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
    End Sub

    ''' <summary>
    ''' These Tag strings must match the Case labels in the CustomButtonClick handlers, or the
    ''' buttons keep no icon and their clicks are ignored.
    ''' </summary>
    Private Sub KopfschaltflaechenBelegen()

        SymbolSetzen(grpMasterData, "CheckAllStammdaten", eIcons16.ListSelectAll_16)
        SymbolSetzen(grpMasterData, "UncheckAllStammdaten", eIcons16.ListSelectNone_16)

        SymbolSetzen(grpRemoveZusatzfelder, "AddZusatzfeld", eIcons16.Bestimmungslabel_N_16)
        SymbolSetzen(grpRemoveZusatzfelder, "RemoveZusatzfeld", eIcons16.SymbolDelete16)
        SymbolSetzen(grpRemoveZusatzfelder, "ClearZusatzfelder", eIcons16.ListClear_16)

        SymbolSetzen(grpFFHArten, "AddFFHArt", eIcons16.Bestimmungslabel_N_16)
        SymbolSetzen(grpFFHArten, "RemoveFFHArt", eIcons16.SymbolDelete16)
        SymbolSetzen(grpFFHArten, "ClearFFHArten", eIcons16.ListClear_16)

        SymbolSetzen(grpFFHLRT, "AddFFHLRT", eIcons16.Bestimmungslabel_N_16)
        SymbolSetzen(grpFFHLRT, "RemoveFFHLRT", eIcons16.SymbolDelete16)
        SymbolSetzen(grpFFHLRT, "ClearFFHLRT", eIcons16.ListClear_16)

    End Sub

    ''' <summary>
    ''' Dispatches on the button's Tag to add, remove or clear entries in lstRemoveZusatzfelder.
    ''' </summary>
    Private Sub grpRemoveZusatzfelder_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpRemoveZusatzfelder.CustomButtonClick
        Dim btn As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If btn Is Nothing Then Exit Sub

        Select Case TryCast(btn.Tag, String)
            Case "AddZusatzfeld"
                ZusatzfeldHinzufuegen()
            Case "RemoveZusatzfeld"
                ZusatzfeldEntfernen()
            Case "ClearZusatzfelder"
                ZusatzfelderLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Dispatches the FFH species group buttons by Tag.
    ''' </summary>
    Private Sub grpFFHArten_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpFFHArten.CustomButtonClick
        Dim btn As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If btn Is Nothing Then Exit Sub

        Select Case TryCast(btn.Tag, String)
            Case "AddFFHArt"
                FFHArtHinzufuegen()
            Case "RemoveFFHArt"
                FFHArtEntfernen()
            Case "ClearFFHArten"
                FFHArtenLeeren()
        End Select
    End Sub

    ''' <summary>
    ''' Dispatches the FFH habitat-type group buttons by Tag.
    ''' </summary>
    Private Sub grpFFHLRT_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpFFHLRT.CustomButtonClick
        Dim btn As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If btn Is Nothing Then Exit Sub

        Select Case TryCast(btn.Tag, String)
            Case "AddFFHLRT"
                FFHLRTHinzufuegen()
            Case "RemoveFFHLRT"
                FFHLRTEntfernen()
            Case "ClearFFHLRT"
                FFHLRTLeeren()
        End Select
    End Sub


#Region "Zusatzfelder"
    ''' <summary>
    ''' Collects the fields from two datasets into a two-column table, where Feldname is shown and
    ''' Wert is stored as the list item's Tag. Object constants and individual fields use UserItem
    ''' for both columns. Variable fields get " (VD)" after the name and their ID_UF as the value;
    ''' for example, UserField "Farbe" with ID_UF 7 becomes "Farbe (VD)" with value "7".
    ''' </summary>
    Private Sub ZusatzfeldHinzufuegen()
        Dim ListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim TmpDT As DataTable, TableList As DataTable = Nothing
        Dim NewRow As DataRow
        Dim MyVisibleColumns = New List(Of String)

        Try
            ' The wait cursor is set and DoEvents lets the form repaint before the datasets are
            ' loaded.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            TmpDT = New DataTable
            With TmpDT
                .Columns.Add("Feldname", GetType(String))
                .Columns.Add("Wert", GetType(String))
            End With

            Dim NewLVI As ListViewItem

            'Zusatzfelder Objekt-Konstanten, Stammdaten und individuell
            TableList = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser, False, 0, 0, "", "")
            For Each TempRow As DataRow In TableList.Rows
                NewRow = TmpDT.NewRow()
                With NewRow
                    .Item("Feldname") = TempRow.Item("UserItem")
                    .Item("Wert") = TempRow.Item("UserItem")
                End With
                TmpDT.Rows.Add(NewRow)
            Next

            'Zusatzfelder Objekt-Variabel
            TableList = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsGlobal, False, 0, 0, "", "")
            For Each TempRow As DataRow In TableList.Rows
                NewRow = TmpDT.NewRow()
                With NewRow
                    .Item("Feldname") = TempRow.Item("UserField") & " (VD)"
                    .Item("Wert") = TempRow.Item("ID_UF").ToString
                End With
                TmpDT.Rows.Add(NewRow)
            Next

            ' Only the table from the second query is still referenced here, and that is the one
            ' disposed.
            If TableList IsNot Nothing Then
                TableList.Dispose()
                TableList = Nothing
            End If

            _App.NetObjects.Functions.SetStyle_ListSearch(ListSearch, _App)
            MyVisibleColumns.Add("Feldname")
            With ListSearch
                .Datatable = TmpDT
                .IndexColumn = "Wert"
                .Text = "Zusatzfelder auswählen"
                .HeaderTitle = "Verfügbare Zusatzfelder"
                .ShowIndexColumn = False
                .VisibleColumns = MyVisibleColumns
                .MultiSelect = True
                .SortedColumn = "Feldname"
            End With
            ' The wait cursor is restored before the modal dialog opens, so the user can work in
            ' the dialog with a normal cursor.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            If ListSearch.ShowDialog(Me) = DialogResult.OK Then
                ' Each selected row becomes a list item showing Feldname with Wert as its Tag; an
                ' item whose Tag string is already in the list is not added again, so picking a
                ' field twice leaves one entry.
                For i = 0 To ListSearch.SelectedValues.Count - 1
                    NewLVI = New ListViewItem(ListSearch.SelectedValue(i, "Feldname").ToString)
                    NewLVI.Tag = ListSearch.SelectedValue(i, "Wert")
                    If Not (NORNERIO.Standard.Components.clsGlobalFunctions.IsTagStringInListViewItems(lstRemoveZusatzfelder, CStr(NewLVI.Tag))) Then
                        lstRemoveZusatzfelder.Items.Add(NewLVI)
                    End If
                Next
            End If
        Finally
            ' The dialog is disposed even when loading the datasets throws.
            If ListSearch IsNot Nothing Then ListSearch.Dispose()
        End Try


        ' These list settings and the cursor reset run only when no exception escaped the Try
        ' block above.
        lstRemoveZusatzfelder.Sorted = True
        lstRemoveZusatzfelder.DisplayMember = "Text"
        lstRemoveZusatzfelder.ValueMember = "Tag"
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub ZusatzfeldEntfernen()
        If lstRemoveZusatzfelder.SelectedItems.Count = 0 Then Exit Sub
        ' Items are removed from the highest selected index down, so lower indices stay valid;
        ' with items 1 and 3 selected, 3 goes first, and removing 1 first would shift the old item
        ' 3 to index 2.
        For i As Integer = lstRemoveZusatzfelder.SelectedIndices.Count - 1 To 0 Step -1
            lstRemoveZusatzfelder.Items.RemoveAt(lstRemoveZusatzfelder.SelectedIndices(i))
        Next
    End Sub

    ''' <summary>
    ''' Empties the list in one step, whatever is selected.
    ''' </summary>
    Private Sub ZusatzfelderLeeren()
        lstRemoveZusatzfelder.Items.Clear()
    End Sub
#End Region

#End Region

End Class
End Namespace
