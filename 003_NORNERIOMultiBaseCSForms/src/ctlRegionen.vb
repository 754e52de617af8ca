' Hosts a region tree (Regionen_Tree) and a region detail grid (Regionen_Details) in a split
' container, and routes the tree's add, edit, delete and selection events to dialogs for those
' actions. The Application property must be set first; Init, Init_Tree and the property getters
' return early or do nothing until it is set. A single reused frmEditRegion raises Region_AddNew
' and Region_Edit events. Those handlers refresh tree nodes, record the last edited region and
' discard the cached search form so it is rebuilt with current data. Wait-bar and selection events
' from the tree are passed straight on to the host.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms

Public Class ctlRegionen

#Region "Private Consts"
    ''' <summary>
    ''' Registry section name under which this control's settings, such as IsShowDetails, are stored
    ''' together with the application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlRegionen"
#End Region


#Region "Private Propertys"
    Private _App As clsApplication = Nothing
    Private _ListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = Nothing
    ''' <summary>
    ''' Set by the edit dialog's event handlers; compared with the dialog's region after it closes
    ''' to decide whether the search form must be reset again.
    ''' </summary>
    Private _GUID_Region_Last_Edited As String = ""
    ''' <summary>
    ''' Keeps Init_Tree from rebuilding the tree on every Init; the Application setter clears it so
    ''' a new application gets a fresh tree.
    ''' </summary>
    Private _TreeInit As Boolean = False

#End Region

#Region "Private Component"
    Private WithEvents _Progress As frmProgress
    ''' <summary>
    ''' One dialog instance serves both adding and editing; it is retargeted through GUID_Region and
    ''' GUID_Parent instead of being recreated.
    ''' </summary>
    Private WithEvents _EditRegion As frmEditRegion = Nothing

#End Region

#Region "Events"
    Public Event SearchBeobachtungen(ByVal GUIDs_Regionen As String)
    Public Event SelectionChanged()
    Public Event ShowWaitBar(ByVal Caption As String)
    Public Event CloseWaitBar()

#End Region

#Region "Propertys"
    Private ReadOnly Property ListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Get
            Try
                ' The search form is built once and cached. ResetListSearch disposes it and
                ' refreshes the spatial units' dataset, so the next access rebuilds it with current
                ' data.
                If _ListSearch Is Nothing Then
                    _ListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
                    With _ListSearch
                        _App.NetObjects.Functions.SetStyle_ListSearch(_ListSearch, _App)
                        .SelectionBackColor = _App.System.SelectionColor
                        .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                        .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                        ' Uses the administrative units dataset, which is the same dataset type
                        ' that ResetListSearch refreshes before the form is rebuilt.
                        .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                        .FilterComboField = "Regiontyp"
                        .FilterFieldCaption = "Regiontyp"
                        ' With GUID_Region as the index column, SelectedValues returns region
                        ' GUIDs, which SearchRegion passes directly to SelectRegion.
                        .IndexColumn = "GUID_Region"
                        .HeaderTitle = "Räumliche Einheit suchen"
                        .Text = "MultiBaseCS"
                        .ExcludeSearchColumns.Clear()
                        .ExcludeSearchColumns.Add("GUID_Region")
                        .ExcludeSearchColumns.Add("GUID_Parent")
                        .ExcludeSearchColumns.Add("Flag_Visible")
                        .ExcludeSearchColumns.Add("Flag_Valid")
                        .ExcludeSearchColumns.Add("ID_Regiontyp")
                        .ExcludeSearchColumns.Add("STDTableRow")
                        .ShowIndexColumn = False
                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Region")
                        .VisibleColumns.Add("Kuerzel")
                        .VisibleColumns.Add("Regiontyp")
                        .VisibleColumns.Add("Euring")
                        .ColumnCaptions.Add("Region", "Räumliche Einheit")
                        .ColumnCaptions.Add("Kuerzel", "Kürzel")
                        .MultiSelect = False
                    End With
                End If
            Catch ex As Exception
                ' A form that fails during setup is disposed and the field is cleared, so the next
                ' access starts over instead of returning a half-configured form; the exception is
                ' then rethrown to the caller.
                _ListSearch?.Dispose()
                _ListSearch = Nothing
                Throw
            End Try
            Return _ListSearch
        End Get
    End Property
    ''' <summary>
    ''' Pass-through to the tree; assigning a GUID selects that region's node.
    ''' </summary>
    Public Property GUID_SelectedRegion() As String
        Get
            Return Regionen_Tree.GUID_Region_Selected
        End Get
        Set(ByVal value As String)
            Regionen_Tree.GUID_Region_Selected = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as the string "0" or "1" and converted to Boolean on read, with "0" as the default.
    ''' Without an application the getter returns False and the setter does nothing.
    ''' </summary>
    Public Property IsShowDetails() As Boolean
        Get
            If (_App Is Nothing) Then Return False
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", "0")
        End Get
        Set(ByVal value As Boolean)
            If (_App Is Nothing) Then Return
            If (value) Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", "1")
            Else
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", "0")
            End If
            ' Applies the new setting at once by collapsing or showing the details panel.
            RefreshDesign()
        End Set
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so the previous application stays in place.
            If (value Is Nothing) Then Return
            _App = value
            Me.Regionen_Tree.Application = _App
            Me.Regionen_Details.Application = _App

            ' The cached edit dialog was built with the old application, so it is dropped.
            ' Clearing _TreeInit makes the next Init rebuild the tree.
            _EditRegion?.Dispose()
            _EditRegion = Nothing
            _TreeInit = False
        End Set
    End Property
    Public ReadOnly Property hWnd As Integer
        Get
            Return Me.Handle
        End Get
    End Property
    Public ReadOnly Property List_NumFilteredRows As Integer
        Get
            Return Me.Regionen_Tree.NumRows
        End Get
    End Property
    Public ReadOnly Property List_NumRows As Integer
        Get
            Return Me.Regionen_Tree.NumRows
        End Get
    End Property
    Public ReadOnly Property List_NumSelected As Integer
        Get
            Return Me.Regionen_Tree.NumSelected
        End Get
    End Property
    ''' <summary>
    ''' Joins the selected GUIDs with commas, for example A, B and C give "A,B,C"; with no selection
    ''' the result is an empty string.
    ''' </summary>
    Public ReadOnly Property Tree_SelectedValues_GUID_Region As String
        Get
            Dim GUIDs As New System.Text.StringBuilder
            Dim Items As List(Of String)

            Items = Me.Regionen_Tree.ListView_SelectedGUID_Region(True)
            For Each item In Items
                ' The first item is appended without a comma, and each following item gets a
                ' leading one.
                If (GUIDs.ToString.Trim = "") Then
                    GUIDs.Append(item)
                Else
                    GUIDs.Append("," & item)
                End If
            Next

            Return GUIDs.ToString
        End Get
    End Property
