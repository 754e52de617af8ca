' Shows a species' regional occurrence data (Landkreise or Naturräume of one Bundesland) in a grid
' and lets the user edit it, publish it, discard it, view or export the map, and see its log. The
' host sets Application and ReferenzEditor, which together run InitControl. It also sets ArtNode,
' ID_Bundesland and ID_ImageType, then calls RefreshData to load the grid. Each editing path
' (buttons, context menu, double-click) runs permission checks against ReferenzEditor before
' touching data, then reloads through RefreshData. Commit and cancel collect the unsynchronised
' record IDs for the current species, Bundesland and image type and hand them to the editor in
' batches, while log data and button-state changes reach the host through the ShowLogs and
' RefreshButtons events.
Imports System.Collections.Generic
Imports NORNERIO.MultiBaseCS.BaseClasses.modEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Drawing

Public Class ctlReferenzEditArtSteckbriefVorkommenskarte
#Region " Windows-Formularausschnitte "

    ''' <summary>
    ''' Registry key shared by the grid's stored layout (set in RefreshData) and the remembered
    ''' export path in cmdSaveImage_Click.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtSteckbriefVorkommenskarte"
    ''' <summary>
    ''' Menu command IDs; ContextMenu_Init uses their string form as the item names, and
    ''' _ContextMenu_List_Opening uses the same strings to look the items up again, so the two must
    ''' stay in step.
    ''' </summary>
    Private Const cCMenu_EditData As Integer = 1001
    Private Const cCMenu_RemoveData As Integer = 1002
    Private Const cCMenu_Basis_Referenz As Integer = 2000

    ''' <summary>
    ''' Declared WithEvents so that _ContextMenu_List_Opening can handle its Opening event;
    ''' ContextMenu_Init attaches it to the grid.
    ''' </summary>
    Private WithEvents _ContextMenu_List As System.Windows.Forms.ContextMenuStrip = New ContextMenuStrip()
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing

#End Region

