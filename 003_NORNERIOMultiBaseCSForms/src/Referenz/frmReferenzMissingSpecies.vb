' Lists reported missing species fetched from the reference editor's server in a grouping grid,
' which shows the data through a simple filter bar's binding source. RefreshData loads a fresh
' table, gives it to the filter bar, applies the grid options and binds the grid to the filter
' bar's binding source. Later filter changes rebind the grid through the BindingSourceChanged
' event. A double-click or the work button opens one reused edit form for the selected record. Its
' OK event reloads the list and its cancel event discards the form.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Namespace Referenz
Public Class frmReferenzMissingSpecies


#Region "Declares"
    Private Const cRegistryName As String = "Forms.frmReferenzMissingSpecies"

    Private _App As clsApplication

    Private _RefEditor As clsReferenzEditor = Nothing

    Private _DataTable As DataTable = Nothing
    Private WithEvents _Form As frmEditReferenzMissingSpecies = Nothing
#End Region


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Column widths are computed on demand from the grid's current client width instead of
        ' being stored, so they follow resizing.
        AddHandler GridGroupingEx.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub SetGridOptions()
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False

            .MultiSelect = False
            ' These settings are read through _App, so Application must be set before RefreshData
            ' runs.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = False

            .ShowColumnHeaders = True

            .ShowRowHeaders = False

            .TableOptions.AllowSortColumns = True

            '### Filterbar
            .IsShowFilterBar = False

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With
    End Sub

    Public Sub RefreshData()
        Try
            Try


                ' The current filter text is saved before the table is replaced, so the same
                ' filter can be applied again once the new binding source exists.
                Dim _filterText As String = SimpleFilterBar.FilterText
                ' The previous table is disposed before the server call returns its replacement.
                _DataTable?.Dispose()
                _DataTable = Nothing
                _DataTable = ReferenzEditor.Server_GetMissingSpeciesData

                With SimpleFilterBar

                    .FieldCaptions.Clear()
                    .FieldCaptions.Add("User_Name", "Melder")

                    ' The filter bar and the grid exclude the same columns, so the filter only
                    ' covers columns the user can see.
                    .ExcludeColumns.Clear()
                    .ExcludeColumns.Add("ID_MissingSpecies")
                    .ExcludeColumns.Add("Art_Deutsch")
                    .ExcludeColumns.Add("Art_Wissenschaftlich")
                    .ExcludeColumns.Add("Autor")
                    .ExcludeColumns.Add("ID_Kategorie")
                    .ExcludeColumns.Add("ID_Gruppe")
                    .ExcludeColumns.Add("ID_Untergruppe")
                    .ExcludeColumns.Add("ID_Art")
                    .ExcludeColumns.Add("Editor_Bemerkung")
                    .ExcludeColumns.Add("User_EMail")
                    .ExcludeColumns.Add("User_Telefon")
                    .ExcludeColumns.Add("IsClosed")
                    .ExcludeColumns.Add("Date_Create")

                    .SetDataTable(_DataTable, False)
                    .ReturnBindingSource = True
                End With


                SetGridOptions()

                With GridGroupingEx
                    .AppTitle = _App.Version.AppTitle
                    .RegistryName = cRegistryName


                    .ExcludeColumns.Add("ID_MissingSpecies")
                    .ExcludeColumns.Add("Art_Deutsch")
                    .ExcludeColumns.Add("Art_Wissenschaftlich")
                    .ExcludeColumns.Add("Autor")
                    .ExcludeColumns.Add("ID_Kategorie")
                    .ExcludeColumns.Add("ID_Gruppe")
                    .ExcludeColumns.Add("ID_Untergruppe")
                    .ExcludeColumns.Add("ID_Art")
                    .ExcludeColumns.Add("Editor_Bemerkung")
                    .ExcludeColumns.Add("User_EMail")
                    .ExcludeColumns.Add("User_Telefon")
                    .ExcludeColumns.Add("IsClosed")
                    .ExcludeColumns.Add("Date_Create")

                    .ColumnCaptions_Set("User_Name", "Melder")


                    ' The matching EndUpdate and Refresh are in the outer Finally, so they run
                    ' whether loading succeeds or fails.
                    .BeginUpdate()

                    SimpleFilterBar.FilterText = _filterText

                    .SetDataSource(SimpleFilterBar.BindingSource, True, True)

                End With

                SimpleFilterBar.SetFocusToFilterText()
            Catch ex As Exception
                ' Any failure is rethrown to the caller with a German message, and the original
                ' exception is kept as the inner exception.
                Throw New Exception("Die unbearbeiteten Artmeldungen konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
            End Try
        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
        End Try

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closing through the footer's cancel button still reports DialogResult.OK.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub EditSelectedItem()
        ' Nothing happens unless exactly one record is selected, so an empty selection is ignored.
        If Not GridGroupingEx.Table.SelectedRecords.Count = 1 Then Exit Sub

        ' An edit form that is still open is reused. Because _Form is WithEvents, assigning a new
        ' instance connects its CloseForm handlers.
        If _Form Is Nothing Then _Form = New frmEditReferenzMissingSpecies

        With _Form
            .Application = _App
            .ReferenzEditor = _RefEditor
            ' The edit form gets the grid record itself, not a copy of its values.
            .DataRecordMissingSpecies = GridGroupingEx.Table.SelectedRecords(0).Record
            .Show(Me)
        End With

    End Sub
    Private Sub GridGroupingEx_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub


#Region "Properties"

    Private Sub cmdDoWork_Click(sender As Object, e As EventArgs) Handles cmdDoWork.Click
        EditSelectedItem()
    End Sub
    <Browsable(False)>
    Public Property Application As clsApplication
        Set(value As clsApplication)
            ' A Nothing value is ignored and the previous application and button image are kept.
            If value Is Nothing Then Exit Property
            _App = value
            cmdDoWork.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.add_16x16x32)

        End Set
        Get
            Return _App
        End Get
    End Property


    <Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Set(value As clsReferenzEditor)
            _RefEditor = value
        End Set
        Get
            Return _RefEditor
        End Get
    End Property