#End Region

#Region "Init Form"

    Public Sub Clear()
        Regionen_Tree.Clear()
    End Sub
    ''' <summary>
    ''' Also runs on Load, where it returns early if no application or database connection exists
    ''' yet. Force rebuilds the tree even if it was already initialised.
    ''' </summary>
    Public Sub Init(Optional Force As Boolean = False)
        If (_App Is Nothing) Then Return
        If (_App.Database.OLEDBConnection Is Nothing) Then Return


        Init_Tree(Force)
        ' A forced call has just cleared and reinitialised the tree, so the list is only updated
        ' on normal calls.
        If (Force = False) Then Regionen_Tree.UpdateList()

        RefreshDesign()
    End Sub
    ''' <summary>
    ''' When details are shown, the grid is loaded for the currently selected region; otherwise the
    ''' details panel is collapsed.
    ''' </summary>
    Public Sub RefreshDesign()
        If (IsShowDetails = True) Then
            KryptonSplitContainer.Panel2Collapsed = False
            Regionen_Details.GUID_Region = Regionen_Tree.GUID_Region_Selected
            Regionen_Details.RefreshGrid(True, False)
        Else
            KryptonSplitContainer.Panel2Collapsed = True
        End If
    End Sub
    Public Sub Init_Tree(Optional Force As Boolean = False)
        If (_TreeInit = True And Force = False) Then Return
        If (_App Is Nothing) Then Return
        If (_App.Database.OLEDBConnection Is Nothing) Then Return

        With Regionen_Tree
            .Clear()
            .TreeView_Init()
        End With
        _TreeInit = True
    End Sub
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Expects the Application property to be set. Accessing ListSearch builds the search form on
    ''' first use.
    ''' </summary>
    Public Sub SearchRegion()
        Dim GUID_Region As String = ""

        If (_App.Database.OLEDBConnection Is Nothing) Then Return

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If (ListSearch.ShowDialog() = DialogResult.OK) Then
            ' A region is selected only when the dialog returns OK with exactly one value.
            If (ListSearch.SelectedValues.Count = 1) Then
                GUID_Region = ListSearch.SelectedValues(0).ToString
            End If
        End If

        If (GUID_Region.Trim <> "") Then SelectRegion(GUID_Region)

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub
    Public Sub SelectAll()
        Regionen_Tree.SelectAll()
    End Sub
    Public Sub SelectRegion(ByVal GUID_Region As String)
        Me.Regionen_Tree.GUID_Region_Selected = GUID_Region
    End Sub

