' Lets the user edit the selection lists of a wizard that exports Habides derogation data to an
' XML file, and checks the wizard pages before they are left. Each criterion (species,
' biogeographic regions, regions, activities, methods, reasons) is held as a collection of keys on
' _HabidesDerogation, and that collection is the single source of truth. Add buttons open a
' multi-select search dialog, pass the chosen keys to AddListItem and then call RefreshList.
' RefreshList rebuilds the matching list box from the collection. Remove buttons read keys back
' from item Tags, clear buttons empty the collection directly, and page Commit handlers cancel
' navigation while required input is empty.
Imports System.Runtime.InteropServices
Imports System.IO
Imports AeroWizard
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports System.Xml

Partial Public Class frmAssiHabidesExport
    Inherits System.Windows.Forms.Form

#Region "Const"
	''' <summary>
	''' Section name under which this form's settings are stored through Save34uFormSetting; the
	''' file name is saved under it as "FileName".
	''' </summary>
	Private Const cRegistryName As String = "Assistents.frmAssiHabidesExport"
#End Region

#Region "Privates"
#End Region

#Region "RefreshLists"
    ''' <summary>
    ''' Rebuilds one list box from the matching _HabidesDerogation collection, so the display always
    ''' mirrors the stored keys rather than being edited item by item. Each item's Tag keeps the raw
    ''' key (Integer for species, activities and reasons; String for bio regions, methods and
    ''' regions), which the remove handlers read back. An eListType value not handled below leaves
    ''' every list untouched. Any exception is caught and discarded, so a failed lookup leaves the
    ''' list filled only up to the failing item.
    ''' </summary>
    Public Sub RefreshList(ByVal ListType As eListType)

        Dim item As KryptonListItem
        Dim i As Integer
        Dim s As String

        Try
            ' Both the wait cursor flags and DoEvents are set so the cursor change is painted
            ' before a possibly long rebuild starts.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            Select Case ListType
                ' Species keys are Art IDs. The visible text is the scientific name with author,
                ' looked up in the shared ArtData table by that ID.
                Case eListType.Species
                    lstSpecies.Items.Clear()
                    For Each i In _HabidesDerogation.SpeciesIDArt
                        item = New KryptonListItem(_App.NetObjects.ArtData.ArtData(i).Art_Wissenschaftlich_Autor)
                        item.Tag = i
                        lstSpecies.Items.Add(item)
                    Next
                    ' Sorting is switched on after filling, so items appear alphabetically by
                    ' display text, not in collection order; the Tag keeps the real key.
                    lstSpecies.Sorted = True

                Case eListType.Activities
                    lstActivities.Items.Clear()
                    For Each i In _HabidesDerogation.Activities
                        ' Activity, bio region, method, reason and region texts all come from
                        ' HabidesData lookups keyed by the stored value. Activities and reasons
                        ' use Integer keys; the other three use String keys.
                        item = New KryptonListItem(HabidesData.Activity(i))
                        item.Tag = i
                        lstActivities.Items.Add(item)
                    Next
                    lstActivities.Sorted = True

                Case eListType.BioRegion
                    lstBioReg.Items.Clear()
                    For Each s In _HabidesDerogation.BioRegions
                        item = New KryptonListItem(HabidesData.BioRegion(s))
                        item.Tag = s
                        lstBioReg.Items.Add(item)
                    Next
                    lstBioReg.Sorted = True

                Case eListType.Methods
                    lstMethods.Items.Clear()
                    For Each s In _HabidesDerogation.Methods
                        item = New KryptonListItem(HabidesData.Method(s))
                        item.Tag = s
                        lstMethods.Items.Add(item)
                    Next
                    lstMethods.Sorted = True

                Case eListType.Reasons
                    lstReasons.Items.Clear()
                    For Each i In _HabidesDerogation.Reasons
                        item = New KryptonListItem(HabidesData.Reason(i))
                        item.Tag = i
                        lstReasons.Items.Add(item)
                    Next
                    lstReasons.Sorted = True

                Case eListType.Region
                    lstRegions.Items.Clear()
                    For Each s In _HabidesDerogation.Regions
                        item = New KryptonListItem(HabidesData.Region(s))
                        item.Tag = s
                        lstRegions.Items.Add(item)
                    Next
                    lstRegions.Sorted = True

            End Select

        Catch ex As Exception

        Finally
            ' Runs whether or not the rebuild failed, so the form never stays in the wait cursor
            ' after a refresh.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

#End Region

#Region "Page-Methods"


#Region "File"

    ''' <summary>
    ''' Configures the input control's file dialog through its ByRef parameters before it opens. It
    ''' is always a save dialog filtered to .xml, starting from the currently entered file name.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String) Handles txtFileName.FileDialog
        Try
            ' Cancel is reset to False so the dialog is always shown.
            Cancel = False
            sFileName = txtFileName.Value
            DialogType = Eingabe.eDialogType.SaveFileDialog
            Title = "Habides-XML-Datei exportieren ..."
            FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
            FilterIndex = 1

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the file page is confirmed. A blank or whitespace-only name cancels the page
    ''' change with a warning. Otherwise the name is stored in the registry under cRegistryName, so
    ''' it is only persisted once it has passed this check.
    ''' </summary>
    Private Sub Page_File_Commit(ByVal sender As Object, ByVal e As WizardPageConfirmEventArgs) Handles PageFile.Commit
        Try
            If txtFileName.Value.Trim() = "" Then
                MessageBox.Show("Bitte geben Sie eine Ausgabe-Datei für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
            Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", txtFileName.Value)
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Species"

    ''' <summary>
    ''' Blocks leaving the species page until at least one species ID is in the collection. It
    ''' checks the collection, not the list box, so it holds even if the list was not refreshed.
    ''' </summary>
    Private Sub PageSpecies_Commit(ByVal sender As Object, ByVal e As WizardPageConfirmEventArgs) Handles PageSpecies.Commit
        Try
            If _HabidesDerogation.SpeciesIDArt.Count = 0 Then
                MessageBox.Show("Bitte wählen Sie mindestens eine Art für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Region"

    ''' <summary>
    ''' Requires at least one biogeographic region and at least one region. Bio regions are checked
    ''' first, and Exit Sub stops after the first failure, so only one warning is shown per attempt.
    ''' </summary>
    Private Sub PageRegions_Commit(ByVal sender As Object, ByVal e As WizardPageConfirmEventArgs) Handles PageRegions.Commit
        Try
            If _HabidesDerogation.BioRegions.Count = 0 Then
                MessageBox.Show("Bitte wählen Sie mindestens eine Biogeographische Region für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
                Exit Sub
            End If

            If _HabidesDerogation.Regions.Count = 0 Then
                MessageBox.Show("Bitte wählen Sie mindestens eine Region für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
                Exit Sub
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Species"

    ''' <summary>
    ''' Opens the species search dialog and adds the chosen Art IDs. The dialog is built only on the
    ''' first click and then kept in _frmSearchArt, so later clicks reuse the same instance and its
    ''' data table is loaded only once.
    ''' </summary>
    Private Sub cmdAddSpecies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddSpecies.Click
        Dim cols As New Collection
        Dim bRefresh As Boolean
        Dim s As String

        Try
            bRefresh = False

            If _frmSearchArt Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                cols.Add("Art_Deutsch")
                cols.Add("Art_Wissenschaftlich")
                cols.Add("Autor")
                cols.Add("Synonyme")

                ' Data comes from the standard species combo dataset and is keyed by the "ID_Art"
                ' column. Only the four columns added above are shown, the index column is hidden,
                ' and several rows can be picked at once.
                _frmSearchArt = New frmListSearchStyle("", "", 0)
                With _frmSearchArt
                    .KryptonManager = _App.System.KryptonManager
                    .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.eArten, False, 0, 0, "")
                    .IndexColumn = "ID_Art"
                    .HeaderTitle = "Art hinzufügen"
                    .Text = _App.Version.AppTitle
                    .ShowIndexColumn = False
                    .VisibleColumns = cols
                    .MultiSelect = True
                End With
            End If

            Me.Cursor = Cursors.Default
            If _frmSearchArt.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                For Each s In _frmSearchArt.SelectedValues
                    ' Blank and non-numeric values are skipped, so only values that look like Art
                    ' IDs reach AddListItem. For example, selected values "15", "" and "x" add
                    ' only "15".
                    If s.Trim() <> "" AndAlso IsNumeric(s) Then
                        AddListItem(eListType.Species, s, False)
                        bRefresh = True
                    End If
                Next
            End If

            ' bRefresh stays False when the dialog was cancelled or nothing valid was chosen, so
            ' the list is rebuilt only if something was actually added.
            If bRefresh Then
                RefreshList(eListType.Species)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes every selected species by its Tag, which RefreshList set to the Integer Art ID. CInt
    ''' and then CStr turn it into the String form RemoveListItem takes, so Tag 15 is passed as
    ''' "15". The list box is rebuilt once after the loop.
    ''' </summary>
    Private Sub cmdRemoveSpecies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveSpecies.Click
        Dim bRefresh As Boolean
        Dim item As KryptonListItem

        Try
            bRefresh = False

            ' With nothing selected the handler returns before touching the collection or the
            ' list.
            If lstSpecies.SelectedItems.Count = 0 Then Exit Sub

            For Each item In lstSpecies.SelectedItems
                If IsNumeric(item.Tag) Then
                    RemoveListItem(eListType.Species, CStr(CInt(item.Tag)), False)
                    bRefresh = True
                End If
            Next

            If bRefresh Then
                RefreshList(eListType.Species)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Empties the species collection in one step and redraws the list, without going through
    ''' RemoveListItem.
    ''' </summary>
    Private Sub cmdClearSpecies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearSpecies.Click
        Try
            _HabidesDerogation.SpeciesIDArt.Clear()
            RefreshList(eListType.Species)

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "BioRegion"

    ''' <summary>
    ''' Same lazy, reused search dialog as for species. Here the source is the HabidesData bio
    ''' region table: rows are keyed by "Key", shown and sorted by "Value", and the selected keys
    ''' are passed on as strings.
    ''' </summary>
    Private Sub cmdAddBioReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddBioReg.Click
        Dim cols As New Collection
        Dim bRefresh As Boolean
        Dim s As String

        Try
            bRefresh = False

            If _frmSearchBioReg Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                cols.Add("Value")

                _frmSearchBioReg = New frmListSearchStyle("", "", 0)
                With _frmSearchBioReg
                    .SortedColumn = "Value"
                    .KryptonManager = _App.System.KryptonManager
                    .Datatable = HabidesData.BioRegions_DT
                    .IndexColumn = "Key"
                    .HeaderTitle = "Biogeographische Region hinzufügen"
                    .Text = _App.Version.AppTitle
                    .ShowIndexColumn = False
                    .VisibleColumns = cols
                    .MultiSelect = True
                End With
            End If

            Me.Cursor = Cursors.Default
            If _frmSearchBioReg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                For Each s In _frmSearchBioReg.SelectedValues
                    ' Only blank keys are skipped. Bio region keys are text, so there is no
                    ' numeric check.
                    If s.Trim() <> "" Then
                        AddListItem(eListType.BioRegion, s, False)
                        bRefresh = True
                    End If
                Next
            End If

            If bRefresh Then
                RefreshList(eListType.BioRegion)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each selected item's Tag is a String key set by RefreshList, so it is passed to
    ''' RemoveListItem unchanged. No filter is applied, so every selected item counts toward
    ''' bRefresh.
    ''' </summary>
    Private Sub cmdRemoveBioReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveBioReg.Click
        Dim bRefresh As Boolean
        Dim item As KryptonListItem

        Try
            bRefresh = False

            If lstBioReg.SelectedItems.Count = 0 Then Exit Sub

            For Each item In lstBioReg.SelectedItems
                RemoveListItem(eListType.BioRegion, CType(item.Tag, String), False)
                bRefresh = True
            Next

            If bRefresh Then
                RefreshList(eListType.BioRegion)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empties the bio region collection directly and redraws the list.
    ''' </summary>
    Private Sub cmdClearBioReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearBioReg.Click
        Try
            _HabidesDerogation.BioRegions.Clear()
            RefreshList(eListType.BioRegion)

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Regionen"

    ''' <summary>
    ''' Works like the bio region add handler, but uses its own cached dialog (_frmSearchRegion)
    ''' over the HabidesData region table and fills the region collection.
    ''' </summary>
    Private Sub cmdAddRegionen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddRegionen.Click
        Dim cols As New Collection
        Dim bRefresh As Boolean
        Dim s As String

        Try
            bRefresh = False

            If _frmSearchRegion Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                cols.Add("Value")

                _frmSearchRegion = New frmListSearchStyle("", "", 0)
                With _frmSearchRegion
                    .SortedColumn = "Value"
                    .KryptonManager = _App.System.KryptonManager
                    .Datatable = HabidesData.Regions_DT
                    .IndexColumn = "Key"
                    .HeaderTitle = "Region hinzufügen"
                    .Text = _App.Version.AppTitle
                    .ShowIndexColumn = False
                    .VisibleColumns = cols
                    .MultiSelect = True
                End With
            End If

            Me.Cursor = Cursors.Default
            If _frmSearchRegion.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                For Each s In _frmSearchRegion.SelectedValues
                    If s.Trim() <> "" Then
                        AddListItem(eListType.Region, s, False)
                        bRefresh = True
                    End If
                Next
            End If

            If bRefresh Then
                RefreshList(eListType.Region)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Region Tags are String keys, passed to RemoveListItem as they are; the list is rebuilt once
    ''' after all selected items are handled.
    ''' </summary>
    Private Sub cmdRemoveRegions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveRegions.Click
        Dim bRefresh As Boolean
        Dim item As KryptonListItem

        Try
            bRefresh = False

            If lstRegions.SelectedItems.Count = 0 Then Exit Sub

            For Each item In lstRegions.SelectedItems
                RemoveListItem(eListType.Region, CType(item.Tag, String), False)
                bRefresh = True
            Next

            If bRefresh Then
                RefreshList(eListType.Region)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empties the region collection directly and redraws the list.
    ''' </summary>
    Private Sub cmdClearRegions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearRegions.Click
        Try
            _HabidesDerogation.Regions.Clear()
            RefreshList(eListType.Region)

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Activity"

    ''' <summary>
    ''' Activity keys are numeric. The dialog is built once over the HabidesData activity table and
    ''' reused on later clicks.
    ''' </summary>
    Private Sub cmdAddActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddActivity.Click
        Dim cols As New Collection
        Dim bRefresh As Boolean
        Dim s As String

        Try
            bRefresh = False

            If _frmSearchActivity Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                cols.Add("Value")

                _frmSearchActivity = New frmListSearchStyle("", "", 0)
                With _frmSearchActivity
                    .SortedColumn = "Value"
                    .KryptonManager = _App.System.KryptonManager
                    .Datatable = HabidesData.Activities_DT
                    .IndexColumn = "Key"
                    .HeaderTitle = "Aktivität hinzufügen"
                    .Text = _App.Version.AppTitle
                    .ShowIndexColumn = False
                    .VisibleColumns = cols
                    .MultiSelect = True
                End With
            End If

            Me.Cursor = Cursors.Default
            If _frmSearchActivity.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                For Each s In _frmSearchActivity.SelectedValues
                    ' Non-numeric selections are dropped. The rest are passed through CInt and
                    ' back to String, so the key reaches AddListItem in plain integer form, e.g. "
                    ' 12 " becomes "12".
                    If IsNumeric(s) Then
                        AddListItem(eListType.Activities, CStr(CInt(s)), False)
                        bRefresh = True
                    End If
                Next
            End If

            If bRefresh Then
                RefreshList(eListType.Activities)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only items whose Tag is numeric are removed. The Integer Tag set by RefreshList is converted
    ''' to its String form for RemoveListItem.
    ''' </summary>
    Private Sub cmdRemoveActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveActivity.Click
        Dim bRefresh As Boolean
        Dim item As KryptonListItem

        Try
            bRefresh = False

            If lstActivities.SelectedItems.Count = 0 Then Exit Sub

            For Each item In lstActivities.SelectedItems
                If IsNumeric(item.Tag) Then
                    RemoveListItem(eListType.Activities, CType(item.Tag, String), False)
                    bRefresh = True
                End If
            Next

            If bRefresh Then
                RefreshList(eListType.Activities)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empties the activity collection directly and redraws the list.
    ''' </summary>
    Private Sub cmdClearActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearActivity.Click
        Try
            _HabidesDerogation.Activities.Clear()
            RefreshList(eListType.Activities)

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Method"

    ''' <summary>
    ''' Method keys are strings. The dialog is built once over the HabidesData method table and
    ''' reused on later clicks.
    ''' </summary>
    Private Sub cmdAddMethod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddMethod.Click
        Dim cols As New Collection
        Dim bRefresh As Boolean
        Dim s As String

        Try
            bRefresh = False

            If _frmSearchMethod Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                cols.Add("Value")

                _frmSearchMethod = New frmListSearchStyle("", "", 0)
                With _frmSearchMethod
                    .SortedColumn = "Value"
                    .KryptonManager = _App.System.KryptonManager
                    .Datatable = HabidesData.Methods_DT
                    .IndexColumn = "Key"
                    .HeaderTitle = "Methode hinzufügen"
                    .Text = _App.Version.AppTitle
                    .ShowIndexColumn = False
                    .VisibleColumns = cols
                    .MultiSelect = True
                End With
            End If

            Me.Cursor = Cursors.Default
            If _frmSearchMethod.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Unlike the other add handlers, every selected value is passed on with no blank
                ' or numeric check. Any non-empty selection therefore triggers a refresh.
                For Each s In _frmSearchMethod.SelectedValues
                    AddListItem(eListType.Methods, s, False)
                    bRefresh = True
                Next
            End If

            If bRefresh Then
                RefreshList(eListType.Methods)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Method Tags are String keys and are passed to RemoveListItem unchanged; the list is rebuilt
    ''' once after the loop.
    ''' </summary>
    Private Sub cmdRemoveMethod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveMethod.Click
        Dim bRefresh As Boolean
        Dim item As KryptonListItem

        Try
            bRefresh = False

            If lstMethods.SelectedItems.Count = 0 Then Exit Sub

            For Each item In lstMethods.SelectedItems
                RemoveListItem(eListType.Methods, CType(item.Tag, String), False)
                bRefresh = True
            Next

            If bRefresh Then
                RefreshList(eListType.Methods)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empties the method collection directly and redraws the list.
    ''' </summary>
    Private Sub cmdClearMethods_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearMethods.Click
        Try
            _HabidesDerogation.Methods.Clear()
            RefreshList(eListType.Methods)

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Reason"

    ''' <summary>
    ''' Reason keys are numeric. The dialog is built once over the HabidesData reason table and
    ''' reused on later clicks.
    ''' </summary>
    Private Sub cmdAddReason_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddReason.Click
        Dim cols As New Collection
        Dim bRefresh As Boolean
        Dim s As String

        Try
            bRefresh = False

            If _frmSearchReason Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                cols.Add("Value")

                _frmSearchReason = New frmListSearchStyle("", "", 0)
                With _frmSearchReason
                    .SortedColumn = "Value"
                    .KryptonManager = _App.System.KryptonManager
                    .Datatable = HabidesData.Reasons_DT
                    .IndexColumn = "Key"
                    .HeaderTitle = "Grund hinzufügen"
                    .Text = _App.Version.AppTitle
                    .ShowIndexColumn = False
                    .VisibleColumns = cols
                    .MultiSelect = True
                End With
            End If

            Me.Cursor = Cursors.Default
            If _frmSearchReason.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                For Each s In _frmSearchReason.SelectedValues
                    ' As with activities, non-numeric values are skipped. The rest are normalised
                    ' through CInt and back to String before being stored, so "007" is added as
                    ' "7".
                    If IsNumeric(s) Then
                        AddListItem(eListType.Reasons, CStr(CInt(s)), False)
                        bRefresh = True
                    End If
                Next
            End If

            ' The reason list is rebuilt only when at least one numeric value was added.
            If bRefresh Then
                RefreshList(eListType.Reasons)
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

End Class
