''' <summary>
''' A dialog that lists locked items for one entity type at a time (observers, observations,
''' location areas, sources) and lets the user mark selected rows as unlocked or locked again,
''' without writing anything to the database. RefreshList loads the current entity's table from
''' LockItems into the grid, then restores the visible columns, their order, widths and sort from
''' registry settings stored under cRegistryName. The context menu handler records the user's
''' choices per entity in _Hashtable_Unlocked_Items, and QueryCellStyleInfo reads that table to draw
''' a different lock icon. Callers read the result through GUIDs_Disable_LockStatus, which, for
''' observations, also adds locked observations at unlocked locations. _LoadingInProgress stops the
''' layout-saving handlers from writing to the registry while the grid is being rebuilt.
''' </summary>
Public Class frmLockedItems
    ''' <summary>
    ''' Registry section name. Column selection, position, width and sort keys are stored under it
    ''' with the entity number appended, for example "Columns_" plus the entity's integer value.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmLockedItems"
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    ''' <summary>
    ''' A single column selection dialog is created on first use and reused afterwards. Its
    ''' ApplyButtonClick event is handled by _ColSelection_ApplyButtonClick.
    ''' </summary>
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    ''' <summary>
    ''' The entity shown in the grid. It starts as Observations, which matches the value
    ''' frmLockedItems_Shown puts into cboEntity.
    ''' </summary>
    Private _ID_Entity As BaseClasses.clsEnums.eLockEntity = BaseClasses.clsEnums.eLockEntity.Observations
    Private _DataTable As DataTable
    ''' <summary>
    ''' Entries have the form "ColumnName|direction", where direction is the ListSortDirection as an
    ''' integer. SortedColumns_Changed fills it and ApplySortedColumnsToGrid reads it.
    ''' </summary>
    Private _SortedColumns As New List(Of String)
    ''' <summary>
    ''' Keyed by field name. Filled by SetVisibleColumns and read by ApplyVisibleColumnsToGrid.
    ''' </summary>
    Private _VisibleFields As New Collection
    Private _ExcludeColumns As New Collection
    ''' <summary>
    ''' Maps each lock entity to a List(Of String) of GUIDs, normalized with FormatGUID_Std, that
    ''' the user marked as unlocked in this dialog. It lives only in memory for the lifetime of the
    ''' form.
    ''' </summary>
    Private _Hashtable_Unlocked_Items As New Hashtable
    ''' <summary>
    ''' Holds the user's single answer to the prompt in Check_Disable_Lock_Geometrie. Nothing in
    ''' this class resets it once it leaves Unknown, so the answer holds for every later location in
    ''' the same form instance.
    ''' </summary>
    Private _Unlock_Child_Items As eUnlockChildItems = eUnlockChildItems.Unknown
    ''' <summary>
    ''' While True, VisibleColumns_Changed, SortedColumns_Changed and TableControlResizingColumns
    ''' return early, so changes made by code are not saved as user layout.
    ''' </summary>
    Private _LoadingInProgress As Boolean = False
    ''' <summary>
    ''' Text of the cell last right-clicked, set in GridGroupingControl_TableControlMouseDown and
    ''' put on the clipboard by the Copy menu entry.
    ''' </summary>
    Private _LastContextMenuValue As String
    ''' <summary>
    ''' Menu command ids. Each is passed to AddToolStripMenuItem in CreateContextMenu and compared
    ''' with the clicked item's Tag in Menu_Clicked, so the values must stay unique.
    ''' </summary>
    Private Const cCMenu_ShowColumnSelector As Integer = 200001
    Private Const cCMenu_EnableLock As Integer = 200002
    Private Const cCMenu_DisableLock As Integer = 200003
    Private Const cCMenu_CopyValue As Integer = 200004

    ''' <summary>
    ''' Tri-state answer to the question of whether to unlock dependent observations. Unknown means
    ''' the user has not been asked yet.
    ''' </summary>
    Public Enum eUnlockChildItems
        Unknown = 0
        Unlock = 1
        Lock = 2
    End Enum

    Property Application As New BaseClasses.clsApplication
    ReadOnly Property Unlock_Child_Items As eUnlockChildItems
        Get
            Return _Unlock_Child_Items
        End Get
    End Property
    Property ID_Entity As BaseClasses.clsEnums.eLockEntity
        Get
            Return _ID_Entity
        End Get
        Set(value As BaseClasses.clsEnums.eLockEntity)
            If _ID_Entity = value Then Exit Property
            _ID_Entity = value
            RefreshList()
        End Set
    End Property

    ''' <summary>
    ''' The parameter ID_Entity hides the form's ID_Entity property inside this getter, so the
    ''' entity asked for is used, not the one shown. When a list already exists for that entity, the
    ''' list stored in the hashtable is returned and extended in place, so added child GUIDs stay in
    ''' the stored list after the call.
    ''' </summary>
    Default ReadOnly Property GUIDs_Disable_LockStatus(ID_Entity As BaseClasses.clsEnums.eLockEntity) As List(Of String)
        'Gibt die Liste der gesperrten GUIDs eines bestimmten Typs zurück, die als entsperrt markiert wurde
        Get
            Dim sb As New System.Text.StringBuilder
            Dim LockedItems As List(Of String)
            Dim sql As String
            Dim Value As String
            Dim ds As DataSet

            If _Hashtable_Unlocked_Items.ContainsKey(ID_Entity) Then
                LockedItems = _Hashtable_Unlocked_Items(ID_Entity)
            Else
                LockedItems = New List(Of String)
            End If

            ' Only for observations, and only after the user agreed to unlock dependents. The
            ' observations attached to every unlocked location are then added to the result.
            If _Unlock_Child_Items = eUnlockChildItems.Unlock And ID_Entity = BaseClasses.clsEnums.eLockEntity.Observations Then

                'Sperrschutz auch für alle abhängigen Beobachtungen deaktivieren
                Dim sLocationList As List(Of String)
                Dim sLocation As String

                If _Hashtable_Unlocked_Items.ContainsKey(BaseClasses.clsEnums.eLockEntity.LocationAreas) Then
                    sLocationList = _Hashtable_Unlocked_Items(BaseClasses.clsEnums.eLockEntity.LocationAreas)
                Else
                    sLocationList = New List(Of String)
                End If

                sb.Clear()

                ' Location GUIDs are collected into a comma-separated IN list and sent in batches.
                ' A batch is sent once the text grows past MaxQueryLength, or at the last entry.
                ' For example, three short location GUIDs give a single pair of queries at i = 2,
                ' after which the builder is cleared for the next batch.
                For i = 0 To sLocationList.Count - 1
                    sLocation = sLocationList(i)
                    If sLocation.Trim = "" Then
                        ' A blank last entry still sends the batch collected before it.
                        If i < sLocationList.Count - 1 OrElse sb.Length = 0 Then Continue For
                    ElseIf sb.ToString.Trim = "" Then
                        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sLocationList(i), Application.Database.OLEDBConnection, ",", True))
                    Else
                        sb.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sLocationList(i), Application.Database.OLEDBConnection, ",", True))
                    End If

                    If sb.Length > Application.Database.MaxQueryLength Or i = sLocationList.Count - 1 Then

                        'Sammeln aller abhängigen Beobachtungen
                        sql = "SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN " &
                              "(SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort IN (" & sb.ToString & ")) " &
                              "AND tblLockStatus.ID_LockType > 0"

                        ' Observations are looked up in both tblDaten and tblTrash, so locked
                        ' items in the trash are unlocked along with live data. Only rows with
                        ' ID_LockType > 0, meaning actually locked, are returned.
                        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sql, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                        If ds.Tables(0).Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables(0).Rows
                                Value = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Item"), ""))
                                If Value.Trim = "" Then
                                Else
                                    ' Values are normalized with FormatGUID_Std before the
                                    ' duplicate check, so the same GUID in a different letter case
                                    ' or format is added only once, and it matches the form used
                                    ' in Menu_Clicked.
                                    Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value)
                                    If LockedItems.Contains(Value) Then
                                    Else
                                        LockedItems.Add(Value)
                                    End If
                                End If
                            Next
                        End If

                        sql = "SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN " &
                              "(SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort IN (" & sb.ToString & ")) " &
                              "AND tblLockStatus.ID_LockType > 0"

                        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sql, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                        If ds.Tables(0).Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables(0).Rows
                                Value = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Item"), ""))
                                If Value.Trim = "" Then
                                Else
                                    Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Value)
                                    If LockedItems.Contains(Value) Then
                                    Else
                                        LockedItems.Add(Value)
                                    End If
                                End If
                            Next
                        End If

                        ' The builder is cleared after each batch so the next location starts a
                        ' new IN list. Because of this, the length test at the batch check
                        ' measures only the current batch.
                        sb.Clear()
                    End If
                Next

            End If

            Return LockedItems

        End Get
    End Property
    ''' <summary>
    ''' Reads the same list as GUIDs_Disable_LockStatus, including child observations, so calling it
    ''' for Observations can also run the dependent-observation queries. For example, the list
    ''' ["A","B"] with the default separator gives "A|B", and an empty list gives "".
    ''' </summary>
    ReadOnly Property GUIDs_Disable_LockStatus_String(ID_Entity As BaseClasses.clsEnums.eLockEntity, Optional Seperator As String = "|") As String
        'Gibt die Liste der gesperrten GUIDs eines bestimmten Typs als String wieder. 
        'Die gesperrten GUIDs werden durch den angegebenen Seperator voneinander getrennt
        Get
            Dim sb As New System.Text.StringBuilder
            Dim LockedItems As List(Of String)

            LockedItems = GUIDs_Disable_LockStatus(ID_Entity)

            For Each GUID As String In LockedItems
                If sb.ToString.Trim = "" Then
                    sb.Append(GUID)
                Else
                    sb.Append(Seperator & GUID)
                End If
            Next

            Return sb.ToString

        End Get
    End Property

    ''' <summary>
    ''' All four GUID lists held by LockItems are cleared first, so each new dialog starts with no
    ''' GUIDs carried over from an earlier use. Callers must add GUIDs after construction, not
    ''' before.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Alle GUIDs löschen.
        Application.NetObjects.LockItems.Clear_GUID_Items(BaseClasses.clsEnums.eLockEntity.Observations)
        Application.NetObjects.LockItems.Clear_GUID_Items(BaseClasses.clsEnums.eLockEntity.LocationAreas)
        Application.NetObjects.LockItems.Clear_GUID_Items(BaseClasses.clsEnums.eLockEntity.Observers)
        Application.NetObjects.LockItems.Clear_GUID_Items(BaseClasses.clsEnums.eLockEntity.Sources)

        With SimpleFilterBar
            .HeaderDescription = " "
            .HeaderTitle = "Suchen"
            .BackgroundColor = Color.White
        End With

    End Sub


    ''' <summary>
    ''' This and the following wrapper methods pass straight through to
    ''' Application.NetObjects.LockItems and return its result unchanged.
    ''' </summary>
    Public Function GUIDs_Add(ID_Entity As BaseClasses.clsEnums.eLockEntity, GUIDs As List(Of String)) As Boolean
        Return Application.NetObjects.LockItems.Add_GUIDs_Item(ID_Entity, GUIDs)
    End Function
    Public Function GUIDs_Add(ID_Entity As BaseClasses.clsEnums.eLockEntity, GUIDs As BaseClasses.clsGUIDCollection) As Boolean
        Return Application.NetObjects.LockItems.Add_GUIDs_Item(ID_Entity, GUIDs)
    End Function
    Public Function GUID_Add(ID_Entity As BaseClasses.clsEnums.eLockEntity, GUID As String) As Boolean
        Return Application.NetObjects.LockItems.Add_GUID_Item(ID_Entity, GUID)
    End Function
    Public Function GUID_Remove(ID_Entity As BaseClasses.clsEnums.eLockEntity, GUID As String) As Boolean
        Return Application.NetObjects.LockItems.Remove_GUID_Item(ID_Entity, GUID)
    End Function
    Public Function GUIDs_Clear(ID_Entity As BaseClasses.clsEnums.eLockEntity) As Boolean
        Return Application.NetObjects.LockItems.Clear_GUID_Items(ID_Entity)
    End Function

    ''' <summary>
    ''' The column change handlers are attached here rather than through Handles because they are
    ''' events of the grid's TableDescriptor collections. Both handlers save the layout to the
    ''' registry.
    ''' </summary>
    Private Sub frmLockedItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        GridGroupingControl.AllowOptimizeLoadTime = True
        AddHandler GridGroupingControl.TableDescriptor.VisibleColumns.Changed, AddressOf VisibleColumns_Changed
        AddHandler GridGroupingControl.TableDescriptor.SortedColumns.Changed, AddressOf SortedColumns_Changed

    End Sub

    ''' <summary>
    ''' Setting Value to Observations matches the default _ID_Entity. If this raises ValueChanged,
    ''' cboEntity_ValueChanged finds no change and exits, so the grid is loaded once, by the
    ''' RefreshList call below.
    ''' </summary>
    Private Sub frmLockedItems_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        With cboEntity
            .Clear()

            .AddItem(CInt(BaseClasses.clsEnums.eLockEntity.Observers), "Beobachter", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eLockEntity.Observations), "Beobachtungen/Papierkorb", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eLockEntity.Sources), "Herkunft", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eLockEntity.LocationAreas), "Orte und Gebiete", "", Nothing)
            .Value = BaseClasses.clsEnums.eLockEntity.Observations

        End With

        RefreshList()

    End Sub

    ''' <summary>
    ''' Calls Items_Remove_GUIDs_UnLocked on LockItems for each of the four entity types, one after
    ''' another.
    ''' </summary>
    Public Sub Remove_Unlocked_Items()
        Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(BaseClasses.clsEnums.eLockEntity.Observations)
        Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(BaseClasses.clsEnums.eLockEntity.LocationAreas)
        Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(BaseClasses.clsEnums.eLockEntity.Observers)
        Application.NetObjects.LockItems.Items_Remove_GUIDs_UnLocked(BaseClasses.clsEnums.eLockEntity.Sources)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for _ID_Entity. The order matters: the visible column set is computed, the
    ''' data is bound and styled, then the saved visibility, position, width and sort are reapplied,
    ''' and last the filter bar is rebound. Nothing happens without a database connection.
    ''' </summary>
    Public Sub RefreshList()
        Dim MD_OBJ As BaseClasses.clsMasterData

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub

        _LoadingInProgress = True
        GridGroupingControl.BeginUpdate()


        ' Runs only the first time. The grid is bound to _DataTable later in this method, so
        ' DataSource is no longer Nothing on later calls.
        If GridGroupingControl.DataSource Is Nothing Then
            'Das Control nur 1 Mal initialisieren
            MD_OBJ = New BaseClasses.clsMasterData(Application)
            MD_OBJ.Type = BaseClasses.clsEnums.eMasterData.tblDaten
            GridGroupingControl.DataSource = MD_OBJ.Dataset.Tables(0)
            GridGroupingControl.DataSource = Nothing
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        ' Must run before the columns are applied further down, because it fills _VisibleFields
        ' and _ExcludeColumns from the registry for the current entity.
        SetVisibleColumns()

        _DataTable = Application.NetObjects.LockItems.DataTable(_ID_Entity)
        With GridGroupingControl
            .TableModel.TableStyle.Font.Facename = "Arial"
            .TableModel.TableStyle.TextColor = Color.Black

            .TableModel.Options.ShowCurrentCellBorderBehavior =
            Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
            .TableModel.ReadOnly = True

            .TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left
            .TableModel.Options.ActivateCurrentCellBehavior = Syncfusion.Windows.Forms.Grid.GridCellActivateAction.None
            GridGroupingControl.DataSource = Nothing
            GridGroupingControl.DataSource = _DataTable

            Dim Column As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor
            Dim [CType] As Type
            Dim Bool As Boolean
            ' Boolean columns get a fixed width of 70 and a centered header. DateTime columns get
            ' width 70 and an empty CellType. All other types keep the grid defaults.
            For Each Column In GridGroupingControl.TableDescriptor.Columns
                If Not Column.FieldDescriptor Is Nothing Then
                    [CType] = Column.FieldDescriptor.FieldPropertyType
                    Select Case [CType]
                        Case System.Type.GetType("System.Boolean") : Bool = True
                        Case Else : Bool = False
                    End Select

                    If Bool Then
                        Column.Width = 70
                        Column.Appearance.ColumnHeaderCell.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
                    Else
                        Select Case [CType]
                            Case System.Type.GetType("System.DateTime")
                                Column.Appearance.AnyRecordFieldCell.CellType = ""
                                Column.Width = 70

                        End Select
                    End If
                End If


                Select Case Column.Name
                    Case Else
                End Select


            Next

            .TableControl.CellToolTip.UseAnimation = True
            .TableControl.EnableIntelliMouse = True

            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
            .TableOptions.GridLineBorder = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), Syncfusion.Windows.Forms.Grid.GridBorderWeight.Medium)

            .TableOptions.AllowMultiColumnSort = True
            .TableOptions.ShowRowHeader = True
            .TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
            .TableOptions.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
            .TableOptions.ListBoxSelectionCurrentCellOptions = Syncfusion.Windows.Forms.Grid.Grouping.GridListBoxSelectionCurrentCellOptions.None

            .TableOptions.SelectionBackColor = Application.System.SelectionColor
            .TableOptions.SelectionTextColor = Color.Black


            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowCaption = False
            .TableControl.EnableForwardCurrentCellControlKeyMessages(True)

            'Imagelist für Tabelle anpassen
            If Not (GridGroupingControl.TableDescriptor.Columns("Sperrdatum") Is Nothing) Then .TableDescriptor.Columns("Sperrdatum").Appearance.AnyRecordFieldCell.ImageList = ImageListIcons

            .Appearance.RecordFieldCell.Interior = New Syncfusion.Drawing.BrushInfo(Application.System.AlternatingRowColor)
            .Appearance.AlternateRecordFieldCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.White)
            .Appearance.RowHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.ColumnHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))

            .Appearance.ColumnHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.ColumnHeaderCell.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left

            .Appearance.AnyCell.WrapText = False
            .Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.AnyCell.ReadOnly = True

            ' The first record is preselected so a loaded list always has a current selection for
            ' the context menu.
            If .Table.Records.Count > 0 Then .Table.SelectedRecords.Add(.Table.Records(0))

        End With

        ' Visibility has to come before position, because ApplyColumnsPositionToGrid orders only
        ' the columns that are already visible.
        ApplyVisibleColumnsToGrid()
        ApplyColumnsPositionToGrid()
        ApplyColumnsWidthToGrid()
        ApplySortedColumnsToGrid()

        ' The menu is rebuilt on every refresh. CreateContextMenu disposes the previous one.
        CreateContextMenu()


        With SimpleFilterBar
            ' The filter bar works on the same DataTable and reports its filtered view through
            ' BindingSourceChanged, which rebinds the grid. MaxRows 0 and GUID_Item as the key
            ' field are passed on as they are.
            .SetDataTable(_DataTable, False)
            .MaxRows = 0
            .KeyFieldName = "GUID_Item"
            .SetFocusToFilterText()
        End With

        ' A filter typed before the refresh is applied again to the new data, so switching entity
        ' keeps the search text in effect.
        If SimpleFilterBar.FilterText.Trim <> "" Then SimpleFilterBar.ApplyFilterText()

        GridGroupingControl.EndUpdate(True)

        Cursor = Cursors.Default
        UseWaitCursor = False
        ' Cleared only at the very end, after every layout method has run, so none of the changes
        ' made above are saved back to the registry.
        _LoadingInProgress = False
    End Sub

    Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        Cursor = Cursors.WaitCursor

        ' The grid shows the filter bar's BindingSource rather than _DataTable, so the filtered
        ' rows are displayed.
        GridGroupingControl.DataSource = BindingSource

        Cursor = Cursors.Default

    End Sub
    Public Sub ClearFilter()
        SimpleFilterBar.FilterText = ""
    End Sub
    ''' <summary>
    ''' Fills the column dialog with all four entity types. For each one, the saved selection is
    ''' read from the registry, using the entity's StdFields joined with "|" as the default, and
    ''' each of its AllFields is marked selected when the names match after trimming, ignoring case.
    ''' The dialog is modal, and its Apply button goes back through ApplyColSelection.
    ''' </summary>
    Public Sub ShowColumnSelector()
        If _ColSelection Is Nothing Then _ColSelection = New frmColumnSelection()
        _ColSelection.Application = Application

        Cursor = Cursors.WaitCursor
        Refresh()

        _ColSelection.ClearTypes()

        Dim LockFields As New System.Text.StringBuilder
        For Each Field As String In Application.NetObjects.LockItems.StdFields(BaseClasses.clsEnums.eLockEntity.Observations)
            If LockFields.ToString = "" Then
                LockFields.Append(Field.ToString.Trim)
            Else
                LockFields.Append("|" & Field.ToString.Trim)
            End If
        Next
        ' For example, StdFields of ["Name","Datum"] gives the default "Name|Datum" when no value
        ' for Columns_<n> has been saved yet.
        Dim RegistryString As String = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(BaseClasses.clsEnums.eLockEntity.Observations).ToString, LockFields.ToString)
        Dim RegisteredValues() As String = RegistryString.Split("|")

        With _ColSelection
            Dim Selected As Boolean

            .AddType("Beobachtungen", BaseClasses.clsEnums.eLockEntity.Observations)

            For Each Field As String In Application.NetObjects.LockItems.AllFields(BaseClasses.clsEnums.eLockEntity.Observations)
                If Field.Trim = "" Then Continue For

                Selected = False
                For Each RegisteredColumn As String In RegisteredValues
                    ' Names are compared without case and surrounding spaces, so a saved " datum"
                    ' still selects the field Datum.
                    If RegisteredColumn.ToLower.Trim = Field.ToLower.Trim Then
                        Selected = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("Beobachtungen", Field.ToString.Trim, Field.ToString.Trim, Selected)
            Next
        End With


        LockFields = New System.Text.StringBuilder
        For Each Field As String In Application.NetObjects.LockItems.StdFields(BaseClasses.clsEnums.eLockEntity.LocationAreas)
            If LockFields.ToString = "" Then
                LockFields.Append(Field.ToString().Trim)
            Else
                LockFields.Append("|" & Field.ToString().Trim)
            End If

        Next
        RegistryString = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(BaseClasses.clsEnums.eLockEntity.LocationAreas).ToString, LockFields.ToString)
        RegisteredValues = RegistryString.Split("|")

        With _ColSelection
            Dim Selected As Boolean

            .AddType("Orte und Gebiete", BaseClasses.clsEnums.eLockEntity.LocationAreas)

            For Each Field As String In Application.NetObjects.LockItems.AllFields(BaseClasses.clsEnums.eLockEntity.LocationAreas)
                If Field.Trim = "" Then Continue For

                Selected = False
                For Each RegisteredColumn As String In RegisteredValues
                    If RegisteredColumn.ToLower.Trim = Field.ToLower.Trim Then
                        Selected = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("Orte und Gebiete", Field.ToString.Trim, Field.ToString.Trim, Selected)
            Next
        End With

        LockFields = New System.Text.StringBuilder
        For Each Field As String In Application.NetObjects.LockItems.StdFields(BaseClasses.clsEnums.eLockEntity.Observers)
            If LockFields.ToString = "" Then
                LockFields.Append(Field.ToString().Trim)
            Else
                LockFields.Append("|" & Field.ToString().Trim)
            End If

        Next
        RegistryString = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(BaseClasses.clsEnums.eLockEntity.Observers).ToString, LockFields.ToString)
        RegisteredValues = RegistryString.Split("|")

        With _ColSelection
            Dim Selected As Boolean

            .AddType("Beobachter", BaseClasses.clsEnums.eLockEntity.Observers)

            For Each Field As String In Application.NetObjects.LockItems.AllFields(BaseClasses.clsEnums.eLockEntity.Observers)
                If Field.Trim = "" Then Continue For

                Selected = False
                For Each RegisteredColumn As String In RegisteredValues
                    If RegisteredColumn.ToLower.Trim = Field.ToLower.Trim Then
                        Selected = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("Beobachter", Field.ToString.Trim, Field.ToString.Trim, Selected)
            Next
        End With


        LockFields = New System.Text.StringBuilder
        For Each Field As String In Application.NetObjects.LockItems.StdFields(BaseClasses.clsEnums.eLockEntity.Sources)
            If LockFields.ToString = "" Then
                LockFields.Append(Field.ToString().Trim)
            Else
                LockFields.Append("|" & Field.ToString().Trim)
            End If
        Next

        RegistryString = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(BaseClasses.clsEnums.eLockEntity.Sources).ToString, LockFields.ToString)
        RegisteredValues = RegistryString.Split("|")

        With _ColSelection
            Dim Selected As Boolean

            .AddType("Herkunft", BaseClasses.clsEnums.eLockEntity.Sources)

            For Each Field As String In Application.NetObjects.LockItems.AllFields(BaseClasses.clsEnums.eLockEntity.Sources)
                If Field.Trim = "" Then Continue For

                Selected = False
                For Each RegisteredColumn As String In RegisteredValues
                    If RegisteredColumn.ToLower.Trim = Field.ToLower.Trim Then
                        Selected = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("Herkunft", Field.ToString.Trim, Field.ToString.Trim, Selected)
            Next
        End With

        ' The dialog opens on the entity currently shown, so Apply without a change of type
        ' affects the visible grid.
        With _ColSelection
            .FillTypes()
            .SelectedType = _ID_Entity
        End With

        Cursor = Cursors.Default

        _ColSelection.ShowDialog()
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Keeps the saved column order in step when a column is inserted into the visible list. Only
    ''' Insert actions are handled. With no saved order yet, the whole current visible order is
    ''' stored, each name followed by "|". Otherwise the inserted name is removed from its old place
    ''' and written again just after its left neighbour, FieldBefore.
    ''' </summary>
    Private Sub VisibleColumns_Changed(ByVal sender As Object, ByVal e As Syncfusion.Collections.ListPropertyChangedEventArgs)
        Dim FieldsRegistry As String
        Dim ColumnsPosition() As String
        Dim Field As String
        Dim sb As New System.Text.StringBuilder
        Dim FieldBefore As String

        If _LoadingInProgress Then Exit Sub

        Select Case e.Action
            Case Syncfusion.Collections.ListPropertyChangedType.Insert
            Case Else : Exit Sub
        End Select


        FieldsRegistry = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, "")
        ColumnsPosition = FieldsRegistry.Split("|")

        If FieldsRegistry.Trim <> "" Then
            ' Column 0 has no left neighbour, so the inserted name is written first and
            ' FieldBefore is left blank so it matches nothing in the loop.
            If e.Index > 0 Then
                FieldBefore = GridGroupingControl.TableDescriptor.VisibleColumns(e.Index - 1).Name
            Else
                FieldBefore = ""
                sb.Append(GridGroupingControl.TableDescriptor.VisibleColumns(e.Index).Name & "|")
            End If

            ColumnsPosition = FieldsRegistry.Split("|")
            ' Example: the stored value "A|B|C|" and an inserted D at index 2 of [A,B,D,C] give
            ' FieldBefore = B, and the result "A|B|D|C|". If FieldBefore is not in the stored
            ' list, D is not written, and ApplyColumnsPositionToGrid later appends it at the end.
            For X As Integer = 0 To ColumnsPosition.Length - 1
                Field = ColumnsPosition(X)
                'Eintrag schon vorhanden
                If Field <> GridGroupingControl.TableDescriptor.VisibleColumns(e.Index).Name Then
                    'Nicht ersetzen, dort hin stellen
                    If Field.Trim <> "" Then
                        sb.Append(Field & "|")

                        If Field = FieldBefore Then
                            sb.Append(GridGroupingControl.TableDescriptor.VisibleColumns(e.Index).Name & "|")
                        End If
                    End If
                End If
            Next

            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, sb.ToString)
        Else
            For X As Integer = 0 To GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                sb.Append(GridGroupingControl.TableDescriptor.VisibleColumns(X).Name & "|")
            Next

            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, sb.ToString)

        End If
    End Sub
    ''' <summary>
    ''' ColIndex counts visible columns only, so it is not an index into TableDescriptor.Columns.
    ''' </summary>
    ReadOnly Property ColumnName(ColIndex As Integer) As String
        Get
            Return GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name
        End Get
    End Property

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ApplyColSelection()
    End Sub
    Private Sub CreateContextMenu()
        Dim clsControls As New NORNERIO.Standard.Components.clsControls

        ' The old strip is disposed before being replaced, so repeated calls to RefreshList do not
        ' pile up menus.
        If _ContextMenu IsNot Nothing Then _ContextMenu.Dispose()
        _ContextMenu = New ContextMenuStrip

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        clsControls.AddToolStripMenuItem(_ContextMenu, cCMenu_CopyValue.ToString, "Kopieren",
                                         cCMenu_CopyValue,
                                         Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mnuEdit_Copy),
                                         "Kopieren",
                                         ToolStripItemDisplayStyle.ImageAndText,
                                         AddressOf Menu_Clicked,
                                         Keys.None)
        clsControls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        clsControls.AddToolStripMenuItem(_ContextMenu, cCMenu_EnableLock.ToString, "Änderungsschutz aktivieren",
                                         cCMenu_EnableLock,
                                         Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mnu34uEditLock),
                                         "Änderungsschutz aktivieren",
                                         ToolStripItemDisplayStyle.ImageAndText,
                                         AddressOf Menu_Clicked,
                                         Keys.None)
        clsControls.AddToolStripMenuItem(_ContextMenu, cCMenu_DisableLock.ToString, "Änderungsschutz deaktivieren",
                                         cCMenu_DisableLock,
                                         Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.mnu34uEditUnLock),
                                         "Änderungsschutz deaktivieren",
                                         ToolStripItemDisplayStyle.ImageAndText,
                                         AddressOf Menu_Clicked,
                                         Keys.None)
        clsControls.AddToolStripSeparator(_ContextMenu, "", Nothing)


        clsControls.AddToolStripMenuItem(_ContextMenu, cCMenu_ShowColumnSelector.ToString, "Spaltenkonfiguration",
                                         cCMenu_ShowColumnSelector,
                                         Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SpaltenSelector),
                                         "Spaltenauswahl anpassen",
                                         ToolStripItemDisplayStyle.Text,
                                         AddressOf Menu_Clicked,
                                         Keys.None)

        GridGroupingControl.ContextMenuStrip = _ContextMenu

    End Sub

    ''' <summary>
    ''' Returns True when the location has no locked observation in tblDaten or tblTrash. Otherwise
    ''' the user is asked once whether dependent observations may be unlocked too. Yes stores Unlock
    ''' and returns True, now and for every later location. No stores Lock and returns False from
    ''' then on, with no new prompt.
    ''' </summary>
    Private Function Check_Disable_Lock_Geometrie(GUID_Ort As String) As Boolean
        'Prüft, ob die Elemente in einem Ort geschützt sind

        Dim ds As DataSet
        Dim sql As String

        sql = "SELECT COUNT(*) AS Anzahl FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN " &
              "(SELECT GUID_Daten FROM tblDaten WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " " &
              "UNION " &
              "SELECT GUID_Daten FROM tblTrash WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True).ToUpper & ") " &
              "AND tblLockStatus.ID_LockType > 0"

        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sql, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        ' No row, or a count of 0, means nothing dependent is locked, so the location can be
        ' unlocked without asking.
        If ds.Tables(0).Rows.Count = 0 Then
            Return True
        ElseIf NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0)("Anzahl"), 0) = 0 Then
            Return True
        Else
            If _Unlock_Child_Items = eUnlockChildItems.Unknown Then
                If MessageBox.Show("Einer oder mehrere der von Ihnen ausgewählten Orte besitzen " &
                                   "geschützte Beobachtungen." & vbCrLf & vbCrLf &
                                   "Falls Sie für diese Orte den Änderungsschutz deaktivieren möchten, " &
                                   "muss der Änderungsschutz auch für die abhängigen Beobachtungen " &
                                   "deaktiviert werden." & vbCrLf & vbCrLf &
                                   "Möchten Sie den Änderungsschutz für diese Orte wirklich deaktivieren?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    _Unlock_Child_Items = eUnlockChildItems.Unlock
                Else
                    _Unlock_Child_Items = eUnlockChildItems.Lock
                End If
            End If

            Select Case _Unlock_Child_Items
                Case eUnlockChildItems.Unlock : Return True
                Case Else : Return False
            End Select

        End If

    End Function

    ''' <summary>
    ''' Runs every menu command. The clicked item's Tag carries one of the cCMenu_ ids, and anything
    ''' that is not numeric is ignored. Unlock and lock changes affect only
    ''' _Hashtable_Unlocked_Items and the icons in the grid.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim Source As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        Dim Value As Object = Nothing
        Dim LockedItems As List(Of String)
        Dim GUID As String

        If Not (Source Is Nothing) Then
            Value = Source.Tag
        End If

        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then Exit Sub

        Select Case CInt(Value)

            ' The value comes from the last right-click in
            ' GridGroupingControl_TableControlMouseDown. An empty value leaves the clipboard as it
            ' is.
            Case cCMenu_CopyValue
                'Kopieren

                If String.IsNullOrEmpty(_LastContextMenuValue) Then Exit Sub
                Clipboard.SetText(_LastContextMenuValue)

            ' The entity's list is taken out of the hashtable and put back at the end, because
            ' Hashtable.Add throws when the key is already present.
            Case cCMenu_DisableLock
                'Sperre deaktivieren

                If _Hashtable_Unlocked_Items.ContainsKey(Me.ID_Entity) Then
                    LockedItems = _Hashtable_Unlocked_Items(Me.ID_Entity)
                    _Hashtable_Unlocked_Items.Remove(Me.ID_Entity)
                Else
                    LockedItems = New List(Of String)
                End If

                Cursor = Cursors.WaitCursor
                UseWaitCursor = True

                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Item").ToString)

                    If LockedItems.Contains(GUID) Then
                    Else
                        Select Case Me.ID_Entity

                            Case BaseClasses.clsEnums.eLockEntity.Observers,
                                 BaseClasses.clsEnums.eLockEntity.Observations,
                                 BaseClasses.clsEnums.eLockEntity.Sources
                                LockedItems.Add(GUID)

                            ' A location is added only when Check_Disable_Lock_Geometrie allows
                            ' it. If the user said No, selected locations with locked observations
                            ' stay locked, while locations without dependents are still added.
                            Case BaseClasses.clsEnums.eLockEntity.LocationAreas
                                If Check_Disable_Lock_Geometrie(GUID) Then
                                    LockedItems.Add(GUID)
                                End If

                        End Select
                    End If
                Next

                ' An empty list is stored as well, which QueryCellStyleInfo treats the same as
                ' having no entry.
                _Hashtable_Unlocked_Items.Add(Me.ID_Entity, LockedItems)

                ' Refresh redraws the cells, so QueryCellStyleInfo swaps the Sperrdatum icon to
                ' index 7 for the GUIDs just added.
                GridGroupingControl.Refresh()
                Cursor = Cursors.Default
                UseWaitCursor = False

            ' Takes the selected GUIDs off the entity's unlock list. It uses the same
            ' remove-then-Add pattern, so Hashtable.Add never meets an existing key.
            Case cCMenu_EnableLock
                'Sperre aktivieren

                If _Hashtable_Unlocked_Items.ContainsKey(Me.ID_Entity) Then
                    LockedItems = _Hashtable_Unlocked_Items(Me.ID_Entity)
                    _Hashtable_Unlocked_Items.Remove(Me.ID_Entity)
                Else
                    LockedItems = New List(Of String)
                End If

                Cursor = Cursors.WaitCursor
                UseWaitCursor = True

                For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Item").ToString)

                    If LockedItems.Contains(GUID) Then LockedItems.Remove(GUID)

                Next

                _Hashtable_Unlocked_Items.Add(Me.ID_Entity, LockedItems)

                GridGroupingControl.Refresh()

                Cursor = Cursors.Default
                UseWaitCursor = False

            Case cCMenu_ShowColumnSelector
                'Spaltenauswahl anzeigen

                ShowColumnSelector()

        End Select
    End Sub
    ''' <summary>
    ''' Saves the dialog's selection for the entity type selected in it as a "|"-joined list under
    ''' Columns_&lt;n&gt;. The grid is changed only when that type is the one shown. If a selected
    ''' column is not in the grid's descriptor, the grid is fully reloaded instead.
    ''' </summary>
    Public Sub ApplyColSelection()
        Dim iAppearance As Integer
        Dim List As List(Of String)
        Dim ListString As New System.Text.StringBuilder

        If _ColSelection Is Nothing Then _ColSelection = New frmColumnSelection

        _LoadingInProgress = True
        iAppearance = CInt(_ColSelection.SelectedType)
        List = _ColSelection.Types(False)

        For Each Item As String In List
            If ListString.ToString = "" Then
                ListString.Append(Item.ToString.Trim)
            Else
                ListString.Append("|" & Item.ToString.Trim)
            End If


        Next
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & iAppearance.ToString, ListString.ToString)
        If _ID_Entity = iAppearance Then
            SetVisibleColumns()

            ' False means at least one selected field has no column in the current descriptor, so
            ' only a rebind through RefreshList can show it.
            If ApplyVisibleColumnsToGrid() = False Then
                RefreshList()
            Else
                ApplyColumnsPositionToGrid()
                GridGroupingControl.ResumeLayout()
            End If
        End If
        _LoadingInProgress = False


    End Sub
    ''' <summary>
    ''' Default visible fields are the entity's StdFields, overridden by the saved Columns_&lt;n&gt;
    ''' value. Every selected name goes into _VisibleFields, keyed by the name, and is removed from
    ''' the collection returned by AllFields. What remains becomes _ExcludeColumns.
    ''' </summary>
    Private Sub SetVisibleColumns()
        Dim FieldsRegistry As String
        Dim VisibleFields As New System.Text.StringBuilder
        Dim ColSelection(-1) As String

        For Each FieldName As String In Application.NetObjects.LockItems.StdFields(_ID_Entity)
            If VisibleFields.ToString = "" Then
                VisibleFields.Append(FieldName.ToString().Trim)
            Else
                VisibleFields.Append("|" & FieldName.ToString().Trim)
            End If
        Next

        FieldsRegistry = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns_" & CInt(ID_Entity).ToString, VisibleFields.ToString)
        ColSelection = FieldsRegistry.Split("|")
        _VisibleFields.Clear()
        _ExcludeColumns = Application.NetObjects.LockItems.AllFields(_ID_Entity)

        For Each Field As String In ColSelection
            If _ExcludeColumns.Contains(Field) Then _ExcludeColumns.Remove(Field)

            _VisibleFields.Add(Field, Field)
        Next

    End Sub
    ''' <summary>
    ''' The whole sort list is rebuilt on every change, not just the changed entry. In memory each
    ''' entry keeps its direction, for example "Datum|1" for a descending sort. Only the names are
    ''' saved under ColumnsSorted_&lt;n&gt;.
    ''' </summary>
    Private Sub SortedColumns_Changed(ByVal sender As Object, ByVal e As Syncfusion.Collections.ListPropertyChangedEventArgs)
        Dim sb As New System.Text.StringBuilder
        Dim X As Integer

        If _LoadingInProgress Then Exit Sub

        _SortedColumns.Clear()
        For X = 0 To GridGroupingControl.TableDescriptor.SortedColumns.Count - 1
            sb.Append(GridGroupingControl.TableDescriptor.SortedColumns(X).Name & "|")
            _SortedColumns.Add(GridGroupingControl.TableDescriptor.SortedColumns(X).Name & "|" & CInt(GridGroupingControl.TableDescriptor.SortedColumns(X).SortDirection))
        Next
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsSorted_" & CInt(ID_Entity).ToString, sb.ToString)

    End Sub
    ''' <summary>
    ''' Adds every selected field that exists in the descriptor, then hides the excluded ones.
    ''' ID_Locktype is always hidden. Returns False when any selected field is missing from the
    ''' grid, and ApplyColSelection uses that to decide on a full reload.
    ''' </summary>
    Public Function ApplyVisibleColumnsToGrid() As Boolean
        Dim S As String
        Dim ReturnValue As Boolean = True

        GridGroupingControl.SuspendLayout()
        For Each S In _VisibleFields
            If Not GridGroupingControl.TableDescriptor.Columns.Contains(S) Then
                ReturnValue = False
            Else
                GridGroupingControl.TableDescriptor.VisibleColumns.Add(S)
            End If
        Next

        For Each S In _ExcludeColumns
            If GridGroupingControl.TableDescriptor.Columns.Contains(S) Then
                GridGroupingControl.TableDescriptor.VisibleColumns.Remove(S)
            End If
        Next

        GridGroupingControl.TableDescriptor.VisibleColumns.Remove("ID_Locktype")
        GridGroupingControl.ResumeLayout()

        Return ReturnValue

    End Function
    Private Sub ApplySortedColumnsToGrid()
        Dim S As String
        Dim SortedColumns() As String

        If _SortedColumns.Count > 0 Then
            For Each S In _SortedColumns
                SortedColumns = S.Split("|")
                ' Entries that do not split into exactly two parts, or that name a column the grid
                ' lacks, are skipped. For example, "Datum|1" adds a descending sort on Datum.
                If SortedColumns.Length = 2 Then If GridGroupingControl.TableDescriptor.Columns.Contains(SortedColumns(0)) Then GridGroupingControl.TableDescriptor.SortedColumns.Add(SortedColumns(0), CType(SortedColumns(1), ComponentModel.ListSortDirection))
            Next

        End If
    End Sub
    ''' <summary>
    ''' Widths are read from the ColumnsWidth_&lt;n&gt; setting saved by the resize handler. Columns
    ''' missing from the grid are ignored.
    ''' </summary>
    Public Sub ApplyColumnsWidthToGrid()
        Dim ColWidthString As String = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, "")
        Dim hstColWidth As Hashtable = NORNERIO.Standard.Components.clsGlobalFunctions.StringToHashTable(ColWidthString)


        For Each Column As String In hstColWidth.Keys
            If GridGroupingControl.TableDescriptor.Columns.Contains(Column) Then GridGroupingControl.TableDescriptor.Columns(Column).Width = hstColWidth(Column)
        Next
    End Sub
    ''' <summary>
    ''' Puts the visible columns back in their saved order. Visible columns that are not in the
    ''' saved string but do exist in _DataTable count as new: they stay after the saved ones, and
    ''' their names are appended to the saved string.
    ''' </summary>
    Public Sub ApplyColumnsPositionToGrid()
        Dim ColPosString As String
        Dim ColPos() As String
        Dim NewCols As Integer = 0
        Dim NewColsAttached As New System.Text.StringBuilder
        Dim Field As String
        Dim InsertAt As Integer
        ColPosString = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, "")

        'Check: Neue Spalten einfügen
        For i = 0 To GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
            Field = GridGroupingControl.TableDescriptor.VisibleColumns(i).Name
            If Not (ColPosString.Contains(Field & "|")) And _DataTable.Columns.Contains(Field) Then
                NewCols += 1
                NewColsAttached.Append(Field & "|")
            End If
        Next

        If ColPosString.Trim <> "" Then
            ColPos = ColPosString.Split("|") 'Aus Registry

            ' Saved columns are moved in reverse, each to the slot just before the previous one,
            ' starting from the first new column. Example: visible [C,A,B,N] with saved "A|B|C|"
            ' gives one new column and InsertAt 3. C moves to 2, then B to 1, then A to 0, which
            ' gives [A,B,C,N] and stores "A|B|C|N|".
            InsertAt = GridGroupingControl.TableDescriptor.VisibleColumns.Count - NewCols

            For i = ColPos.Length - 1 To 0 Step -1
                Field = ColPos(i)
                ' Split on the trailing "|" leaves an empty last element, and this check skips it.
                If Field <> "" Then
                    If GridGroupingControl.TableDescriptor.VisibleColumns.Contains(Field) Then
                        InsertAt -= 1
                        GridGroupingControl.TableDescriptor.VisibleColumns.Move(GridGroupingControl.TableDescriptor.VisibleColumns.IndexOf(Field), InsertAt)
                    End If
                End If
            Next
        End If

        If NewColsAttached.ToString <> "" Then
            ColPosString &= NewColsAttached.ToString
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsPosition_" & CInt(ID_Entity).ToString, ColPosString)
        End If

    End Sub
    ''' <summary>
    ''' Replaces the current selection with every record of the table, for example after Ctrl+A in
    ''' GridGroupingControl_TableControlKeyDown. BeginUpdate and EndUpdate group the many selection
    ''' changes into one repaint.
    ''' </summary>
    Public Sub SelectAll()
        Dim Rec As Syncfusion.Grouping.Record

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        GridGroupingControl.BeginUpdate()
        GridGroupingControl.Table.SelectedRecords.Clear()

        For Each Rec In GridGroupingControl.Table.Records
            GridGroupingControl.Table.SelectedRecords.Add(Rec)
        Next

        Cursor = Cursors.Default
        UseWaitCursor = False

        GridGroupingControl.EndUpdate(True)
    End Sub
    ''' <summary>
    ''' Only right clicks are handled. A right click on an unselected record makes it the only
    ''' selection, so menu commands act on the row clicked. A right click off any record clears the
    ''' selection. The clicked cell's text is kept for Copy.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlMouseDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlMouseEventArgs) Handles GridGroupingControl.TableControlMouseDown
        Dim RowIndex As Integer
        Dim ColIndex As Integer
        Dim rec As Syncfusion.Grouping.Record

        Select Case e.Inner.Button
            Case Windows.Forms.MouseButtons.Right
            Case Else : Exit Sub
        End Select


        GridGroupingControl.TableControl.PointToRowCol(e.Inner.Location, RowIndex, ColIndex)
        rec = e.TableControl.Table.DisplayElements(RowIndex).ParentRecord

        If Not rec Is Nothing Then
            If Not rec.IsSelected() Then
                GridGroupingControl.Table.SelectedRecords.Clear()
                GridGroupingControl.Table.SelectedRecords.Add(rec)
            End If
        Else
            'Bei rechts klick nix selektieren und Kontextmenü nur mit Spaltenauswahl ausfüllen
            GridGroupingControl.Table.SelectedRecords.Clear()
        End If

        ' The column index is checked against the visible column count before use. Any error while
        ' reading the value leaves Copy with an empty value instead of failing.
        If Not rec Is Nothing _
        AndAlso ColIndex >= 0 _
        AndAlso ColIndex < GridGroupingControl.TableDescriptor.VisibleColumns.Count Then
            Try
                If GridGroupingControl.TableDescriptor.Columns(GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name).FieldDescriptor.FieldPropertyType Is System.Type.GetType("System.Guid") Then
                    ' Guid values are normalized the same way as GUIDs elsewhere in this form, so
                    ' copied text matches the stored lists.
                    _LastContextMenuValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(rec.Item(GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name).ToString)
                Else
                    _LastContextMenuValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(rec.Item(GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name), "").ToString
                End If

            Catch
                _LastContextMenuValue = ""
            End Try
        Else
            _LastContextMenuValue = ""
        End If

    End Sub

    Private Sub GridGroupingControl_TableControlCellMouseHoverLeave(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellMouseEventArgs) Handles GridGroupingControl.TableControlCellMouseHoverLeave
        ToolTip1.Active = False
    End Sub

    Private Sub GridGroupingControl_TableControlKeyDown(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlKeyDown
        If e.Inner.KeyCode = Keys.A AndAlso e.Inner.Control Then
            SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Styles record cells only. DateTime columns named Sperrdatum or Datum get a day/month/year
    ''' format. Sperrdatum shows icon 5 normally and icon 7 when the row's GUID is on the current
    ''' entity's unlock list. Guid columns use the .NET "B" format, which puts the value in braces.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim Item As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim LockedItems As List(Of String) = Nothing

        If e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then

            If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is System.Type.GetType("System.DateTime") Then
                Select Case e.TableCellIdentity.Column.Name

                    Case "Sperrdatum"
                        e.Style.Format = "dd/MM/yyyy"
                        e.Style.ImageIndex = 5

                        If _Hashtable_Unlocked_Items.ContainsKey(Me.ID_Entity) Then
                            LockedItems = _Hashtable_Unlocked_Items(Me.ID_Entity)
                        End If

                        If Not (LockedItems Is Nothing) Then
                            Item = e.TableCellIdentity.DisplayElement.ParentRecord
                            ' The lookup uses FormatGUID_Std so it matches the normalized values
                            ' stored by Menu_Clicked.
                            If LockedItems.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Item.Item("GUID_Item").ToString)) Then
                                e.Style.ImageIndex = 7
                            End If
                        End If

                    Case "Datum"
                        e.Style.Format = "dd/MM/yyyy"
                    Case Else

                End Select

            ElseIf e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is System.Type.GetType("System.Guid") Then
                e.Style.Format = "B"
            Else
            End If

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Shows the hovered cell's text as a tooltip for the whole table control. Blank cells leave
    ''' the tooltip off, since it was switched off just above.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellMouseHoverEnter(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellMouseEventArgs) Handles GridGroupingControl.TableControlCellMouseHoverEnter
        Dim GridTableControl As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControl = GridGroupingControl.TableControl
        Dim Text As String
        ToolTip1.Active = False

        Text = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CType(GridGroupingControl.TableModel(e.Inner.RowIndex, e.Inner.ColIndex), Syncfusion.Windows.Forms.Grid.GridStyleInfo).CellValue.ToString, ""))
        If Text.Trim = "" Then Exit Sub
        If Not (ToolTip1 Is Nothing) Then If ToolTip1.Active Then ToolTip1.Active = False
        If Text.Trim <> "" Then
            ToolTip1.SetToolTip(GridTableControl, Text)
            ToolTip1.Active = True
        End If


    End Sub
    ''' <summary>
    ''' Saves the column widths after a manual resize. Best-fit and standard-width resizes are
    ''' ignored. Every visible column's width is written, using the new width for columns from Left
    ''' to Right and the current width for all others, and the whole table is saved back under
    ''' ColumnsWidth_&lt;n&gt;.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlResizingColumns(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlResizingColumnsEventArgs) Handles GridGroupingControl.TableControlResizingColumns
        Dim ColWidthString As String
        Dim hstColWidth As Hashtable
        Dim Col As String
        Dim Left As Integer = e.Inner.Columns.Left
        Dim Right As Integer = e.Inner.Columns.Right

        If _LoadingInProgress Then Exit Sub

        Select Case e.Inner.Reason
            Case Syncfusion.Windows.Forms.Grid.GridResizeCellsReason.BestFit,
                 Syncfusion.Windows.Forms.Grid.GridResizeCellsReason.BestFitCancel,
                 Syncfusion.Windows.Forms.Grid.GridResizeCellsReason.BestFitEnd,
                 Syncfusion.Windows.Forms.Grid.GridResizeCellsReason.BestFitWidth,
                 Syncfusion.Windows.Forms.Grid.GridResizeCellsReason.StandardWidth,
                 Syncfusion.Windows.Forms.Grid.GridResizeCellsReason.StandardWidthEnd

            Case Else
                ColWidthString = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, "")
                hstColWidth = NORNERIO.Standard.Components.clsGlobalFunctions.StringToHashTable(ColWidthString)

                GridGroupingControl.TableModelIndex2TableIndex(0, Left)
                GridGroupingControl.TableModelIndex2TableIndex(0, Right)

                For i As Integer = 0 To GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                    Col = ColumnName(i)
                    Dim Width As Integer = GridGroupingControl.TableDescriptor.Columns(Col).Width

                    If i >= Left And i <= Right Then
                        Width = e.Inner.Width
                    End If

                    ' The old entry is removed first because Hashtable.Add throws on a duplicate
                    ' key.
                    If hstColWidth.ContainsKey(Col) Then hstColWidth.Remove(Col)
                    hstColWidth.Add(Col, Width)
                Next

                ColWidthString = NORNERIO.Standard.Components.clsGlobalFunctions.HashtableToString(hstColWidth)
                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ColumnsWidth_" & CInt(ID_Entity).ToString, ColWidthString)
        End Select


    End Sub

    ''' <summary>
    ''' Writes the field directly and reloads the grid. The same value as before does nothing, which
    ''' also covers the Value set in frmLockedItems_Shown.
    ''' </summary>
    Private Sub cboEntity_ValueChanged(Sender As Object) Handles cboEntity.ValueChanged
        If cboEntity.Value = _ID_Entity Then Exit Sub

        _ID_Entity = cboEntity.Value
        RefreshList()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK and Apply both close the dialog with DialogResult.OK. The caller then reads the unlock
    ''' lists through GUIDs_Disable_LockStatus.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick, FormFooter.ApplyButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