#End Region


#Region "Form Events"

    Private Sub frmRegionen_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Init()
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' The assistant form is created before any checks, so every return path below disposes it.
    ''' </summary>
    Private Sub DeleteRegionIntern(ByVal GUID_Region As String)
        Dim frmAssi As New Assistents.frmAssiDeleteItem(_App)
        Dim Region As New clsRegion(_App, GUID_Region)
        Dim Message As String = ""

        If (GUID_Region.Trim = "") Then
            frmAssi.Dispose()
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' CanDelete fills Message with the reason when deletion is refused, and that reason is
        ' shown to the user.
        If (Region.CanDelete(Message) = False) Then
            MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            frmAssi.Dispose()
            Return
        End If

        ' A region with no recorded use is deleted directly with an empty replacement. A region in
        ' use is handed to the assistant, which asks for a replacement region.
        If (Region.UseStatus.Sum = 0) Then
            If (Region.Delete("") = True) Then
                Regionen_Tree.DeleteItem(GUID_Region)
            End If

        Else
            frmAssi.AddDeleteItem(Region)
        End If

        ' This is true only when the region was added in the branch above; a direct delete skips
        ' the dialog.
        If (frmAssi.CountDeleteItems > 0) Then
            With frmAssi
                If (.ShowDialog() = DialogResult.OK) Then
                    ' The replacement GUID chosen in the assistant is passed to Delete, and the
                    ' tree node is removed only if Delete succeeds.
                    If (Region.Delete(frmAssi.GUID_Replace) = True) Then
                        Regionen_Tree.DeleteItem(GUID_Region)
                    End If
                End If
            End With
        End If
        frmAssi.Dispose()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Releases the cached dialogs and the tree before the base control.
    ''' </summary>
    Public Overloads Sub Dispose()
        ' Ressourcen freigeben, wenn die Komponente entfernt wird
        _EditRegion?.Dispose()
        _EditRegion = Nothing

        Regionen_Tree?.Dispose()

        _ListSearch?.Dispose()
        _ListSearch = Nothing

        MyBase.Dispose()
    End Sub
#End Region