#Region " Properties "
    <System.ComponentModel.Browsable(False)>
    Public Property ID_ImageType As clsEnums.eReferenzArtImageType = clsEnums.eReferenzArtImageType.Landkreise
    <System.ComponentModel.Browsable(False)>
    Public Property ID_Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Bayern
    <System.ComponentModel.Browsable(False)>
    Public Property ArtNode() As clsArtNodeData
        Get
            Return _ArtNode
        End Get
        Set(ByVal value As clsArtNodeData)
            _ArtNode = value
        End Set
    End Property
    Private _App As clsApplication
    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property
    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
            InitControl()
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Can run more than once, once per property assignment after both are set. This is harmless
    ''' because ContextMenu_Init clears the menu items before adding them again.
    ''' </summary>
    Public Sub InitControl()
        'If control is still not initilized, exit sub
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub
        cmdAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.add)
        cmdCommit.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.add_List_Commit)
        cmdCancel.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.add_List_Cancel)
        cmdShowImage.Image = _App.NetObjects.RessourcenFiles.GetMimeImage("jpg")
        cmdSaveImage.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.save)
        cmdShowLogs.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Log_List)
        cmdRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.RemoveListItem)
        ContextMenu_Init()
    End Sub

    ''' <summary>
    ''' Builds the two-item grid context menu. Both items route to Menu_Clicked, and each item's
    ''' numeric ID is what Menu_Clicked later matches against the cCMenu constants.
    ''' </summary>
    Private Sub ContextMenu_Init()
        Dim oCtls As New clsControls()
        With _ContextMenu_List                 'Kontextmenü initialisieren
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        oCtls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_EditData.ToString, "Einträge bearbeiten", cCMenu_EditData, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.EditListItem), "Ausgewählte Einträge bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        oCtls.AddToolStripMenuItem(_ContextMenu_List, cCMenu_RemoveData.ToString, "Einträge entfernen", cCMenu_RemoveData, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.RemoveListItem), "Ausgewählte Einträge entfernen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        GridGroupingEx.ContextMenuStrip = _ContextMenu_List

    End Sub

    ''' <summary>
    ''' Reads _App.Optionen and _App.System, so Application must be set before RefreshData calls it.
    ''' The grid is kept read-only, and all edits go through EditSelectedItems and
    ''' RemoveSelectedItems instead.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = False
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .TableOptions.AllowSortColumns = False
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With
    End Sub

    Public Function RefreshData() As Boolean
        Try
            'Entscheidende Funktion, sie lädt die Daten und generiert das Grid
            If ReferenzEditor Is Nothing Then Return False

            'Grid-Eigenschaften setzen
            SetGridOptions()
            With GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .BeginUpdate()
                ' Binds the first table returned for the current Bundesland and image type. The ID
                ' and sync columns stay in the data, because selection handling and the red
                ' colouring in QueryCellStyleInfo read them even after they are hidden below.
                .SetDataSource(ReferenzEditor.Arten_GetRegionData(ID_Bundesland, ID_ImageType, False).Tables(0), False, True)

                .TableDescriptor.VisibleColumns.Remove("ID_Mapping")
                .TableDescriptor.VisibleColumns.Remove("ID_ArtenRegion")
                .TableDescriptor.VisibleColumns.Remove("Flag_Sync")

                .TableDescriptor.Columns("ArtenRegion").HeaderText = "Region"
                .TableDescriptor.Columns("Bezeichnung").HeaderText = "Vorkommen"
            End With


            Select Case ID_ImageType
                Case clsEnums.eReferenzArtImageType.Landkreise
                    Header.Text = "Landkreise"
                Case clsEnums.eReferenzArtImageType.Naturraeume
                    Header.Text = "Naturräume"
            End Select

            ' Re-evaluates button permissions after each reload, because ArtNode or ID_Bundesland
            ' may have changed since the last load.
            RefreshButtonsIntern()


            Return True
        Catch ex As Exception
            Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Throw New Exception("Die Artenvorkommen konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            Cursor = Cursors.Default
            Me.UseWaitCursor = False
            ' Raised on success and on failure alike, so the host can always re-sync its own
            ' controls.
            RaiseEvent RefreshButtons()
        End Try
    End Function

    Private Sub RefreshButtonsIntern()
        'Vorkommensdaten werden mit ArtenRegion verknüpft und nicht an Art_ID (unproblematischer gegen Duplikate). Damit hängt ein Eintrag in der ArtenRegion Tabelle
        'sowohl an einem Bundesland als auch an einer Art (Allerdings bezogen auf den Nutzer). 
        'Dafür gibt es eine Funktion in RefEditor: Arten_CanEditBundesland
        Dim bCanEdit As Boolean = True
        If ArtNode Is Nothing Then bCanEdit = False
        If bCanEdit Then If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaUngueltig Then bCanEdit = False
        ' The checks are chained through bCanEdit, so that ArtNode is never dereferenced when it
        ' is Nothing and the editor checks only run after the cheaper ones pass.
        If bCanEdit Then bCanEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        If bCanEdit Then bCanEdit = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)

        'nur wenn eine Art und ein Bundesland angegeben sind, Buttons aktivieren
        If bCanEdit Then
            Me.cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Me.cmdCancel.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Me.cmdCommit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Me.cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Me.cmdSaveImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Me.cmdShowImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
            Me.cmdShowLogs.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[True]
        Else
            Me.cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
            Me.cmdCancel.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
            Me.cmdCommit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
            Me.cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
            Me.cmdSaveImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
            Me.cmdShowImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
            Me.cmdShowLogs.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        End If

    End Sub

#Region " Kontextmenü "
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        'Aufgerufen falls auf ein Menü-Element geklickt wurde
        'Aufruf: Contextmenü, Soll-Aktion

        'Zugriff auf das Objekt, das das Event ausgelöst hat
        '   sender
        'Zugriff auf die Eigenschaften des Contextmenüs
        '   e.ClickedItem

        Dim iMenuItem As Object = Nothing

        ' An empty sTag means the call came from a menu click, so the command ID comes from the
        ' clicked item's Tag; otherwise the caller supplies it as text. A non-numeric ID in either
        ' case ends the call.
        If sTag.Trim() = "" Then
            Dim item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If item IsNot Nothing Then
                iMenuItem = item.Tag
            End If
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(iMenuItem) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            iMenuItem = sTag
        End If
        ' Lets pending UI messages, such as closing the context menu, be processed before the
        ' possibly long edit or delete work starts.
        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(iMenuItem)
            Case cCMenu_EditData
                EditSelectedItems()

            Case cCMenu_RemoveData
                RemoveSelectedItems()

        End Select

    End Sub

