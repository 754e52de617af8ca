' Hosts a grid of the extra detail fields stored for one species in one federal state and detail
' group, and lets the user add, edit, remove, show or hide, publish and revert them. The
' ReferenzEditor, ArtNode, ID_Bundesland and ID_ArtenDetailGruppe properties set the context, and
' the controls only work once both Application and ReferenzEditor are set. RefreshData reloads the
' grid and button states after each change. Grid selections, the list context menu, the lazily
' built add menu and the toolbar buttons all lead to the same few edit routines. Each of those
' routines checks the same edit permissions and ends by calling RefreshData.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports ComponentFactory
Imports NORNERIO.Standard
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.Controls.Eingabe

Public Class ctlReferenzEditArtSteckbriefDetails

    ''' <summary>
    ''' Raised by cmdShowLogs_Click with the change log table, a heading and the text the host
    ''' should show when the table has no rows.
    ''' </summary>
    Public Delegate Sub ShowLogsEventHandler(ByVal Logs As System.Data.DataTable, ByVal Heading As String, ByVal NoDataText As String)
    Public Event ShowLogs As ShowLogsEventHandler

    ''' <summary>
    ''' Raised from the Finally block of RefreshData, so the host hears of every refresh attempt,
    ''' including failed ones.
    ''' </summary>
    Public Delegate Sub RefreshButtonsEventHandler()
    Public Event RefreshButtons As RefreshButtonsEventHandler

    ''' <summary>
    ''' Handed to the grid as its RegistryName in RefreshData.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtSteckbriefDetails"

    Private _App As clsApplication

    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' Defaults to group 1 until the host sets another group; the add menu, the grid data, commit,
    ''' revert and the log query all filter by it.
    ''' </summary>
    Private _ID_ArtenDetailGruppe As Integer = 1


    ''' <summary>
    ''' Defaults to the whole-country value; it filters the grid data and the add menu, and it feeds
    ''' the per-state edit permission check.
    ''' </summary>
    Private _ID_Bundesland As eBundeslaender = Standard.BaseClasses.Enums.eBundeslaender.Deutschland
    ''' <summary>
    ''' Context menu of the grid, filled once both Application and ReferenzEditor are set;
    ''' WithEvents lets _ContextMenu_List_Opening enable its items per selection.
    ''' </summary>
    Private WithEvents _ContextMenu_List As New ContextMenuStrip
    ''' <summary>
    ''' Cache for the add menu; Nothing means it must be rebuilt from the current state, group and
    ''' editor on the next use of ContextMenu_Add.
    ''' </summary>
    Private WithEvents _ContextMenu_Add As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Command numbers of the list menu; each is also used as the item's key, so
    ''' _ContextMenu_List_Opening can find the item by the number's string form.
    ''' </summary>
    Private Const cCMenu_EditDetail As Integer = 1001
    Private Const cCMenu_RemoveDetails As Integer = 1002
    Private Const cCMenu_Visible_On As Integer = 1003
    Private Const cCMenu_Visible_Off As Integer = 1004

    ''' <summary>
    ''' Offset for add menu items: an item for field ID_Referenz 7 gets 2007, and Menu_Clicked sends
    ''' any number above 2000 to EditDetail with the offset taken back off.
    ''' </summary>
    Private Const cCMenu_Basis_Referenz As Integer = 2000

    <Browsable(False)> _
    Private ReadOnly Property ContextMenu_Add() As ContextMenuStrip
        Get
            ' The helper that appends items to the menus being built here.
            Dim p As New Components.clsControls
            ' Built lazily and cached; every setter of the context properties disposes and clears
            ' it, so the next call rebuilds it for the new state and group.
            If _ContextMenu_Add Is Nothing Then
                _ContextMenu_Add = New ContextMenuStrip

                With _ContextMenu_Add
                    .Items.Clear()
                    .DropShadowEnabled = True
                    .LayoutStyle = ToolStripLayoutStyle.Table
                    .ShowImageMargin = True
                    .ShowItemToolTips = True
                End With

                ' One row per detail field that may be added for the current state and group; the
                ' menu stays empty when no rows come back.
                Dim dRows() As Data.DataRow = ReferenzEditor.Arten_GetDetailFields(CType(Me.ID_Bundesland, Integer), Me.ID_ArtenDetailGruppe)

                For Each R As Data.DataRow In dRows
                    ' A null Flag_MultiValue counts as 0 (single value); multi-value fields only
                    ' get the "(Mehrfachauswahl)" suffix on their caption, while key, number and
                    ' handler stay the same as for single-value fields.
                    If CBool(Standard.Components.clsGlobalFunctions.NZ(R.Item("Flag_MultiValue"), 0)) Then
                        p.AddToolStripMenuItem(_ContextMenu_Add, CStr(cCMenu_Basis_Referenz + CInt(Standard.Components.clsGlobalFunctions.NZ(R.Item("ID_Referenz"), 0))), CStr(Standard.Components.clsGlobalFunctions.NZ(R.Item("ArtenDetailTyp"), "")) & " (Mehrfachauswahl)", cCMenu_Basis_Referenz + CInt(Standard.Components.clsGlobalFunctions.NZ(R.Item("ID_Referenz"), 0)), Nothing, CStr(Standard.Components.clsGlobalFunctions.NZ(R.Item("ArtenDetailTyp"), "")), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
                    Else
                        p.AddToolStripMenuItem(_ContextMenu_Add, CStr(cCMenu_Basis_Referenz + CInt(Standard.Components.clsGlobalFunctions.NZ(R.Item("ID_Referenz"), 0))), CStr(Standard.Components.clsGlobalFunctions.NZ(R.Item("ArtenDetailTyp"), "")), cCMenu_Basis_Referenz + CInt(Standard.Components.clsGlobalFunctions.NZ(R.Item("ID_Referenz"), 0)), Nothing, CStr(Standard.Components.clsGlobalFunctions.NZ(R.Item("ArtenDetailTyp"), "")), ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
                    End If
                Next
            End If
            ' The same cached instance is returned until a property setter clears it.
            Return _ContextMenu_Add
        End Get
    End Property


    <Browsable(False)> _
    Public Property ID_ArtenDetailGruppe() As Integer
        Get
            Return _ID_ArtenDetailGruppe
        End Get
        Set(ByVal value As Integer)
            ' Dropping the cached add menu here makes the next click on cmdAdd list the fields of
            ' the new group.
            _ID_ArtenDetailGruppe = value
            If _ContextMenu_Add IsNot Nothing Then _ContextMenu_Add.Dispose()
            _ContextMenu_Add = Nothing
        End Set
        End Property

    <Browsable(False)> _
      Public Property ID_Bundesland() As eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set(ByVal value As eBundeslaender)
            ' The add menu depends on the state too, so it is discarded and rebuilt on next use.
            _ID_Bundesland = value
            If _ContextMenu_Add IsNot Nothing Then _ContextMenu_Add.Dispose()
            _ContextMenu_Add = Nothing
        End Set
    End Property

    <Browsable(False)> _
    Public Property ArtNode() As clsArtNodeData
        Get
            Return _ArtNode
        End Get
        Set(ByVal value As clsArtNodeData)
            ' Changing the species also drops the add menu; the grid itself only changes when the
            ' host calls RefreshData.
            _ArtNode = value
            If _ContextMenu_Add IsNot Nothing Then _ContextMenu_Add.Dispose()
            _ContextMenu_Add = Nothing
        End Set
    End Property

    <Browsable(False)> _
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so an existing application reference is never cleared through
            ' this setter.
            If value Is Nothing Then Exit Property
            _App = value
            If _ContextMenu_Add IsNot Nothing Then _ContextMenu_Add.Dispose()
            _ContextMenu_Add = Nothing
            ' InitControl does nothing until ReferenzEditor is also set, so the two properties may
            ' be assigned in either order.
            InitControl()
        End Set
    End Property

    <Browsable(False)> _
   Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
            If _ContextMenu_Add IsNot Nothing Then _ContextMenu_Add.Dispose()
            _ContextMenu_Add = Nothing
            ' Whichever of Application and ReferenzEditor is set last triggers the real
            ' initialisation.
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Needs both _App, for icons and menu images, and _RefEditor; if either is missing it returns
    ''' without touching the controls. Each call reloads the button images and rebuilds the list
    ''' menu.
    ''' </summary>
    Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub

        cmdAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.add)
        cmdCommit.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.undo)
        cmdCancel.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.switchType)
        cmdShowLogs.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.newsLabel)
        cmdRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.remove)

        ContextMenu_Init()
    End Sub

    ''' <summary>
    ''' Clears the list menu first, so repeated calls from InitControl do not add duplicate items.
    ''' </summary>
    Private Sub ContextMenu_Init()
        Dim p As New Components.clsControls

        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        p.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_EditDetail), "Eintrag bearbeiten", cCMenu_EditDetail, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.edit_pen), "Eintrag bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        p.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_RemoveDetails), "Einträge entfernen", cCMenu_RemoveDetails, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.remove), "Ausgewählte Einträge entfernen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        ' Separates the edit and remove commands from the two visibility commands.
        p.AddToolStripSeparator(_ContextMenu_List, "", Nothing)
        p.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_Visible_On), "Sichtbarkeit einschalten", cCMenu_Visible_On, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.tag), "Sichtbarkeit einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        p.AddToolStripMenuItem(_ContextMenu_List, CStr(cCMenu_Visible_Off), "Sichtbarkeit ausschalten", cCMenu_Visible_Off, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.unTag), "Sichtbarkeit ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        ' Attaching the menu to the grid makes it open on right-click there, which raises
        ' _ContextMenu_List_Opening before it is shown.
        GridGroupingEx.ContextMenuStrip = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Requires _App, since colours, grid lines and item size are read from the application
    ''' options. The grid is read-only, so changes happen only through the dialogs, and multi-select
    ''' allows bulk remove and visibility changes.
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
            ' Sorting is turned off and the column widths come from TableModel_QueryColWidth, so
            ' the fixed column layout there stays in place.
            .TableOptions.AllowSortColumns = False
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = GridScrollbarMode.Enabled
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = GridScrollbarMode.Enabled
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor     'Vordefinierte Farbe in der Applikation
            .AlternatingRowColor = _App.System.AlternatingRowColor 'Vordefinierte Farbe in der Applikation

        End With
    End Sub
    ''' <summary>
    ''' Reloads the grid from the editor for the current state and group and updates the buttons. It
    ''' returns False only when no editor is set and rethrows any load error with a German message.
    ''' The Finally block runs on every exit, including that early return.
    ''' </summary>
    Function RefreshData() As Boolean
        Try
            If Me.ReferenzEditor Is Nothing Then
                Return False
            End If

            ' Grid options are applied again on each refresh, so changed application settings take
            ' effect on the next reload.
            SetGridOptions()

            With GridGroupingEx
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                ' Batches the data source swap and column changes, which the Finally block closes
                ' with EndUpdate.
                .BeginUpdate()


                .SetDataSource(Me.ReferenzEditor.Arten_GetDetails(Me.ID_Bundesland, Me.ID_ArtenDetailGruppe).Tables(0), False, True)
                ' The key and flag columns leave only the visible column set; they stay in the
                ' data, where EditSelectedItem, the selection lists and the Flag_Sync colouring
                ' still read them.
                .TableDescriptor.VisibleColumns.Remove("ID_ArtenDetails")
                .TableDescriptor.VisibleColumns.Remove("ID_Referenz")
                .TableDescriptor.VisibleColumns.Remove("Flag_Sync")
                .TableDescriptor.VisibleColumns.Remove("Flag_Deleted")

                .TableDescriptor.Columns.Item("ArtenDetailTyp").HeaderText = "Zusatzfeld"
                .TableDescriptor.Columns.Item("Wert_Text").HeaderText = "Wert"
                .TableDescriptor.Columns.Item("Flag_Visible").HeaderText = "Sichtbar"
            End With
            ' Done inside the Try, so button states are only recomputed after a successful load;
            ' the public RefreshButtons event still fires from Finally.
            RefreshButtonsIntern()
            Return True

        Catch ex As Exception
            ' The cursor is reset before rethrowing and again in Finally, so a wait cursor set by
            ' a caller does not remain after a failure.
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Throw New Exception("Die Artensteckbriefdetails konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            GridGroupingEx.EndUpdate(True)
            GridGroupingEx.Refresh()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            RaiseEvent RefreshButtons()
        End Try
    End Function
    ''' <summary>
    ''' Applies the same three-step rule as the menus and edit routines: a species must be set and
    ''' must not have the invalid taxon status, then editing must be allowed for the species and
    ''' then for the state. Later checks only run while the earlier ones pass. The header text is
    ''' refreshed either way.
    ''' </summary>
    Private Sub RefreshButtonsIntern()

        Dim bEnable As Boolean = True
        If ArtNode Is Nothing Then
            bEnable = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then bEnable = False
            If bEnable Then bEnable = Me.ReferenzEditor.Arten_CanEdit(ArtNode)
            If bEnable Then bEnable = Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland)
        End If

        ' The header shows the mode description followed by the state name in brackets, and
        ' cmdShowLogs_Click reuses this heading for the log title.
        Me.Header.Text = BaseClasses.clsEnums.GetEnumDescription(eReferenzArtEditMode.Bundesland_Details) & " (" & Standard.Components.clsGlobalFunctions.GetBundeslandName(_ID_Bundesland) & ")"

        ' All five buttons share one state, so the log button is also disabled for a species that
        ' cannot be edited.
        If bEnable Then
            cmdAdd.Enabled = Krypton.Toolkit.ButtonEnabled.True
            cmdRemove.Enabled = Krypton.Toolkit.ButtonEnabled.True
            cmdCancel.Enabled = Krypton.Toolkit.ButtonEnabled.True
            cmdCommit.Enabled = Krypton.Toolkit.ButtonEnabled.True
            cmdShowLogs.Enabled = Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdAdd.Enabled = Krypton.Toolkit.ButtonEnabled.False
            cmdRemove.Enabled = Krypton.Toolkit.ButtonEnabled.False
            cmdCancel.Enabled = Krypton.Toolkit.ButtonEnabled.False
            cmdCommit.Enabled = Krypton.Toolkit.ButtonEnabled.False
            cmdShowLogs.Enabled = Krypton.Toolkit.ButtonEnabled.False
        End If


    End Sub
    ''' <summary>
    ''' The grid's column widths come from the QueryColWidth handler hooked up here, after
    ''' InitializeComponent has created the grid.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandler Me.GridGroupingEx.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth
    End Sub

    ''' <summary>
    ''' Takes the command number either from sTag or, when sTag is blank, from the clicked menu
    ''' item's Tag; a missing or non-numeric value ends the call.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim vTag As Object = Nothing

        If sTag.Trim = "" Then
            Dim oItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If oItem IsNot Nothing Then
                vTag = oItem.Tag
            End If
            If IsNumber(vTag) = False Then
                Exit Sub
            End If
        Else
            If IsNumber(sTag) = False Then Exit Sub
            vTag = sTag
        End If

        ' Lets pending window messages, such as the closing menu, be handled before a dialog or
        ' long operation starts.
        System.Windows.Forms.Application.DoEvents()

        ' Only add menu numbers exceed 2000; e.g. 2007 opens EditDetail for field 7 with detail ID
        ' 0 and an empty value. A field with ID_Referenz 0 would give exactly 2000, which matches
        ' no case and does nothing.
        If CInt(vTag) > cCMenu_Basis_Referenz Then
            EditDetail(CInt(vTag) - cCMenu_Basis_Referenz, 0, "")
            Exit Sub
        End If

        Select Case CInt(vTag)
            Case cCMenu_EditDetail
                EditSelectedItem()
            Case cCMenu_RemoveDetails
                RemoveSelectedItems()
            Case cCMenu_Visible_Off
                SetVisibleSelectedItems(False)
            Case cCMenu_Visible_On
                SetVisibleSelectedItems(True)
        End Select
    End Sub

    ''' <summary>
    ''' Opens an input dialog suited to the field's value type and stores the result through
    ''' Arten_Detail_Store. ID_ArtenDetails is 0 from the add menu and the row's ID when called from
    ''' EditSelectedItem. Cancelling any dialog leaves without storing or refreshing, and the
    ''' Finally block disposes whichever dialog was created.
    ''' </summary>
    Private Sub EditDetail(ID_Referenz As Integer, ByVal ID_ArtenDetails As Integer, ByVal Wert As String)
        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEdit(ArtNode) = False Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        ' The field definition supplies the value type, caption and multi-value flag; an unknown
        ' ID_Referenz ends the edit silently.
        Dim Row As Data.DataRow = ReferenzEditor.Arten_GetDetailField(ID_Referenz)
        If Row Is Nothing Then Exit Sub
        Dim Input As Components.Forms.frmInput = Nothing
        Dim InputExt As Components.Forms.frmInputExt = Nothing
        Dim ListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = Nothing

        Try
        ' A null value type counts as 0, which matches no case: nothing is shown or stored, but
        ' RefreshData still runs after the Try.
        Select Case Standard.Components.clsGlobalFunctions.NZ(Row("ID_ValueTyp"), 0)
            Case 1 'Boolean ja/nein
                ' An empty stored value preselects "Nein"; the choice is stored as "1" for "Ja"
                ' and "0" for anything else.
                If Wert.Trim = "" Then Wert = "Nein"

                Input = New Components.Forms.frmInput
                With Input
                    .Type = eType.DropDownList
                    .Title = _App.Version.AppTitle
                    .HeaderText = CStr(Standard.Components.clsGlobalFunctions.NZ(Row("ArtenDetailTyp"), ""))
                    .IsHeaderVisible = True
                    .AddItem("Ja", "Ja")
                    .AddItem("Nein", "Nein")
                    .Value = Wert

                    If .ShowDialog <> DialogResult.OK Then Exit Sub
                    Select Case .Value.Trim.ToLower
                        Case "ja"
                            ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, CType(Me.ID_Bundesland, Integer), "1")
                        Case Else
                            ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, CType(Me.ID_Bundesland, Integer), "0")
                    End Select

                End With
            Case 2 'Numerischer Wert
                ' A non-numeric old value is not offered as the start value.
                If IsNumber(Wert) = False Then Wert = ""
                Input = New Components.Forms.frmInput
                With Input
                    .Title = _App.Version.AppTitle
                    .HeaderText = CStr(Standard.Components.clsGlobalFunctions.NZ(Row("ArtenDetailTyp"), ""))
                    .IsHeaderVisible = True
                    .Value = Wert

                    If Input.ShowDialog <> DialogResult.OK Then Exit Sub
                    ' Non-numeric input is dropped without a message and without a refresh.
                    If IsNumber(.Value) = False Then Exit Sub

                    ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, CType(Me.ID_Bundesland, Integer), .Value)
                End With

            Case 3, 4 'Text (String)
                ' Types 3 and 4 both use the larger editor with HTML editing enabled, and the text
                ' is stored as entered.
                InputExt = New Components.Forms.frmInputExt(_App.Version.AppTitle, CStr(Standard.Components.clsGlobalFunctions.NZ(Row("ArtenDetailTyp"), "")), "")
                With InputExt
                    .Height = 300
                    .Width = 450

                    .Value = Wert
                    .EnableHTMLEditor = True

                    If .ShowDialog <> DialogResult.OK Then Exit Sub
                    ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, CType(Me.ID_Bundesland, Integer), .Value)
                End With
            Case 5 'Wert aus Liste Auswählen
                If IsNumber(Wert) = False Then Wert = ""

                ListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                ' The list search dialog is styled by the application helper before its data and
                ' columns are set.
                Application.NetObjects.Functions.SetStyle_ListSearch(ListSearch, Application)
                With ListSearch
                    ' The offered values are the reference entries of this field for the current
                    ' state; only the "Referenz" column is shown, while the hidden
                    ' ID_ArtenDetailReferenz column serves as the index.
                    .Datatable = ReferenzEditor.Arten_GetDetailReferenzValuesDataTable(CType(Me.ID_Bundesland, Integer), ID_Referenz)
                    .HeaderTitle = "Wert hinzufügen"
                    .Text = _App.Version.AppTitle

                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("Referenz")

                    .IndexColumn = "ID_ArtenDetailReferenz"
                    .ShowIndexColumn = False

                    ' A null Flag_MultiValue counts as single selection, the same rule as in the
                    ' add menu.
                    If CBool(Standard.Components.clsGlobalFunctions.NZ(Row("Flag_MultiValue"), 0)) Then
                        .MultiSelect = True
                    Else
                        .MultiSelect = False
                    End If

                    If .ShowDialog <> DialogResult.OK Then Exit Sub

                    ' Each selected value is stored by its own call with the same ID_ArtenDetails,
                    ' so choosing three values makes three store calls.
                    For Each s As String In .SelectedValues
                        ReferenzEditor.Arten_Detail_Store(ID_ArtenDetails, ID_Referenz, CType(Me.ID_Bundesland, Integer), s)
                    Next

                End With

        End Select
        Finally
            If Input IsNot Nothing Then Input.Dispose()
            If InputExt IsNot Nothing Then InputExt.Dispose()
            If ListSearch IsNot Nothing Then ListSearch.Dispose()
        End Try

        ' Reached only when the Select finished without Exit Sub, that is after a value was stored
        ' or for an unhandled value type.
        RefreshData()
    End Sub

    ''' <summary>
    ''' Sets the visibility flag on every selected row. It leaves early when nothing is selected or
    ''' editing is not allowed.
    ''' </summary>
    Private Sub SetVisibleSelectedItems(ByVal NewValue As Boolean)
        If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEdit(ArtNode) = False Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        ' Works on the hidden ID_ArtenDetails column of the selection; values that are not numbers
        ' are skipped rather than raising an error.
        For Each s As String In GridGroupingEx.SelectedValuesList("ID_ArtenDetails")
            If IsNumber(s) = False Then Continue For
            ReferenzEditor.Arten_Detail_SetVisible(CInt(s), NewValue)
        Next

        RefreshData()
    End Sub

    ''' <summary>
    ''' Runs only for exactly one selected row, so a double-click during a multi-selection does
    ''' nothing.
    ''' </summary>
    Private Sub EditSelectedItem()
        If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub

        If ArtNode Is Nothing OrElse ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEdit(ArtNode) = False Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        ' Passes the hidden ID_Referenz and ID_ArtenDetails values and the displayed Wert_Text, so
        ' the dialog opens with the current value.
        EditDetail(CInt(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("ID_Referenz")), CInt(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("ID_ArtenDetails")), CStr(GridGroupingEx.Table.SelectedRecords(0).Record.GetData().Item("Wert_Text")))
    End Sub

    ''' <summary>
    ''' Asks for confirmation, worded for one or for several rows, and then deletes each selected
    ''' detail by its ID.
    ''' </summary>
    Private Sub RemoveSelectedItems()
        If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEdit(ArtNode) = False Then Exit Sub
        If Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

        ' With nothing selected it leaves before any dialog is shown.
        Select Case GridGroupingEx.Table.SelectedRecords.Count
            Case 0
                Exit Sub
            Case 1
                If MessageBox.Show("Möchten Sie den ausgewählten Eintrag wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Case Else
                If MessageBox.Show("Möchten Sie die ausgewählten Einträge wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End Select


        For Each s As String In GridGroupingEx.SelectedValuesList("ID_ArtenDetails")
            If IsNumber(s) = False Then Continue For
            ReferenzEditor.Arten_Detail_Delete(CInt(s))
        Next

        RefreshData()
    End Sub

    ''' <summary>
    ''' Fixes the column layout: column 1 is 75 pixels wide, columns 2 and 3 share the rest 25 to
    ''' 75, and every other index gets width 0. With a client width of 475, the remaining 400 pixels
    ''' give 100 and 300.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(sender As Object, e As GridRowColSizeEventArgs)
        Select Case e.Index
            Case 1
                e.Size = 75
                e.Handled = True
            Case 2
                e.Size = CInt((GridGroupingEx.ClientSize.Width - 75) * 0.25)
                e.Handled = True
            Case 3
                e.Size = CInt((GridGroupingEx.ClientSize.Width - 75) * 0.75)
                e.Handled = True
            Case Else
                e.Size = 0
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        ' Anchors the menu near the right end of the header, 5 pixels in and 24 down, and converts
        ' that point to screen coordinates for Show.
        Dim pos As New Point(Header.Left + Header.Width - 5, Header.Top + 24)
        pos = Header.PointToScreen(pos)
        ' Goes through the property rather than the field, so a menu cleared by a setter is
        ' rebuilt before it opens.
        Me.ContextMenu_Add.Show(pos, ToolStripDropDownDirection.BelowLeft)
    End Sub

    ''' <summary>
    ''' Enables each list command for the current selection: edit needs exactly one row, and remove
    ''' and both visibility commands need at least one. All of them also need the same permission
    ''' chain as RefreshButtonsIntern.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening
        Dim bCanEdit As Boolean = True

        If ArtNode Is Nothing Then
            bCanEdit = False
        Else
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then bCanEdit = False
            If bCanEdit Then bCanEdit = Me.ReferenzEditor.Arten_CanEdit(ArtNode)
            If bCanEdit Then bCanEdit = Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland)
        End If

        ' The items are found by the string keys given in ContextMenu_Init.
        _ContextMenu_List.Items.Item(cCMenu_EditDetail.ToString).Enabled = ((GridGroupingEx.Table.SelectedRecords.Count = 1) And bCanEdit)
        _ContextMenu_List.Items.Item(cCMenu_RemoveDetails.ToString).Enabled = ((GridGroupingEx.Table.SelectedRecords.Count > 0) And bCanEdit)
        _ContextMenu_List.Items.Item(cCMenu_Visible_Off.ToString).Enabled = ((GridGroupingEx.Table.SelectedRecords.Count > 0) And bCanEdit)
        _ContextMenu_List.Items.Item(cCMenu_Visible_On.ToString).Enabled = ((GridGroupingEx.Table.SelectedRecords.Count > 0) And bCanEdit)

    End Sub

    ''' <summary>
    ''' The clicked cell's position and value are not used; the edit works on the current selection.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Me.RemoveSelectedItems()
    End Sub

    ''' <summary>
    ''' Publishes all synchronisable detail rows of this species, state and group. It refuses
    ''' species with a negative ID_Art and asks for confirmation first. It then sends the row IDs in
    ''' batches and reloads the grid. Errors are rethrown with a German message, and the busy state
    ''' started here is ended in Finally.
    ''' </summary>
    Private Sub CommitData()
        Dim ListRepID_Ref As List(Of Integer)
        Dim ListIDs As New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Exit Sub
            If Me.ReferenzEditor.Arten_CanEdit(ArtNode) = False Then Exit Sub
            If Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

            ' A negative ID_Art is treated as a species that is not yet published, so its details
            ' cannot be published either.
            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst veröffentlicht werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            ' Only an explicit Yes in the task dialog continues.
            If Standard.Components.clsGlobalFunctions.ShowTaskDialog2(CType(_App.System, clsApplication_System).MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", Standard.Components.clsGlobalFunctions.AKTaskDialogMainIcon.Warning, "Möchten Sie Ihre Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No, "", 150) <> Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            _App.BusyStart("ReferenzCommitData")

            ' Selects the species details table as the editor's list table, whose TableName and
            ' KeyFieldName are used by the next two calls.
            ReferenzEditor.Do_SetList(eTables.tblArtenDetails, 0, 0)
            ' The filter restricts to this species and state, and to detail types of the current
            ' group through the subquery on tblArtenDetailTyp.
            ListRepID_Ref = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & CStr(ArtNode.ID_Art) & " AND ID_Bundesland=" & CStr(CInt(Me.ID_Bundesland)) & " AND ID_Referenz IN (SELECT ID_Referenz FROM tblArtenDetailTyp WHERE ID_ArtenDetailGruppe=" & Me.ID_ArtenDetailGruppe & ")")

            For i As Integer = 0 To ListRepID_Ref.Count - 1
                ListIDs.Add(ListRepID_Ref.Item(i))
                ' A batch is sent when it holds 51 IDs or at the last ID: 120 IDs go out as 51, 51
                ' and 18. With no IDs the loop does not run and nothing is sent.
                If ListIDs.Count > 50 Or i = ListRepID_Ref.Count - 1 Then
                    ReferenzEditor.Do_SendData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, ListIDs, False)
                    ListIDs.Clear()
                End If
            Next

            ' Reloads so that the Flag_Sync colouring in the grid reflects the new state.
            RefreshData()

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
    ''' Mirrors CommitData, but calls Do_UpdateData to revert the same set of rows and uses a plain
    ''' Yes/No question for confirmation. It keeps the same batching, filter and busy handling.
    ''' </summary>
    Private Sub CancelData()
        Dim ListRepID_Ref As List(Of Integer)
        Dim ListIDs As New List(Of Integer)

        Try
            If ArtNode.ID_TaxaStatus = eTaxaStatus.TaxaUngueltig Then Exit Sub
            If Me.ReferenzEditor.Arten_CanEdit(ArtNode) = False Then Exit Sub
            If Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) = False Then Exit Sub

            If ArtNode.ID_Art < 0 Then
                MessageBox.Show("Die Änderungen können erst zurückgesetzt werden, wenn die betreffende Art veröffentlicht wurde.", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If MessageBox.Show("Möchten Sie Ihre Änderungen wirklich zurücksetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            _App.BusyStart("ReferenzCancelData")

            ' Must run before the query below, which reads the list table's name and key field.
            ReferenzEditor.Do_SetList(eTables.tblArtenDetails, 0, 0)
            ListRepID_Ref = ReferenzEditor.DataBase_GetSyncIDValues(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, "ID_Art=" & CStr(ArtNode.ID_Art) & " AND ID_Bundesland=" & CStr(CInt(Me.ID_Bundesland)) & " AND ID_Referenz IN (SELECT ID_Referenz FROM tblArtenDetailTyp WHERE ID_ArtenDetailGruppe=" & Me.ID_ArtenDetailGruppe & ")")

            For i As Integer = 0 To ListRepID_Ref.Count - 1
                ListIDs.Add(ListRepID_Ref.Item(i))
                ' Uses the same batch rule as CommitData: 51 IDs per call plus a final partial
                ' batch.
                If ListIDs.Count > 50 Or i = ListRepID_Ref.Count - 1 Then
                    ReferenzEditor.Do_UpdateData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, ListIDs)
                    ListIDs.Clear()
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
            ' The busy key matches the one passed to BusyStart above.
            _App.BusyEnd("ReferenzCancelData")
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.CancelData()
    End Sub
    Private Sub cmdCommit_Click(sender As Object, e As EventArgs) Handles cmdCommit.Click
        Me.CommitData()
    End Sub

    ''' <summary>
    ''' Rows whose Flag_Sync is false or null are drawn in red, which marks the rows that commit and
    ''' revert would act on. Only record field cells are styled, and the existing format is written
    ''' back unchanged.
    ''' </summary>
    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        Dim rec As GridRecord

        Dim ForeColor As Color = e.Style.TextColor
        Dim Format As String = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        ' Header, caption and other non-record cells keep their default style.
        If e.TableCellIdentity.TableCellType <> GridTableCellType.RecordFieldCell And e.TableCellIdentity.TableCellType <> GridTableCellType.AlternateRecordFieldCell Then Exit Sub

        rec = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If rec Is Nothing Then Exit Sub

        If CBool(Standard.Components.clsGlobalFunctions.NZ(rec("Flag_Sync"), 0)) = False Then
            ForeColor = Color.Red
        End If

        e.Style.TextColor = ForeColor

        e.Style.WrapText = False
        e.Style.Format = Format
        ' Marks the style as set by this handler.
        e.Handled = True

    End Sub

    Private Sub cmdShowLogs_Click(sender As Object, e As EventArgs) Handles cmdShowLogs.Click
        ' Detail ID 0 is passed, and the log is filtered by species, state and group.
        Dim dt As System.Data.DataTable = ReferenzEditor.Server_GetLogDataArtenDetails(_ArtNode.ID_Art, Me.ID_Bundesland, 0, Me.ID_ArtenDetailGruppe)
        ' The heading reuses the header text set in RefreshButtonsIntern, and the last argument is
        ' the text for an empty log.
        RaiseEvent ShowLogs(dt, "Änderungsprotokoll: " & Me.Header.Values.Heading, "Für diese Bundesland-Details sind keine Änderungen vorhanden.")
    End Sub
End Class