#End Region

    Private Sub TableModel_QueryColWidth(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Select Case e.Index
            Case 1
                ' Column index 1 gets 40 percent of the width minus 10 and every other index gets
                ' 30 percent. For example, a client width of 510 gives 200 pixels for index 1 and
                ' 150 for the rest.
                e.Size = CInt((GridGroupingEx.ClientSize.Width - 10) * 0.4)
                e.Handled = True
            Case Else
                e.Size = CInt((GridGroupingEx.ClientSize.Width - 10) * 0.3)
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Releases the data table and any edit form that is still open when the dialog closes.
    ''' </summary>
    Private Sub frmReferenzMissingSpecies_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        _DataTable?.Dispose()
        _DataTable = Nothing

        _Form?.Dispose()
        _Form = Nothing
    End Sub

    Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        With GridGroupingEx
            .BeginUpdate()
            ' Runs whenever the filter bar creates a new binding source, so the grid always shows
            ' the filtered view.
            .SetDataSource(BindingSource, False, True)
            .EndUpdate(True)
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' After the edit form reports OK, the form is closed and its reference is dropped, and the
    ''' list is reloaded to show the change.
    ''' </summary>
    Private Sub _Form_RefreshData() Handles _Form.CloseForm_OK
        _Form?.Close()
        _Form = Nothing
        RefreshData()
    End Sub
    ''' <summary>
    ''' Cancel closes and disposes the edit form without reloading, because nothing was saved.
    ''' </summary>
    Private Sub _Form_CloseForm_Cancel() Handles _Form.CloseForm_Cancel
        _Form?.Close()
        _Form?.Dispose()
        _Form = Nothing
    End Sub

    Private Sub frmReferenzMissingSpecies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Puts focus in the filter box once the dialog is visible, so the user can type a filter
        ' straight away.
        SimpleFilterBar.SetFocusToFilterText()
    End Sub

End Class
End Namespace