#End Region
    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        'Einträge (ArtenRegion), die nicht Synchronisiert wurden, werden rot dargestellt
        Dim oColor As Color = e.Style.TextColor
        Dim sFormat As String = e.Style.Format
        Dim oRecord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        If e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell And e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Then Exit Sub
        oRecord = e.TableCellIdentity.DisplayElement.ParentRecord
        If oRecord Is Nothing Then Exit Sub


        ' The inner NZ turns a null ID_Mapping into 0, and a null Flag_Sync counts as unsynced.
        ' Rows whose ID_Mapping is null or 0 therefore keep their normal colour, while a row with
        ' ID_Mapping 12 and Flag_Sync 0 turns red.
        If NZ(NZ(oRecord("ID_Mapping"), 0), "") <> 0 And Not CBool(NZ(oRecord("Flag_Sync"), 0)) Then
            oColor = Color.Red
        End If
        e.Style.TextColor = oColor
        e.Style.WrapText = False
        e.Style.Format = sFormat
        ' Marks the event handled after setting the colour, turning off wrap and keeping the
        ' original format.
        e.Handled = True
    End Sub

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'QueryColWidth als Event einhängen, damit die Spaltenbreiten automatisch angepasst werden (siehe auch TableModel_QueryColWidth)
        AddHandler GridGroupingEx.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

    End Sub

    ''' <summary>
    ''' Recomputed from the current client width, so the columns follow the grid as it resizes. For
    ''' example, a width of 800 gives 200 for index 1 and 600 for index 2.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Select Case e.Index
            Case 1 'Bezeichnung Region
                e.Size = GridGroupingEx.ClientSize.Width * 0.25
                e.Handled = True
            Case 2 'Bezeichnung Vorkommen_Lokalisation
                e.Size = GridGroupingEx.ClientSize.Width * 0.75
                e.Handled = True
            Case Else 'ID usw.
                ' Any other column index gets a width of zero, so it takes up no space even if it
                ' is still in the table.
                e.Size = 0
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Used by the Add button, the context menu and double-click alike, and it requires at least
    ''' one selected row. The user picks one region type, and that same type is written to every
    ''' selected row.
    ''' </summary>
    Private Sub EditSelectedItems()
        'Add- oder Edit-Funktion für den oder die ausgewählten Einträge
        If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub
        If ArtNode Is Nothing Then Exit Sub
        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaUngueltig Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
        If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Exit Sub

        Dim frmList As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(frmList, _App)
        With frmList
            ' Region types are limited to the current Bundesland and image type; the chosen row's
            ' ID_ArtenRegionTyp becomes SelectedValue.
            .Datatable = ReferenzEditor.Arten_GetRegionTypenDataTable(ID_Bundesland, ID_ImageType)
            .HeaderTitle = "Wert hinzufügen"
            .Text = _App.Version.AppTitle
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Bezeichnung")
            .IndexColumn = "ID_ArtenRegionTyp"
            .ShowIndexColumn = False
            .MultiSelect = False
        End With
        Dim iRegionTyp As Integer
        If frmList.ShowDialog() = DialogResult.OK Then
            iRegionTyp = CInt(frmList.SelectedValue)
        Else
            ' Closing the picker without OK leaves all rows unchanged.
            Exit Sub
        End If

        For Each Item As Syncfusion.Grouping.SelectedRecord In GridGroupingEx.Table.SelectedRecords
            ' A row without a mapping passes 0 as its mapping ID together with its ID_ArtenRegion,
            ' so rows with and without an existing entry both go through Arten_Region_Store.
            ReferenzEditor.Arten_Region_Store(CInt(NZ(Item.Record.GetData().Item("ID_Mapping"), 0)), CInt(Item.Record.GetData().Item("ID_ArtenRegion")), iRegionTyp)
        Next

        RefreshData()
    End Sub

    Private Sub RemoveSelectedItems()
        'Löschfunktion für mono- und multi-selektierte Einträge
        If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaUngueltig Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
        If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Exit Sub

        ' The only difference between the singular and plural cases is the confirmation text; with
        ' no selection nothing happens.
        Select Case GridGroupingEx.Table.SelectedRecords.Count
            Case 0
                Exit Sub

            Case 1
                If MessageBox.Show("Möchten Sie den ausgewählten Eintrag wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Case Else
                If MessageBox.Show("Möchten Sie die ausgewählten Einträge wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End Select

        ' Deletes by mapping ID. Selected rows whose ID_Mapping is not numeric, such as empty
        ' values, are skipped rather than failing the loop.
        Dim values As List(Of String) = GridGroupingEx.SelectedValuesList("ID_Mapping")
        For Each value As String In values
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) Then
                Continue For
            Else
                ReferenzEditor.Arten_Region_Delete(CInt(value))
            End If
        Next
        RefreshData()
    End Sub

    ''' <summary>
    ''' Applies the same permission chain as RefreshButtonsIntern each time the menu opens, and
    ''' additionally requires at least one selected row, so the item states always match the current
    ''' selection.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_List.Opening
        'bearbeiten, löschen
        Dim bCanEdit As Boolean = True

        If ArtNode Is Nothing Then bCanEdit = False
        If bCanEdit Then If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaUngueltig Then bCanEdit = False
        If bCanEdit Then bCanEdit = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        If bCanEdit Then bCanEdit = ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland)

        _ContextMenu_List.Items(cCMenu_EditData.ToString).Enabled = GridGroupingEx.Table.SelectedRecords.Count > 0 And bCanEdit
        _ContextMenu_List.Items(cCMenu_RemoveData.ToString).Enabled = GridGroupingEx.Table.SelectedRecords.Count > 0 And bCanEdit
    End Sub

    Private Sub GridGroupingEx_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItems()
    End Sub

    ''' <summary>
    ''' Publishes pending changes for the current species, Bundesland and image type. When none are
    ''' pending, it offers to republish the map instead.
    ''' </summary>
    Private Sub CommitData()
        'Speichert die Grid-Daten auf dem Server

        Dim iNotSynedRecords As List(Of Integer)
        Dim iSelectedRecords As List(Of Integer) = New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaUngueltig Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
            If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Exit Sub

            ' A negative ID_Art blocks publishing, and the user is told the species itself has to
            ' be published first.
            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'nicht-veröffentlichte (Flag_Sync=0) Records
            ReferenzEditor.Do_SetList(clsTables.eTables.tblArtenRegion, 0, 0)
            ' The filter limits the search to this species' rows whose ArtenRegion belongs to the
            ' current Bundesland and image type; the enum values are concatenated into the
            ' condition text.
            iNotSynedRecords = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ArtenRegion IN (SELECT ID_ArtenRegion FROM tblArtenRegion WHERE Bundesland=" & ID_Bundesland & " AND ID_ImageType=" & ID_ImageType & ")")


            If iNotSynedRecords.Count > 0 Then
                ' Only an explicit Yes continues; any other dialog result ends the call with
                ' nothing published.
                Select Case NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogMainIcon.NONE, "Möchten Sie Ihre Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No, "", 150, "", Microsoft.Samples.TaskDialogIcon.Information)
                    Case NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes

                    Case Else
                        Exit Sub
                End Select

                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")

                For iItem As Integer = 0 To iNotSynedRecords.Count - 1
                    iSelectedRecords.Add(iNotSynedRecords.Item(iItem))
                    ' Sends a batch once it holds 51 IDs, or at the last ID. For example, 120
                    ' pending IDs are sent as batches of 51, 51 and 18, and each batch is cleared
                    ' after sending.
                    If iSelectedRecords.Count > 50 Or iItem = iNotSynedRecords.Count - 1 Then
                        ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, iSelectedRecords, False)
                        iSelectedRecords.Clear()
                    End If

                Next

                RefreshData()

            Else
                'Bildgenerierung wenn kein Eintrag geändert wurde
                If MessageBox.Show("Möchten Sie diese Karte jetzt neu veröffentlichen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")
                ' This branch runs only when there are no unsynchronised rows, and it regenerates
                ' and sends the map image for the current Bundesland and image type.
                ReferenzEditor.Arten_SendRegionMap(ID_Bundesland, ID_ImageType)
            End If

        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            ' The German message wraps the original exception, and the Finally block still resets
            ' the cursor and ends the busy state.
            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCommitData")
        End Try

    End Sub
    ''' <summary>
    ''' Reverts pending changes. It uses the same checks, species-ID requirement, record selection
    ''' and batch size of 51 as CommitData, but passes each batch to Do_UpdateData.
    ''' </summary>
    Private Sub CancelData()
        'Lädt die Datensätze, die noch nicht mit dem Server synchronisiert sind.

        Dim iNotSynedRecords As List(Of Integer)
        Dim iSelectedRecords As List(Of Integer) = New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaUngueltig Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
            If Not ReferenzEditor.Arten_CanEditBundesland(ID_Bundesland) Then Exit Sub

            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If MessageBox.Show("Möchten Sie Ihre Änderungen wirklich zurücksetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCancelData")

            ReferenzEditor.Do_SetList(clsTables.eTables.tblArtenRegion, 0, 0)
            iNotSynedRecords = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art & " AND ID_ArtenRegion IN (SELECT ID_ArtenRegion FROM tblArtenRegion WHERE Bundesland=" & ID_Bundesland & " AND ID_ImageType=" & ID_ImageType & ")")
            For iItem As Integer = 0 To iNotSynedRecords.Count - 1
                iSelectedRecords.Add(iNotSynedRecords.Item(iItem))
                If iSelectedRecords.Count > 50 Or iItem = iNotSynedRecords.Count - 1 Then
                    ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, iSelectedRecords, False)
                    iSelectedRecords.Clear()
                End If

            Next
            ' Reloads the grid so the reverted values and sync colouring are shown.
            RefreshData()

        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        CancelData()
    End Sub

    Private Sub cmdCommit_Click(sender As Object, e As EventArgs) Handles cmdCommit.Click
        CommitData()
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        EditSelectedItems()
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        RemoveSelectedItems()
    End Sub

    Private Sub cmdShowImage_Click(sender As Object, e As EventArgs) Handles cmdShowImage.Click
        Dim oImage As Image
        Dim oSize As Size
        Dim frmImage As NORNERIO.Standard.Components.Forms.frmEditImageItemsPosition

        ' The map is generated on demand from the current Bundesland and image type. A Nothing
        ' result counts as a failed generation, and the user gets a warning.
        oImage = ReferenzEditor.Arten_GetRegionMap(ID_Bundesland, ID_ImageType)
        If oImage Is Nothing Then
            MessageBox.Show("Es konnte keine gültige Grafik erzeugt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The window size follows the image size; for example, a 400 × 300 map gives a 408 × 369
        ' window.
        oSize = New Size(oImage.Width + 8, oImage.Height + 69)

        frmImage = New NORNERIO.Standard.Components.Forms.frmEditImageItemsPosition
        With frmImage
            .Text = _App.Version.AppTitle
            .DisableFunctions = True
            .Image = oImage
            .Size = oSize
            .ShowDialog()
            ' The dialog and the image are both disposed after the modal window closes.
            .Dispose()
        End With
        oImage.Dispose()
    End Sub

    Private Sub cmdSaveImage_Click(sender As Object, e As EventArgs) Handles cmdSaveImage.Click
        Dim oImage As Image
        Dim oSFD As SaveFileDialog = New SaveFileDialog()
        Dim bAddeExt As Boolean = False
        Dim sPath As String = ""
        ' The suggested file name is built from the scientific name with its spaces removed, so
        ' "Parus major" becomes "Verbreitungskarte_Parusmajor.png". It needs ArtNode to be set.
        Dim sLastFile As String = "Verbreitungskarte_" & ArtNode.Art_Wissenschaftlich.Replace(" ", "") & ".png"

        With oSFD
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png"
            .FilterIndex = 1
            sPath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", "")

            ' Only the directory of the last saved file is reused as the starting folder; the file
            ' name always comes from the current species.
            If sPath <> "" Then
                Dim fiLastFile As New IO.FileInfo(sPath)
                sPath = fiLastFile.DirectoryName
            End If

            .InitialDirectory = sPath
            .FileName = sLastFile
            .Title = "Verbreitungskarte speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"

            Dim eResult As DialogResult = .ShowDialog()
            sPath = .FileName
            .Dispose()
            If eResult <> DialogResult.OK Then Exit Sub

            If sPath = "" Then Exit Sub
        End With

        ' The path is remembered as soon as the user confirms it, even if generating or writing
        ' the image fails afterwards.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", sPath)
        oImage = ReferenzEditor.Arten_GetRegionMap(ID_Bundesland, ID_ImageType)
        If oImage Is Nothing Then
            MessageBox.Show("Es konnte keine gültige Grafik erzeugt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Deletes any existing file first, so that the check that follows can tell whether the old
        ' file is still there.
        If System.IO.File.Exists(sPath) Then System.IO.File.Delete(sPath)

        If System.IO.File.Exists(sPath) Then
            MessageBox.Show("Die Verbreitungskarte konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            oImage.Save(sPath)
            ' A file missing after saving is reported as a failed export.
            If Not System.IO.File.Exists(sPath) Then
                MessageBox.Show("Die Verbreitungskarte konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
        oImage.Dispose()
    End Sub

    Private Sub cmdShowLogs_Click(sender As Object, e As EventArgs) Handles cmdShowLogs.Click
        If _ArtNode Is Nothing Then Exit Sub
        ' Reads the change log for the species, Bundesland and image type; the host shows it
        ' through the ShowLogs event, using the given heading and empty-data text.
        Dim dtLogs As DataTable = ReferenzEditor.Server_GetLogDataArtenRegionen(_ArtNode.ID_Art, ID_Bundesland, ID_ImageType)
        RaiseEvent ShowLogs(dtLogs, "Änderungsprotokoll: Vorkommenskarte", "Für diese Art sind noch keine Änderungen von Vorkommensdaten vorhanden.")
    End Sub

    ''' <summary>
    ''' Raised by cmdShowLogs_Click so that the host decides how to display the log table.
    ''' </summary>
    Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
    ''' <summary>
    ''' Raised at the end of every RefreshData so the host can update controls that depend on this
    ''' one.
    ''' </summary>
    Public Event RefreshButtons()
End Class
