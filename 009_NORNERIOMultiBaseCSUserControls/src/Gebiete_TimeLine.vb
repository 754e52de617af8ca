' A Windows Forms user control that shows the time-line documentation entries of one clsOrt in a
' read-only grouping grid and lets the user add, edit, delete and export them. Setting Application
' configures the grid, builds the context menu, loads the toolbar icons and clears Ort. The grid
' is filled only by RefreshGrid, and the toolbar state is set only by RefreshButtons; assigning
' Ort calls neither, so the host must call both. Toolbar buttons, the context menu and
' double-click all lead to AddNewItem, EditData or DeleteData, which open frmEditTimeLineItem or
' delete through clsOrtTimeLineData and then reload the grid from Ort.TimeLine. Edit rights are
' rechecked through CanEdit on each action, and ItemAdded and ItemDeleted notify the host after
' changes.
Imports NORNERIO.MultiBaseCS.BaseClasses, NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Windows.Forms

Public Class Gebiete_TimeLine

#Region "Members"
    ''' <summary>
    ''' Serves as the grid's RegistryName and is also passed to the save dialog in ExportToXLS.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_TimeLine"
    ''' <summary>
    ''' Declared WithEvents so _ContextMenu_Opening stays attached even though ContextMenu_Init
    ''' replaces the instance each time it runs.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip
    Private _App As clsApplication = Nothing
    Public Event ItemAdded()
    Public Event ItemDeleted()

    ''' <summary>
    ''' Each id is used twice: its ToString is the menu item's name, which the Opening handler looks
    ''' items up by, and the number is the item's Tag, which Menu_Clicked dispatches on.
    ''' </summary>
    Private Const cCMenu_AddNew As Integer = 200001
    Private Const cCMenu_Edit As Integer = 200002
    Private Const cCMenu_Delete As Integer = 200003
#End Region

#Region "Properties"
    Public Property IsToolbarVisible() As Boolean
        Get
            Return HeaderMain.Visible
        End Get
        Set(ByVal value As Boolean)
            HeaderMain.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' False when there is no Ort or when the Ort has an empty GUID, so every edit action is
    ''' blocked until the Ort has been saved; otherwise the decision is left to Ort.CanEdit.
    ''' </summary>
    Private ReadOnly Property CanEdit() As Boolean
        Get
            If Me.Ort Is Nothing Then Return False
            If GUID_Empty(Me.Ort.GUID_Ort) Then Return False
            Return Me.Ort.CanEdit("")
        End Get
    End Property

    ''' <summary>
    ''' The getter reads the first selected record and returns "" when nothing is selected.
    ''' </summary>
    Public Property Selected_GUID() As String
        Get
            If Me.GridGroupingEx.Table.SelectedRecords.Count() = 0 Then Return ""
            Return NZ(Me.GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("GUID_GeometrieTimeLine"), "").ToString()
        End Get
        Set(ByVal value As String)
            Try
                ' A blank value leaves the current selection untouched, and any exception in the
                ' search is swallowed.
                If value.Trim() = "" Then Return
                For i As Integer = 0 To Me.GridGroupingEx.Table.Records.Count() - 1
                    ' The comparison is trimmed and case-insensitive, so a value of "ABC " selects
                    ' the record whose GUID is "abc".
                    If NZ(Me.GridGroupingEx.Table.Records(i).Item("GUID_GeometrieTimeLine"), "").ToString().Trim().ToLower() = value.Trim().ToLower Then
                        Me.GridGroupingEx.Table.SelectedRecords.Clear()
                        Me.GridGroupingEx.Table.SelectedRecords.Add(Me.GridGroupingEx.Table.Records(i))
                        Return
                    End If
                Next
                ' When no record matches, the first row is selected instead, so after a refresh
                ' the grid still has a selection as long as it is not empty.
                If Me.GridGroupingEx.Table.Records.Count() > 0 Then
                    Me.GridGroupingEx.Table.SelectedRecords.Clear()
                    Me.GridGroupingEx.Table.SelectedRecords.Add(Me.GridGroupingEx.Table.Records(0))
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As clsApplication)
            Me._App = value
            ' Clearing Ort here means CanEdit reports False until the host assigns a new Ort.
            Me.Ort = Nothing
            InitForm()
        End Set
    End Property

    Private _Ort As clsOrt
    Public Property Ort() As clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As clsOrt)
            _Ort = value
        End Set
    End Property
#End Region

