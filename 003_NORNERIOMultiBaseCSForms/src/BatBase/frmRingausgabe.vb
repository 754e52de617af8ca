' Shows the ring issues (Ringausgabe) recorded for one observer in a read-only grouping grid and
' lets permitted users add, edit, delete or check them for missing rings. The caller sets
' Application first, which restores the window layout and configures the grid and context menu,
' and then sets GUID_Beobachter, which builds the observer object from that application. Loading
' waits for the Shown event, where edit rights set the buttons and FillGrid binds the first table
' of the lazily built dataset. Add, edit and delete call ResetDataset and rebind afterwards, while
' the missing-ring check writes its results straight into the selected grid records.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.ComponentModel
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace BatBase
Public Class frmRingausgabe

#Region "Variables, Properties"

    ' Const and types ==============================================================================================
    Private Const cRegistryName As String = "Forms.BatBase.frmRingausgabe"

    ' Variables ====================================================================================================
    Private _App As clsApplication
    Private _Beobachter As clsBeobachter
    Private _Data As clsRingausgabeDataset

    ' Properties ===================================================================================================
    Private WithEvents _ContextMenu As ContextMenuStrip

    ''' <summary>
    ''' Built on first use with the current observer GUID; on later reads the cached dataset's GUID
    ''' is updated if the observer has changed, so every caller sees rows for the current observer.
    ''' </summary>
    Private ReadOnly Property Data As clsRingausgabeDataset
        Get
            If _Data Is Nothing Then
                _Data = New clsRingausgabeDataset(_App, GUID_Beobachter)
            Else
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Beobachter, _Data.GUID_Beobachter) = False Then _Data.GUID_Beobachter = GUID_Beobachter
            End If
            Return _Data
        End Get
    End Property

    ''' <summary>
    ''' Setting this runs InitForm at once, which reads _App throughout, so it must be set before
    ''' GUID_Beobachter and before the form is shown.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string while no observer exists. The setter creates the observer from _App
    ''' on first assignment and afterwards only updates its GUID when it differs.
    ''' </summary>
    Public Property GUID_Beobachter As String
        Get
            If _Beobachter Is Nothing Then Return ""
            Return _Beobachter.GUID_Beobachter
        End Get
        Set(value As String)
            If _Beobachter Is Nothing Then
                _Beobachter = New clsBeobachter(_App, value)
            Else
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachter.GUID_Beobachter, value) = False Then _Beobachter.GUID_Beobachter = value
            End If
        End Set
    End Property

    Private ReadOnly Property CanEdit As Boolean
        Get
            ' This early return also keeps the Select below from reading _Beobachter before an
            ' observer has been created.
            If GUID_Beobachter = "" Then Return False

            ' Editing needs all three conditions: the observer is a BatBase ringer, the
            ' application type is BatBase, and the user holds AllowEditBatBaseOrte.
            Select Case _Beobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.BatBase_Beringer
                    With _App
                        Select Case .Version.AppType
                            Case clsEnums.eAppType.BatBaseCS_DB
                                If .UserRights.AllowEditBatBaseOrte = False Then Return False
                                Return True
                            Case Else
                                Return False
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Init"

    ''' <summary>
    ''' Restores the saved size and position, using 900 x 600 centred on screen as defaults, then
    ''' configures the grid as read-only with column captions, a fixed width for Ausgabedatum and
    ''' the application's colours and list font.
    ''' </summary>
    Private Sub InitForm()
        ' Init form
        With _App.NetObjects.Controls
            .RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        End With

        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            .FixedColumnWidths_Set("Ausgabedatum", 100)
            .ColumnCaptions.Add("Flag_Liste", "Liste zurück")
            .ColumnCaptions.Add("SerienNr", "Serien-Nr.")
            .ColumnCaptions.Add("FehlendeRinge", "Fehlende Ringe")
            .ColumnCaptions.Add("SummeFehlendeRinge", "Summe Fehlende Ringe")
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        ' These three toolbar images are the same resources that ContextMenu_Init assigns to the
        ' matching menu items.
        cmdAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7562, eIcons16))
        cmdDelete.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7024, eIcons16))
        cmdEdit.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7198, eIcons16))

        ContextMenu_Init()
    End Sub

    ''' <summary>
    ''' Builds a new context menu each time it runs. Each item's Tag holds one of the cCMenu
    ''' constants, which Menu_Clicked uses to dispatch, and all items share that one handler.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu = New ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_Add.ToString, "Ringausgabe hinzufügen", cCMenu_Add, _App.NetObjects.RessourcenFiles.GetImage(CType(7562, eIcons16)), "Ringausgabe hinzufügen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_Edit.ToString, "Ringausgabe bearbeiten", cCMenu_Edit, _App.NetObjects.RessourcenFiles.GetImage(CType(7198, eIcons16)), "Ringausgabe bearbeiten", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_Delete.ToString, "Ringausgabe löschen", cCMenu_Delete, _App.NetObjects.RessourcenFiles.GetImage(CType(7189, eIcons16)), "Ringausgabe löschen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked), Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_CheckRinge.ToString, "Ringserie auf fehlende Ringe prüfen", cCMenu_CheckRinge, _App.NetObjects.RessourcenFiles.GetImage(CType(7130, eIcons16)), "Ringserie auf fehlende Ringe prüfen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked), Keys.None)

        ' Attaching the menu to the grid makes right-click reach the same actions as the toolbar
        ' buttons, with the same CanEdit checks.
        GridGroupingEx.ContextMenuStrip = _ContextMenu
    End Sub

#End Region

    ''' <summary>
    ''' The values only need to be distinct from each other. Each one is both the item's Tag and,
    ''' through ToString, its name.
    ''' </summary>
    Private Const cCMenu_Add As Integer = 200001
    Private Const cCMenu_Edit As Integer = 200002
    Private Const cCMenu_Delete As Integer = 200003
    Private Const cCMenu_CheckRinge As Integer = 200004
    ''' <summary>
    ''' Reads the Tag of the clicked menu item. A sender of any other type leaves tmp as Nothing,
    ''' and any tag that is not a number ends the handler before the Select.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim tmp As Object = Nothing

        Dim Button As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If Button IsNot Nothing Then tmp = Button.Tag

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmp) = False Then Exit Sub

        Select Case CType(tmp, Integer)
            Case cCMenu_Add
                AddRingausgabe()
            Case cCMenu_Edit
                EditSelectedRingausgabe()
            Case cCMenu_Delete
                DeleteSelectedRingausgabe()
            Case cCMenu_CheckRinge
                CheckRingeSelectedRingausgabe()
        End Select
    End Sub

    ''' <summary>
    ''' Reapplies the alternating-colour, grid-line and list-font options on every fill, so changed
    ''' application options show on the next refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Binds only the first table of the dataset. BeginUpdate and EndUpdate enclose the rebinding
    ''' so the grid repaints once after the new source is set.
    ''' </summary>
    Private Sub FillGrid()
        SetGridOptions()

        With GridGroupingEx
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(Me.Data.Dataset.Tables(0), False, True)
        End With

        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()
    End Sub

    ''' <summary>
    ''' Loading waits until the form is visible. DoEvents lets the wait cursor paint before the
    ''' dataset query blocks the UI thread. With no observer set, the grid stays empty and the
    ''' buttons keep their designer state.
    ''' </summary>
    Private Sub frmEditBeobachter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If GUID_Beobachter = "" Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The heading reuses the name of the observer whose GUID was assigned to the form.
        Header.Values.Heading = "Ringausgabe bearbeiten: " & _Beobachter.Beobachter_Name

        If CanEdit = True Then
            cmdAdd.Enabled = ButtonEnabled.True
            cmdDelete.Enabled = ButtonEnabled.True
            cmdEdit.Enabled = ButtonEnabled.True
        Else
            cmdAdd.Enabled = ButtonEnabled.False
            cmdDelete.Enabled = ButtonEnabled.False
            cmdEdit.Enabled = ButtonEnabled.False
        End If

        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the missing-ring check for every selected issue with a non-blank GUID. One
    ''' clsRingausgabe is reused by changing its GUID before each CheckMissingRings call.
    ''' </summary>
    Private Sub CheckRingeSelectedRingausgabe()
        If CanEdit = False Then Exit Sub
        If GridGroupingEx.Table.SelectedRecords.Count < 1 Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim TmpAusgabe As New clsRingausgabe(_App)

        GridGroupingEx.BeginUpdate()

        Dim GUID_Ausgabe As String
        ' Iterates by index over SelectedRecords, so this loop expects the selection to stay
        ' unchanged while the grid is in update mode.
        For iRow As Integer = 0 To GridGroupingEx.Table.SelectedRecords.Count - 1
            GUID_Ausgabe = GridGroupingEx.Table.SelectedRecords(iRow).Record.GetData().Item("GUID_Ausgabe").ToString

            If GUID_Ausgabe.Trim = "" Then
                Continue For
            End If

            TmpAusgabe.GUID_Ausgabe = GUID_Ausgabe
            TmpAusgabe.CheckMissingRings()

            ' The results are written into the displayed records instead of reloading the dataset.
            ' The grid column for each field is located through Column_DataBaseFieldName, and
            ' FehlendeRinge, SummeFehlendeRinge and Menge are all refreshed from the checked
            ' object.
            GridGroupingEx.Table.SelectedRecords(iRow).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("FehlendeRinge"), TmpAusgabe.FehlendeRinge)
            GridGroupingEx.Table.SelectedRecords(iRow).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("SummeFehlendeRinge"), TmpAusgabe.FehlendeRinge_Summe)
            GridGroupingEx.Table.SelectedRecords(iRow).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Menge"), TmpAusgabe.Menge)
        Next

        GridGroupingEx.EndUpdate(True)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Deletion goes ahead only with edit rights, exactly one selected record, a non-blank observer
    ''' GUID and a Yes answer. Any other answer leaves the data untouched.
    ''' </summary>
    Private Sub DeleteSelectedRingausgabe()
        If CanEdit = False Then Exit Sub
        If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
        If _Beobachter.GUID_Beobachter.Trim = "" Then Exit Sub

        Select Case GridGroupingEx.Table.SelectedRecords.Count
            Case 0
                Exit Sub
            Case 1
                If MessageBox.Show("Möchten Sie die ausgewählte Ringausgabe wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Case Else
                If MessageBox.Show("Möchten Sie die ausgewählten Ringausgaben wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End Select

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Dim TmpAusgabe As New clsRingausgabe(_App)

        Dim GUID_Ausgabe As String
        ' Records whose GUID_Ausgabe is blank are skipped, and each remaining one is deleted
        ' through the same reused clsRingausgabe instance.
        For iRow As Integer = 0 To GridGroupingEx.Table.SelectedRecords.Count - 1
            GUID_Ausgabe = GridGroupingEx.Table.SelectedRecords(iRow).Record.GetData().Item("GUID_Ausgabe").ToString

            If GUID_Ausgabe.Trim = "" Then
                Continue For
            End If

            TmpAusgabe.GUID_Ausgabe = GUID_Ausgabe
            TmpAusgabe.Delete()
        Next

        ' The cached dataset is discarded so that FillGrid reloads rows from storage instead of
        ' showing the deleted record again.
        Data.ResetDataset()
        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' An empty GUID_Ausgabe opens the edit dialog for a new issue, and the observer GUID links it
    ''' to this observer. The grid reloads only when the dialog returns OK.
    ''' </summary>
    Private Sub AddRingausgabe()
        If CanEdit = False Then Exit Sub
        If _Beobachter.GUID_Beobachter.Trim = "" Then Exit Sub

        Dim frm As New frmEditRingausgabe
        With frm
            ' Application is assigned before the GUIDs, in the same order this form expects for
            ' its own properties.
            .Application = _App
            .GUID_Ausgabe = ""
            .GUID_Beobachter = _Beobachter.GUID_Beobachter
        End With
        If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Data.ResetDataset()
        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Edits only when exactly one record is selected and its GUID_Ausgabe is not blank. A
    ''' cancelled dialog leaves the grid as it was, and OK triggers a full reload.
    ''' </summary>
    Private Sub EditSelectedRingausgabe()
        If CanEdit = False Then Exit Sub
        If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
        If _Beobachter.GUID_Beobachter.Trim = "" Then Exit Sub

        ' NZ around the ToString result turns a null into an empty string, which the next line
        ' then rejects.
        Dim strID As String = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ausgabe").ToString, ""))
        If strID.Trim = "" Then Exit Sub

        Dim frm As New frmEditRingausgabe
        With frm
            .Application = _App
            .GUID_Ausgabe = strID
        End With
        If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Data.ResetDataset()
        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        EditSelectedRingausgabe()
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        AddRingausgabe()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        DeleteSelectedRingausgabe()
    End Sub

    ''' <summary>
    ''' Styles only record field cells that have a column and a parent record. Every such cell gets
    ''' no text wrapping, and only Ausgabedatum is given a dd/MM/yyyy display format; other columns
    ''' keep their incoming format.
    ''' </summary>
    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        Dim bckColor As Color = e.Style.TextColor
        Dim Format As String = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        If e.TableCellIdentity.TableCellType <> GridTableCellType.RecordFieldCell And e.TableCellIdentity.TableCellType <> GridTableCellType.AlternateRecordFieldCell Then Exit Sub

        Dim gr As GridRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If gr Is Nothing Then Exit Sub

        Dim ColumnName As String = e.TableCellIdentity.Column.Name
        Select Case ColumnName
            Case "Ausgabedatum"
                Format = "dd/MM/yyyy"
        End Select

        e.Style.TextColor = bckColor
        e.Style.WrapText = False
        e.Style.Format = Format

        ' Marking the event handled makes the grid use this style instead of running further
        ' default styling for the cell.
        CType(e, SyncfusionHandledEventArgs).Handled = True
    End Sub

    ''' <summary>
    ''' Saves the window state under cRegistryName, which the RestoreFormStatus call in InitForm
    ''' reads when the form next opens.
    ''' </summary>
    Private Sub frmRingausgabeBatBase_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        With _App.NetObjects.Controls
            .SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        End With
    End Sub

    Private Sub cmdCheckRinge_Click(sender As Object, e As EventArgs) Handles cmdCheckRinge.Click
        CheckRingeSelectedRingausgabe()
    End Sub

    ''' <summary>
    ''' Handles the grid's own refresh request by rebinding. Unlike the add, edit and delete paths,
    ''' it does not call ResetDataset first.
    ''' </summary>
    Private Sub GridGroupingEx_RefreshGrid() Handles GridGroupingEx.RefreshGrid
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        FillGrid()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Class
End Namespace
