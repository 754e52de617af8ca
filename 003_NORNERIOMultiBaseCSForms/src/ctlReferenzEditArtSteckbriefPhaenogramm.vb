' Hosts the editing of one species' Phaenogramm entries through a clsReferenzEditor. It loads the
' entries into a read-only grouping grid, then lets the user add an entry of a chosen type, edit
' one selected row, remove selected rows, publish or reset pending changes in batches, view or
' save a generated image, and request a change log from the host via ShowLogs. Application and
' ReferenzEditor must both be set before InitControl wires icons and the row context menu, and
' _App must be set before RefreshData fills the grid. Every editing path repeats the same gate: an
' ArtNode that is not a synonym and that Arten_CanEdit accepts.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms.Referenz
Imports System.ComponentModel


Public Class ctlReferenzEditArtSteckbriefPhaenogramm
    ''' <summary>
    ''' Used both as the grid's RegistryName and as the registry section that remembers the last
    ''' image save path.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtSteckbriefPhaenogramm"

    Private _App As clsApplication
    ''' <summary>
    ''' Supplies all data access (types, rows, edit permission, send, update, delete, logs), so
    ''' nearly every action depends on it being set.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Created lazily on the first edit and reused for all later edits; its properties are reset
    ''' before each ShowDialog.
    ''' </summary>
    Private _frmEdit As frmEditReferenzPhaenogrammItem = Nothing
    ''' <summary>
    ''' Created with the control, filled by ContextMenu_Init and attached to the grid.
    ''' </summary>
    Private WithEvents _ContextMenu_List As New ContextMenuStrip
    ''' <summary>
    ''' Built on demand by the ContextMenu_Add property and discarded whenever ArtNode changes.
    ''' </summary>
    Private WithEvents _ContextMenu_Add As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Raised only by cmdShowLogs_Click, handing the host the log table, a heading and the text to
    ''' show when the table is empty.
    ''' </summary>
    Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
    ''' <summary>
    ''' Raised from RefreshData's Finally block, so the host is notified even when loading failed
    ''' and the exception is rethrown.
    ''' </summary>
    Public Event RefreshButtons()

    ''' <summary>
    ''' These IDs are both the Tag and, via ToString, the item name, which lets the Opening handler
    ''' look items up by key.
    ''' </summary>
    Private Const cCMenu_EditData As Integer = 1001
    Private Const cCMenu_RemoveData As Integer = 1002

    ''' <summary>
    ''' Add-menu items carry 2000 plus the type ID as their Tag; Menu_Clicked routes any Tag above
    ''' 2000 back to EditData after subtracting it, e.g. type 3 gives 2003 and then EditData(3, 0).
    ''' </summary>
    Private Const cCMenu_Basis_Referenz As Integer = 2000


    <Browsable(False)>
    Private ReadOnly Property ContextMenu_Add As ContextMenuStrip
        Get
            ' One menu item is added per type row; NZ turns a null ID into 0 and a null name into
            ' an empty string.
            Dim oContextMenuHelper As New clsControls
            ' The menu is built only once per ArtNode; the ArtNode setter clears the field to
            ' force a rebuild.
            If _ContextMenu_Add Is Nothing Then
                _ContextMenu_Add = New ContextMenuStrip

                With _ContextMenu_Add
                    .Items.Clear()
                    .DropShadowEnabled = True
                    .LayoutStyle = ToolStripLayoutStyle.Table
                    .ShowImageMargin = True
                    .ShowItemToolTips = True
                End With

                ' The type list is read through ReferenzEditor, so this property must not be used
                ' before ReferenzEditor is set.
                Dim tblTypen As DataRow() = ReferenzEditor.Arten_GetPhaenogrammTypen
                For Each row As DataRow In tblTypen
                    ' The item name is the tag as a string, the text and tooltip are the type
                    ' name, and no image is used.
                    oContextMenuHelper.AddToolStripMenuItem(_ContextMenu_Add,
                                                            (cCMenu_Basis_Referenz + NZ(row.Item("ID_Phaenogrammtyp"), 0)).ToString,
                                                            CStr(NZ(row.Item("Phaenogrammtyp"), "")),
                                                            cCMenu_Basis_Referenz + NZ(row.Item("ID_Phaenogrammtyp"), 0),
                                                            Nothing,
                                                            CStr(NZ(row.Item("Phaenogrammtyp"), "")),
                                                            ToolStripItemDisplayStyle.Text,
                                                            AddressOf Me.Menu_Clicked)
                Next
            End If
            Return _ContextMenu_Add
        End Get
    End Property

    <Browsable(False)>
    Property ArtNode As clsArtNodeData
        Set(value As clsArtNodeData)
            ' Disposing the cached add menu makes the next cmdAdd click rebuild it from the
            ' current type list.
            _ArtNode = value
            If _ContextMenu_Add IsNot Nothing Then _ContextMenu_Add.Dispose()
            _ContextMenu_Add = Nothing
        End Set
        Get
            Return _ArtNode
        End Get
    End Property

    <Browsable(False)>
    Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored, so the previous application object stays in place.
            If value Is Nothing Then Exit Property
            _App = value
            ' InitControl returns early until ReferenzEditor is also set, so the two properties
            ' can be assigned in either order.
            InitControl()
        End Set
    End Property

    <Browsable(False)>
    Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
            ' When both properties are assigned, InitControl runs twice; ContextMenu_Init clears
            ' its items first, so the menu does not gain duplicates.
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Only does work once both _App and _RefEditor are present; it assigns the button icons and
    ''' then rebuilds the row context menu.
    ''' </summary>
    Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub

        Me.cmdAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Controls_GridAdd)
        Me.cmdCommit.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Symbols_Good)
        Me.cmdCancel.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Symbols_Bad)
        Me.cmdShowImage.Image = _App.NetObjects.RessourcenFiles.GetMimeImage("jpg")
        Me.cmdSaveImage.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Files_SaveAs)
        Me.cmdShowLogs.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Documents_Document)
        Me.cmdRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Controls_GridDelete)

        ContextMenu_Init()

    End Sub

    ''' <summary>
    ''' Builds the grid's right-click menu with the two fixed commands, both routed to Menu_Clicked.
    ''' </summary>
    Private Sub ContextMenu_Init()
        Dim oContextMenuHelper As New clsControls

        With _ContextMenu_List
            ' Clearing first keeps repeated InitControl calls from adding the two items again.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        oContextMenuHelper.AddToolStripMenuItem(_ContextMenu_List, cCMenu_EditData.ToString,
                                                "Eintrag bearbeiten", cCMenu_EditData,
                                                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Controls_PropertyGrid),
                                                "Eintrag bearbeiten...", ToolStripItemDisplayStyle.Text,
                                                AddressOf Me.Menu_Clicked)
        oContextMenuHelper.AddToolStripMenuItem(_ContextMenu_List, cCMenu_RemoveData.ToString,
                                                "Einträge entfernen", cCMenu_RemoveData,
                                                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Controls_GridDelete),
                                                "Ausgewählte Einträge entfernen", ToolStripItemDisplayStyle.Text,
                                                AddressOf Me.Menu_Clicked)

        ' Attaching the menu to the grid makes it the source of the Opening event, which enables
        ' or disables the items per selection.
        GridGroupingEx.ContextMenuStrip = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Re-applied on every RefreshData; colours and sizes come from the application's options, so
    ''' _App must already be set.
    ''' </summary>
    Private Sub SetGridOptions()
        With Me.GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            ' Rows are only changed through the edit dialog and the menu commands, never by typing
            ' in cells.
            .IsReadOnly = True
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = False
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .TableOptions.AllowSortColumns = False
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With
    End Sub

    ''' <summary>
    ''' Returns False only when ReferenzEditor is missing; otherwise it returns True or throws a
    ''' wrapping exception. The Finally block still runs after that early Return, so EndUpdate,
    ''' Refresh and the RefreshButtons event happen on every path.
    ''' </summary>
    Function RefreshData() As Boolean
        Try
            If Me.ReferenzEditor Is Nothing Then Return False
            SetGridOptions()

            With Me.GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName

                ' BeginUpdate is paired with EndUpdate in the Finally block, so painting resumes
                ' even if SetDataSource or a column lookup throws.
                .BeginUpdate()
                .SetDataSource(ReferenzEditor.Arten_GetPhaenogrammData.Tables(0), False, True)

                ' Key, sort, flag and raw date columns stay in the data source but are hidden; the
                ' dates appear through the *_Text columns, and Flag_Sync is still read per record
                ' by QueryCellStyleInfo.
                .TableDescriptor.VisibleColumns.Remove("ID_Phaenogramm")
                .TableDescriptor.VisibleColumns.Remove("ID_Phaenogrammtyp")
                .TableDescriptor.VisibleColumns.Remove("ID_Sort")
                .TableDescriptor.VisibleColumns.Remove("Flag_Sync")
                .TableDescriptor.VisibleColumns.Remove("Flag_Deleted")
                .TableDescriptor.VisibleColumns.Remove("Zeitraum_Beginn")
                .TableDescriptor.VisibleColumns.Remove("Zeitraum_Ende")


                ' A missing column name here would throw and end up in the Catch below as a load
                ' failure.
                .TableDescriptor.Columns("Zeitraum_Beginn_Text").HeaderText = "Beginn"
                .TableDescriptor.Columns("Zeitraum_Ende_Text").HeaderText = "Ende"

                .TableDescriptor.Columns("Flag_Hauptzeit").HeaderText = "Hauptzeit"
                .TableDescriptor.Columns("Flag_Unsicher").HeaderText = "Unsicher"
            End With
            ' Reached only on success; after an exception the button states are left as they were.
            RefreshButtonsIntern()
            Return True

        Catch ex As Exception
            ' The cursor is reset here as well as in Finally so it is already normal while the
            ' wrapped exception propagates.
            Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Throw New Exception("Die Phänogrammdaten konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            Cursor = Cursors.Default
            Me.UseWaitCursor = False
            RaiseEvent RefreshButtons()
        End Try
    End Function

    ''' <summary>
    ''' Sets all seven buttons to one common state: enabled only when ArtNode exists, is not a
    ''' synonym and Arten_CanEdit accepts it. Arten_CanEdit is skipped for a synonym because
    ''' IsEditValid is already False.
    ''' </summary>
    Private Sub RefreshButtonsIntern()
        Dim IsEditValid As Boolean = True

        If ArtNode Is Nothing Then
            IsEditValid = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then IsEditValid = False
            If IsEditValid Then IsEditValid = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        ' The header always shows the description of the Phaenogramm edit mode, whatever the edit
        ' state.
        Header.Text = clsEnums.GetEnumDescription(eReferenzArtEditMode.Phaenogramm)

        If IsEditValid Then
            cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdCancel.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdCommit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

            cmdSaveImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdShowImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdShowLogs.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdCancel.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdCommit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

            cmdSaveImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdShowImage.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdShowLogs.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        End If
    End Sub


    ''' <summary>
    ''' Takes the command ID either from the optional sTag or, when sTag is blank, from the clicked
    ''' item's Tag. Non-numeric values are ignored. Tags above 2000 open a new entry of that type;
    ''' 1001 and 1002 edit or remove the selection.
    ''' </summary>
    Private Sub Menu_Clicked(sender As System.Object, e As System.EventArgs, Optional sTag As String = "")

        Dim oData As Object = Nothing

        If sTag.Trim = "" Then

            Dim oItem As ToolStripMenuItem = TryCast(sender,
                                               ToolStripMenuItem)

            'Handled clicks on all MenuItems 
            If oItem IsNot Nothing Then oData = oItem.Tag
            ' A sender that is not a ToolStripMenuItem leaves oData as Nothing, which fails this
            ' check and ends the handler.
            If IsNumber(oData) = False Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            oData = sTag
        End If
        ' Lets the menu close and the form repaint before a modal dialog or a long operation
        ' starts.
        System.Windows.Forms.Application.DoEvents()

        ' Only tags strictly greater than 2000 count as add commands; everything else goes through
        ' the fixed-ID Select Case, and unknown IDs do nothing.
        If CType(oData, Integer) > cCMenu_Basis_Referenz Then
            EditData(CType(oData, Integer) - cCMenu_Basis_Referenz, 0)
        Else
            Select Case CType(oData, Integer)
                Case cCMenu_EditData
                    EditSelectedItem()
                Case cCMenu_RemoveData
                    RemoveSelectedItems()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared edit dialog. ID_Phaenogramm 0 comes from the add menu, while an existing ID
    ''' comes from EditSelectedItem. The checks are repeated because callers differ, and they expect
    ''' ArtNode to be set. The grid reloads only when the dialog returns OK.
    ''' </summary>
    Private Sub EditData(ID_Phaenogrammtyp As Integer, ID_Phaenogramm As Integer)
        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
        If _frmEdit Is Nothing Then _frmEdit = New frmEditReferenzPhaenogrammItem(_App)
        With _frmEdit
            .ReferenzEditor = Me.ReferenzEditor
            .ArtNode = Me.ArtNode
            .ID_Phaenogramm = ID_Phaenogramm
            .ID_PhaenogrammTyp = ID_Phaenogrammtyp
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                RefreshData()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Publishes pending changes for the current ArtNode. When sync IDs exist, it asks for
    ''' confirmation and sends them in batches; when none exist, it offers to resend the whole
    ''' Phaenogramm via Arten_SendPhaenogramm, after which the grid is not reloaded. Failures are
    ''' rethrown wrapped, and cursor and busy state are reset in Finally.
    ''' </summary>
    Private Sub CommitData()
        Dim iIDsToProcess As New List(Of Integer)

        Try

            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

            ' A negative ID_Art blocks publishing, as the message says the species itself must be
            ' published first.
            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Selects the table so that List_Table's name and key field refer to
            ' tblArtenPhaenogramm in the calls below.
            ReferenzEditor.Do_SetList(Tables.clsTables.eTables.tblArtenPhaenogramm)
            Dim iIDs As List(Of Integer) = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art)
            If iIDs.Count > 0 Then
                With _App.System
                    ' Any answer other than Yes in the task dialog aborts before the busy state
                    ' starts.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog2(.MainWindow,
                                                          "MultiBaseCS", "Änderungen veröffentlichen?",
                                                          NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogMainIcon.None, "Möchten Sie Ihre Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                                          "", 150, "",
                                                          Microsoft.Samples.TaskDialogIcon.Information) <> NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub
                End With
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")

                For i As Integer = 0 To iIDs.Count - 1
                    iIDsToProcess.Add(iIDs(i))
                    ' A batch is sent once it holds 51 IDs (Count > 50) or at the last ID, e.g.
                    ' 120 IDs go out as 51, 51 and 18.
                    If iIDsToProcess.Count > 50 Or i = iIDs.Count - 1 Then
                        ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, iIDsToProcess, False)
                        iIDsToProcess.Clear()
                    End If
                Next

                RefreshData()
            Else
                If MessageBox.Show("Möchten Sie das Phänogramm jetzt neu veröffentlichen?",
                                _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                _App.BusyStart("ReferenzCommitData")
                ReferenzEditor.Arten_SendPhaenogramm()
            End If

        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCommitData")
        End Try
    End Sub

    ''' <summary>
    ''' Reverts pending changes for the current ArtNode. It confirms first, fetches the sync IDs and
    ''' passes them to Do_UpdateData in the same 51-ID batches as CommitData. It always reloads the
    ''' grid; an empty ID list simply skips the loop.
    ''' </summary>
    Private Sub CancelData()
        Dim iIDsToProcess As New List(Of Integer)

        Try

            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then Exit Sub
            If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub


            ' As with publishing, a negative ID_Art means the species is not published yet, so
            ' there is nothing to reset.
            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Möchten Sie Ihre Änderungen wirklich zurücksetzen?",
                                _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCancelData")

            ' Must run before List_Table is read below, so that the sync query and updates target
            ' tblArtenPhaenogramm.
            ReferenzEditor.Do_SetList(Tables.clsTables.eTables.tblArtenPhaenogramm)
            Dim iIDs As List(Of Integer) = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & ArtNode.ID_Art)
            For i As Integer = 0 To iIDs.Count - 1
                iIDsToProcess.Add(iIDs(i))
                If iIDsToProcess.Count > 50 Or i = iIDs.Count - 1 Then
                    ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, iIDsToProcess)
                    iIDsToProcess.Clear()
                End If

            Next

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

    ''' <summary>
    ''' Does nothing unless exactly one record is selected; it reads that record's type and entry
    ''' IDs and passes them to EditData. A double-click is routed here too.
    ''' </summary>
    Private Sub EditSelectedItem()
        With GridGroupingEx
            If .Table.SelectedRecords.Count = 1 Then
                If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then Exit Sub
                If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

                EditData(CInt(.Table.SelectedRecords(0).Record.GetData.Item("ID_Phaenogrammtyp")),
                         CInt(.Table.SelectedRecords(0).Record.GetData.Item("ID_Phaenogramm")))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Asks once, with a singular or plural message, then deletes each selected ID_Phaenogramm
    ''' through Arten_Phaenogramm_Delete. It reloads the grid once at the end, not after each
    ''' delete.
    ''' </summary>
    Private Sub RemoveSelectedItems()


        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then Exit Sub
        If Not ReferenzEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

        With GridGroupingEx
            Select Case .Table.SelectedRecords.Count
                ' An empty selection exits without asking.
                Case 0 : Exit Sub
                Case 1
                    If MessageBox.Show("Möchten Sie den ausgewählten Eintrag wirklich entfernen?",
                                    _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                Case Else
                    If MessageBox.Show("Möchten Sie die ausgewählten Einträge wirklich entfernen?",
                                    _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End Select

            For Each iVal In GridGroupingEx.SelectedValuesList("ID_Phaenogramm")
                ' Values that are not numeric are skipped instead of failing the CInt conversion.
                If Not IsNumber(iVal) Then Continue For
                ReferenzEditor.Arten_Phaenogramm_Delete(CInt(iVal))
            Next
            RefreshData()
        End With
    End Sub

    ''' <summary>
    ''' Sizes columns 1 to 6 from the grid's client width minus 150 pixels and gives every other
    ''' index a width of 0. Columns 4 and 5 take exactly those 150 pixels, so the total matches the
    ''' width. For example, 750 wide leaves 600, giving 150, 90, 90, 75, 75 and 270.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
        Const cColLeftAdd As Integer = 70
        Const cColRightAdd As Integer = 80

        If e.Index = 1 Then
            e.Size = CInt((Me.GridGroupingEx.ClientSize.Width - (cColLeftAdd + cColRightAdd)) * 0.25)
            e.Handled = True

        ElseIf e.Index = 2 Then
            e.Size = CInt((Me.GridGroupingEx.ClientSize.Width - (cColLeftAdd + cColRightAdd)) * 0.15)
            e.Handled = True
        ElseIf e.Index = 3 Then
            e.Size = CInt((Me.GridGroupingEx.ClientSize.Width - (cColLeftAdd + cColRightAdd)) * 0.15)
            e.Handled = True
        ElseIf e.Index = 4 Then
            e.Size = 75
            e.Handled = True
        ElseIf e.Index = 5 Then
            e.Size = 75
            e.Handled = True
        ElseIf e.Index = 6 Then
            e.Size = CInt((Me.GridGroupingEx.ClientSize.Width - (cColLeftAdd + cColRightAdd)) * 0.45)
            e.Handled = True

        Else
            ' Width 0 hides every column outside indices 1 to 6, including index 0.
            e.Size = 0
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reading ContextMenu_Add builds the type menu on first use; it opens below and to the left of
    ''' a point near the header's right edge.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim pPoint As New Point(Me.Header.Left + Me.Header.Width - 5, Me.Header.Top + 24)
        pPoint = Me.Header.PointToScreen(pPoint)
        Me.ContextMenu_Add.Show(pPoint, ToolStripDropDownDirection.BelowLeft)
    End Sub

    ''' <summary>
    ''' Uses the same edit gate as RefreshButtonsIntern. Edit is enabled only for exactly one
    ''' selected record, and Remove for at least one.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening

        Dim IsEditValid As Boolean = True

        If ArtNode Is Nothing Then
            IsEditValid = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaSynonym Then IsEditValid = False
            If IsEditValid Then IsEditValid = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        _ContextMenu_List.Items.Item(cCMenu_EditData.ToString).Enabled = GridGroupingEx.Table.SelectedRecords.Count = 1 And IsEditValid
        _ContextMenu_List.Items.Item(cCMenu_RemoveData.ToString).Enabled = GridGroupingEx.Table.SelectedRecords.Count > 0 And IsEditValid

    End Sub

    ''' <summary>
    ''' The double-click edits only when exactly one record is selected, because EditSelectedItem
    ''' checks that.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        RemoveSelectedItems()
    End Sub


    ''' <summary>
    ''' QueryColWidth is attached by hand because the grid's TableModel is not declared WithEvents,
    ''' so it cannot use a Handles clause.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandler Me.GridGroupingEx.TableModel.QueryColWidth, AddressOf Me.TableModel_QueryColWidth
    End Sub

    ''' <summary>
    ''' Shows record cells of rows whose Flag_Sync is false or null in red, since NZ maps null to 0.
    ''' Other cell types, and cells without a column or parent record, keep the grid's default
    ''' styling.
    ''' </summary>
    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        Dim oRow As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim sFormat As String
        Dim CellColor As System.Drawing.Color

        CellColor = e.Style.TextColor
        sFormat = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        If e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell And e.TableCellIdentity.TableCellType <> Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then Exit Sub

        oRow = DirectCast(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)

        If oRow Is Nothing Then Exit Sub

        If Not CBool(NZ(oRow.Item("Flag_Sync"), 0)) Then
            CellColor = Color.Red
        End If

        e.Style.TextColor = CellColor
        e.Style.WrapText = False
        ' The format is written back unchanged and the event is marked handled, so only the colour
        ' and the no-wrap setting change.
        e.Style.Format = sFormat
        e.Handled = True
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        CancelData()
    End Sub

    Private Sub cmdCommit_Click(sender As Object, e As EventArgs) Handles cmdCommit.Click
        CommitData()
    End Sub

    ''' <summary>
    ''' Generates a fresh image on each click. The viewer form is sized 8 by 69 pixels larger than
    ''' the image, e.g. 400x300 becomes 408x369. Both the form and the image are disposed after the
    ''' modal dialog closes.
    ''' </summary>
    Private Sub cmdShowImage_Click(sender As Object, e As EventArgs) Handles cmdShowImage.Click
        Dim oDataImage As Image = ReferenzEditor.Arten_GetPhaenogramm()
        If oDataImage Is Nothing Then
            MessageBox.Show("Es konnte keine gültige Grafik erzeugt werden.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim oFormSize As New Size(oDataImage.Size.Width + 8, oDataImage.Size.Height + 69)

        Dim frmBild As New NORNERIO.Standard.Components.Forms.frmEditImageItemsPosition
        With frmBild
            .Text = _App.Version.AppTitle
            .DisableFunctions = True
            .Image = oDataImage
            .Size = oFormSize
            .ShowDialog()
        End With
        frmBild.Dispose()
        oDataImage.Dispose()
    End Sub

    ''' <summary>
    ''' Suggests a file name built from the species' scientific name with spaces removed, e.g.
    ''' "Parus major" becomes Phaenogramm_Parusmajor.png. It starts in the directory of the last
    ''' saved file and stores the chosen path before the image is generated.
    ''' </summary>
    Private Sub cmdSaveImage_Click(sender As Object, e As EventArgs) Handles cmdSaveImage.Click

        Dim oDataImage As Image
        Dim oSaveFileDialog As New System.Windows.Forms.SaveFileDialog
        Dim CanSaveExtendedFileInfo As Boolean = False
        Dim DefaultFileName As String = ""
        Dim SuggestedFileName As String = "Phaenogramm_" & ArtNode.Art_Wissenschaftlich.Replace(" ", "") & ".png"


        With oSaveFileDialog
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png"
            .FilterIndex = 1

            'Try to Parse the registry file
            DefaultFileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", "")
            ' Only the directory of the remembered file is kept as the starting folder; with no
            ' setting the dialog uses its default folder.
            If DefaultFileName <> "" Then
                Dim oFi As New System.IO.FileInfo(DefaultFileName)
                DefaultFileName = oFi.DirectoryName
            End If

            .InitialDirectory = DefaultFileName

            .FileName = SuggestedFileName
            .Title = "Phänogramm speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"

            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            DefaultFileName = .FileName

            If DefaultFileName = "" Then Exit Sub

        End With

        'Save the profile settings in the registry
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveImageFile", DefaultFileName)

        oDataImage = ReferenzEditor.Arten_GetPhaenogramm()
        If oDataImage Is Nothing Then
            MessageBox.Show("Es konnte keine gültige Grafik erzeugt werden.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' An existing file is deleted first; if it is still there afterwards, the export is
        ' reported as failed and the image is disposed.
        If System.IO.File.Exists(DefaultFileName) Then System.IO.File.Delete(DefaultFileName)
        If System.IO.File.Exists(DefaultFileName) Then
            MessageBox.Show("Das Phänogramm konnte nicht exportiert werden.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            oDataImage.Dispose()
            Exit Sub
        End If

        oDataImage.Save(DefaultFileName)
        oDataImage.Dispose()

        ' The file's existence after Save is the only success check; if it is missing, the user is
        ' told the export failed.
        If Not System.IO.File.Exists(DefaultFileName) Then
            MessageBox.Show("Das Phänogramm konnte nicht exportiert werden.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Does nothing without an ArtNode. Otherwise it fetches the tblArtenPhaenogramm log rows for
    ''' the species' ID_Art and leaves displaying them to the ShowLogs handler.
    ''' </summary>
    Private Sub cmdShowLogs_Click(sender As Object, e As EventArgs) Handles cmdShowLogs.Click
        If _ArtNode Is Nothing Then Exit Sub
        Dim oData As DataTable = ReferenzEditor.Server_GetLogData("tblArtenPhaenogramm", "ID_Phaenogramm", 0, 0, 0, _ArtNode.ID_Art)
        RaiseEvent ShowLogs(oData, "Änderungsprotokoll: Phänogramm", "Für diese Art sind noch keine Änderungen von Phänogrammdaten vorhanden.")
    End Sub
End Class