#Region "Regionen_Tree Events"
    Private Sub Regionen_Tree_DeleteRegion(ByVal GUID_Region As String) Handles Regionen_Tree.DeleteRegion
        DeleteRegionIntern(GUID_Region)
    End Sub
    Private Sub Regionen_Tree_RegionRenamed(ByVal GUID_Region As String) Handles Regionen_Tree.RegionRenamed
        ResetListSearch()
    End Sub
    ''' <summary>
    ''' The detail grid follows the tree selection even while its panel is collapsed.
    ''' </summary>
    Private Sub Regionen_Tree_RegionSelected() Handles Regionen_Tree.RegionSelected
        Regionen_Details.GUID_Region = Regionen_Tree.GUID_Region_Selected
        Regionen_Details.RefreshGrid(True, False)
    End Sub
    Public Sub AddNewRegion()
        ' The new region is created under the tree's ListView_LoadedGUID.
        AddNewRegionIntern(Regionen_Tree.ListView_LoadedGUID)
    End Sub
    Public Sub EditRegion()
        EditRegionIntern(GUID_SelectedRegion)
    End Sub
    Public Sub DeleteRegion()
        Me.DeleteRegionIntern(GUID_SelectedRegion)
    End Sub
    Private Sub EditRegionIntern(ByVal GUID_Region As String)
        If (GUID_Region.Trim = "") Then Return

        ' Both sides are normalised with FormatGUID_Std, so differences in GUID formatting do not
        ' affect the comparisons below.
        Dim gid_region As String = FormatGUID_Std(GUID_Region)

        ' Neither of these two fixed regions is ever opened for editing.
        If (gid_region = FormatGUID_Std("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}")) Then Return
        If (gid_region = FormatGUID_Std("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}")) Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        If (_EditRegion Is Nothing) Then
            _EditRegion = New frmEditRegion(_App, GUID_Region)
        Else
            _EditRegion.GUID_Region = GUID_Region
        End If

        ' On cancel the wait cursor is reset and no search-form reset takes place.
        If (_EditRegion.ShowDialog() <> DialogResult.OK) Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Return
        End If


        ' If the dialog raised Region_Edit for this region, its handler already recorded it as
        ' last edited and reset the search form; this call resets it once more after the dialog
        ' has closed.
        If (GUID_Equal(_EditRegion.GUID_Region, _GUID_Region_Last_Edited)) Then
            ResetListSearch()
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Disposes the cached search form and refreshes its dataset, so the next ListSearch access
    ''' rebuilds the form with current names and types.
    ''' </summary>
    Private Sub ResetListSearch()
        _ListSearch?.Dispose()
        _ListSearch = Nothing
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten)
    End Sub
    Private Sub Regionen_Tree_EditRegion(GUID_Region As String) Handles Regionen_Tree.EditRegion
        EditRegionIntern(GUID_Region)
    End Sub
    Private Sub Regionen_Tree_NewRegion(GUID_Parent As String) Handles Regionen_Tree.NewRegion
        AddNewRegionIntern(GUID_Parent)
    End Sub
    Private Sub AddNewRegionIntern(ByVal GUID_Parent As String)
        If (GUID_Parent.Trim = "") Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' A reused dialog is switched to new-region mode by clearing GUID_Region, then given the
        ' parent and the current user.
        If (_EditRegion Is Nothing) Then
            _EditRegion = New frmEditRegion(_App, GUID_Parent, _App.User.GUID_User)
        Else
            _EditRegion.GUID_Region = ""
            _EditRegion.GUID_Parent = GUID_Parent
            _EditRegion.oRegion.GUID_User = _App.User.GUID_User
        End If

        ' The dialog result is ignored, so the check below runs whether the user confirmed or
        ' cancelled.
        _EditRegion.ShowDialog()

        If (GUID_Equal(_EditRegion.GUID_Region, Me._GUID_Region_Last_Edited)) Then
            ResetListSearch()
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Regionen_Tree_SearchBeobachtungen(GUIDs_Regionen As List(Of String)) Handles Regionen_Tree.SearchBeobachtungen

    End Sub

    ''' <summary>
    ''' Refreshes both the parent node and the new node in the tree, remembers the new region and
    ''' discards the cached search form.
    ''' </summary>
    Private Sub _EditOrt_Ort_AddNew(GUID_Region As String, GUID_Parent As String) Handles _EditRegion.Region_AddNew
        Regionen_Tree.UpdateItem(GUID_Parent)
        Regionen_Tree.UpdateItem(GUID_Region)
        _GUID_Region_Last_Edited = GUID_Region
        ResetListSearch()
    End Sub
    ''' <summary>
    ''' Refreshes the edited node, records it as last edited and discards the cached search form.
    ''' </summary>
    Private Sub _EditOrt_Ort_Edit(GUID_Region As String) Handles _EditRegion.Region_Edit
        Regionen_Tree.UpdateItem(GUID_Region)
        Regionen_Tree.UpdateItem(GUID_Region)
        _GUID_Region_Last_Edited = GUID_Region
        ResetListSearch()
    End Sub
    ''' <summary>
    ''' The tree's selection, wait-bar and close events are raised unchanged to the host.
    ''' </summary>
    Private Sub Regionen_Tree_SelectionChanged() Handles Regionen_Tree.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub
    Private Sub Regionen_Tree_ShowWaitBar(ByVal Caption As String) Handles Regionen_Tree.ShowWaitBar
        RaiseEvent ShowWaitBar(Caption)
    End Sub
    Private Sub Regionen_Tree_CloseWaitBar() Handles Regionen_Tree.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub
#End Region

End Class