#Region "Private Functions"

    Private Sub InitForm()
        ' With no application, the control is left unconfigured, because every setting below reads
        ' from _App.
        If Me._App Is Nothing Then Return

        With Me.GridGroupingEx
            .AppTitle = Me._App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .SelectionBackColor = Me._App.System.SelectionColor
            .ListItemSize = Me._App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Me._App.Optionen.ViewSettings.ListItemFont
            .AlternatingRowColor = Me._App.System.AlternatingRowColor

            ' These key columns stay in the data source for lookups but are hidden from the user.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("ID_TimeLineTyp")

            ' Removing the key first lets InitForm run again, on a later Application assignment,
            ' without adding the caption key twice.
            If .ColumnCaptions.ContainsKey("TimeLineTyp") Then .ColumnCaptions.Remove("TimeLineTyp")
            .ColumnCaptions.Add("TimeLineTyp", "Art der Dokumentation")

            .IsUseInternColumnSelection = True
            .IsUseInternColumnRemove = True
        End With

        ContextMenu_Init()

        Me.cmdTimeLine_Add.Image = Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.symbol_add)
        Me.cmdTimeLine_Delete.Image = Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.trash)
        Me.cmdTimeLine_Edit.Image = Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.pencil)
        Me.cmdTimeLine_ExportXLS.Image = Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.table_XLS)

    End Sub


    Private Sub ContextMenu_Init()

        Dim Functions As New clsControls

        ' A fresh strip is built on each init; all three items route their clicks to Menu_Clicked.
        Me._ContextMenu = New ContextMenuStrip
        With Me._ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With Functions
            Call .AddToolStripMenuItem(Me._ContextMenu, cCMenu_AddNew.ToString, "Dokumentationseintrag hinzufügen", cCMenu_AddNew, Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.note_add), "Dokumentationseintrag hinzufügen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            Call .AddToolStripMenuItem(Me._ContextMenu, cCMenu_Edit.ToString, "Dokumentationseintrag bearbeiten", cCMenu_Edit, Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.note_edit), "Dokumentationseintrag bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            Call .AddToolStripMenuItem(Me._ContextMenu, cCMenu_Delete.ToString, "Dokumentationseintrag löschen", cCMenu_Delete, Me._App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.trash), "Dokumentationseintrag löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With

        Me.GridGroupingEx.ContextMenuStrip = Me._ContextMenu
    End Sub


    ''' <summary>
    ''' Re-reads the user's display options on every RefreshGrid, so changed settings take effect at
    ''' the next reload.
    ''' </summary>
    Private Sub SetGridOptions()
        With Me.GridGroupingEx
            .IsUseAlternatingRowColor = Me._App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Me._App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Me._App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Me._App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Only Add, Delete and Edit depend on rights; the export button is never disabled here.
    ''' </summary>
    Public Sub RefreshButtons()
        Dim tcanEdit As Boolean
        tcanEdit = Me.CanEdit

        If tcanEdit Then
            Me.cmdTimeLine_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdTimeLine_Delete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdTimeLine_Edit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            Me.cmdTimeLine_Add.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdTimeLine_Delete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdTimeLine_Edit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

    End Sub

    Public Sub RefreshGrid()
        ' Without an Ort the grid keeps whatever it showed before.
        If Me.Ort Is Nothing Then Return
        Call SetGridOptions()
        With Me.GridGroupingEx
            .IsReadOnly = True
            .BeginUpdate()
            ' Rebinds the grid to the first table of the Ort's time-line data, wrapped in
            ' BeginUpdate/EndUpdate so it is redrawn only once.
            .SetDataSource(Me.Ort.TimeLine.Tables(0), False, True)
        End With

        Me.GridGroupingEx.EndUpdate(True)
        Me.GridGroupingEx.Refresh()
    End Sub


    Public Sub AddNewItem()
        If Not Me.CanEdit() Then Return

        If GUID_Empty(Me.Ort.GUID_Ort) Then
            MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine &
                            "Sie müssen den Ort zunächst speichern, bevor Sie " &
                            "Änderungen an den Ortstypen vornehmen können.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If

        ' An empty GUID tells the form to create a new entry, which Init_GUID_Ort links to the
        ' current Ort.
        Dim tmpForm As New frmEditTimeLineItem(Me._App, "")
        With tmpForm
            .Application = Me._App
            .Init_GUID_Ort = Me.Ort.GUID_Ort
            .IsReadOnly = Not Me.CanEdit
        End With

        ' On cancel, the grid is not reloaded and no event is raised.
        If tmpForm.ShowDialog(Me) <> DialogResult.OK Then Return

        Me.RefreshGrid()
        ' Selects the new entry after the reload; if its GUID is not found, the setter selects the
        ' first row instead.
        Me.Selected_GUID = tmpForm.GUID_GeometrieTimeLine
        tmpForm.Dispose()
        RaiseEvent ItemAdded()
    End Sub

    ''' <summary>
    ''' Uses the same form as AddNewItem, but with an existing GUID; without rights it opens
    ''' read-only, so double-click and the context menu act as a viewer. The grid reloads only when
    ''' the form returns OK.
    ''' </summary>
    Private Sub EditData(ByVal GUID_GeometrieTimeLine As String)
        Dim tmpForm As New frmEditTimeLineItem(Me._App, GUID_GeometrieTimeLine)

        With tmpForm
            .Application = Me._App
            .IsReadOnly = Not Me.CanEdit
        End With

        If tmpForm.ShowDialog(Me) = DialogResult.OK Then Me.RefreshGrid()
    End Sub

    Private Sub DeleteData(ByVal sGUID As String)
        ' Deletes nothing when the Ort is unsaved; callers reload the grid themselves after their
        ' loop.
        If GUID_Empty(Me.Ort.GUID_Ort) Then Return

        Dim tmp As New clsOrtTimeLineData(Me._App, sGUID)
        tmp.Delete()
    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tmp As ToolStripMenuItem
        Dim MenuTag As Object = Nothing
        Dim sGUID As String

        tmp = TryCast(sender, ToolStripMenuItem)
        If Not tmp Is Nothing Then MenuTag = tmp.Tag

        ' Only items whose Tag is numeric are handled, so any other sender is ignored.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuTag) Then Return

        Select Case CType(MenuTag, Integer)
            Case cCMenu_AddNew
                Me.AddNewItem()

            Case cCMenu_Delete
                If Not Me.CanEdit Then Return
                If Me.GridGroupingEx.Table().SelectedRecords.Count = 0 Then Return

                ' Only the wording of the confirmation differs between one and several selected
                ' entries.
                Select Case Me.GridGroupingEx.Table().SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie wirklich den markierten Dokumentationseintrag löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

                    Case Else
                        If MessageBox.Show("Möchten Sie wirklich alle markierten Dokumentationseinträge löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
                End Select

                ' Every selected entry with a non-blank GUID is deleted before the grid is
                ' reloaded and ItemDeleted is raised, once each for the whole batch.
                For i As Integer = 0 To Me.GridGroupingEx.Table().SelectedRecords.Count - 1
                    sGUID = NZ(Me.GridGroupingEx.Table().SelectedRecords(i).Record.GetData.Item("GUID_GeometrieTimeLine"), "").ToString()
                    If sGUID.Trim() <> "" Then Me.DeleteData(sGUID)
                Next

                Me.RefreshGrid()
                RaiseEvent ItemDeleted()

            Case cCMenu_Edit
                ' Index 0 is safe here only because the Opening handler enables this item solely
                ' when exactly one record is selected.
                sGUID = NZ(Me.GridGroupingEx.Table().SelectedRecords(0).Record.GetData.Item("GUID_GeometrieTimeLine"), "").ToString()
                If sGUID.Trim() = "" Then Return

                Me.EditData(sGUID)
        End Select


    End Sub

    Public Sub EditSelectedItem()
        ' With several rows selected, only the first is opened.
        If Me.GridGroupingEx.Table().SelectedRecords.Count = 0 Then Return

        Dim sGUID As String
        sGUID = NZ(Me.GridGroupingEx.Table().SelectedRecords(0).Record.GetData.Item("GUID_GeometrieTimeLine"), "").ToString()
        If sGUID.Trim() = "" Then Return

        Me.EditData(sGUID)
    End Sub

    Public Sub DeleteSelectedItems()
        If CanEdit = False Then Return
        If Me.GridGroupingEx.Table().SelectedRecords.Count = 0 Then Return

        ' Always uses the plural question, even for a single selected row.
        If MessageBox.Show("Möchten Sie wirklich alle markierten Dokumentationseinträge löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        Dim sGUID As String
        For i As Integer = 0 To Me.GridGroupingEx.Table().SelectedRecords.Count - 1
            sGUID = NZ(Me.GridGroupingEx.Table().SelectedRecords(i).Record.GetData.Item("GUID_GeometrieTimeLine"), "").ToString()
            If sGUID.Trim() <> "" Then Me.DeleteData(sGUID)
        Next

        Me.RefreshGrid()
        RaiseEvent ItemDeleted()
    End Sub

#End Region

#Region "Eventhandler"
    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' Recomputed each time the menu opens, so enabled states follow the current selection and
        ' rights.
        Me._ContextMenu.Items(cCMenu_AddNew.ToString).Enabled = Me.CanEdit
        ' Edit depends only on there being exactly one selection, not on rights; without rights
        ' its caption below switches to "anzeigen", matching the read-only form EditData opens.
        Me._ContextMenu.Items(cCMenu_Edit.ToString).Enabled = Me.GridGroupingEx.Table().SelectedRecords.Count = 1

        If Me.CanEdit = False Then
            Me._ContextMenu.Items(cCMenu_Edit.ToString).Text = "Dokumentationseintrag anzeigen"
        Else
            Me._ContextMenu.Items(cCMenu_Edit.ToString).Text = "Dokumentationseintrag bearbeiten"
        End If


        ' Delete needs both rights and at least one selected row.
        Me._ContextMenu.Items(cCMenu_Delete.ToString).Enabled = Me.CanEdit And Me.GridGroupingEx.Table().SelectedRecords.Count > 0
    End Sub

    Public Sub ExportToXLS()
        Dim Filename As String = ""
        ' An empty grid means nothing is exported and no dialog is shown.
        If Me.GridGroupingEx.Table().Records.Count = 0 Then Return

        ' Offers .xlsx and .ods filters with filter index 1 and "Dokumentation.xlsx" as the
        ' default name; the sheet is written as "Dokumentation".
        Filename = Me._App.ShowSaveFileDialog("Daten speichern", cRegistryName, "LastTimeLineExportXLSFile", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods", 1, ".xlsx", "Dokumentation.xlsx")
        Me.GridGroupingEx.ExportToXLSX(Filename, "Dokumentation")
    End Sub

    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        ' Only column header and group caption cells are handled; each of them is marked handled
        ' whatever its type.
        If e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.ColumnHeaderCell Or
            e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.GroupCaptionCell Then
            If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is System.Type.GetType("System.DateTime") Then
                e.Style.Format = "dd/MM/yyyy"
                e.Handled = True
            ElseIf e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is System.Type.GetType("System.Date") Then
                e.Style.Format = "dd/MM/yyyy"
                e.Handled = True
            ElseIf e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is System.Type.GetType("System.Guid") Then
                ' The .NET "B" format writes a Guid in braces, e.g.
                ' {00000000-0000-0000-0000-000000000000} style.
                e.Style.Format = "B"
                e.Handled = True
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub GridGroupingEx_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        ' Opens the first selected record rather than the clicked cell's row, and works without
        ' edit rights.
        If Me.GridGroupingEx.Table().SelectedRecords.Count = 0 Then Return

        Dim sGUID As String
        sGUID = NZ(Me.GridGroupingEx.Table().SelectedRecords(0).Record.GetData.Item("GUID_GeometrieTimeLine"), "").ToString()
        If sGUID.Trim() = "" Then Return

        Me.EditData(sGUID)
    End Sub
#End Region


    Private Sub cmdTimeLine_Add_Click(sender As Object, e As EventArgs) Handles cmdTimeLine_Add.Click
        ' Rights are checked again because the buttons stay enabled until the host calls
        ' RefreshButtons.
        If Not Me.CanEdit Then Return
        Me.AddNewItem()
    End Sub

    Private Sub cmdTimeLine_Edit_Click(sender As Object, e As EventArgs) Handles cmdTimeLine_Edit.Click
        ' Unlike double-click and the context menu, the toolbar Edit button does nothing without
        ' rights.
        If Not Me.CanEdit Then Return
        Me.EditSelectedItem()
    End Sub

    Private Sub cmdTimeLine_Delete_Click(sender As Object, e As EventArgs) Handles cmdTimeLine_Delete.Click
        If Not Me.CanEdit Then Return
        Me.DeleteSelectedItems()
    End Sub

    Private Sub cmdTimeLine_ExportXLS_Click(sender As Object, e As EventArgs) Handles cmdTimeLine_ExportXLS.Click
        ' Export is available without edit rights.
        Me.ExportToXLS()
    End Sub
End Class
