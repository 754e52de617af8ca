' Shows the Ringausgabe records of one observer in a Syncfusion grouping grid, offers a context
' menu to add, edit or delete them, and keeps the user's column order and widths in the registry.
' LoadData stores the observer and calls FillData, which creates the dataset object when needed,
' binds and styles the grid, then applies the saved column positions and widths and rebuilds the
' context menu. Add and edit are only raised as events for the host, while deletes run here and
' are followed by a dataset reset and a reload. The _LoadingInProgress flag, set by FillData,
' makes the column-change and resize handlers ignore the changes that loading itself causes, so
' those changes never overwrite the saved layout.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsRegistry
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Public Class BatBase_Ringverwaltung
    ''' <summary>
    ''' Registry section under which both the "ColumnsPosition" and "ColumnsWidth" strings of this
    ''' control are read and written.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.BatBase_Ringverwaltung"
    ''' <summary>
    ''' Declared WithEvents so the Opening handler stays attached to whichever new menu
    ''' ContextMenu_Init assigns here.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip
    ''' <summary>
    ''' Its Database.OLEDBConnection decides whether FillData loads anything, and its
    ''' Version.AppTitle keys every registry read and write.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' The control never opens an editor itself; the host handles these events and can call
    ''' RefreshGrid afterwards.
    ''' </summary>
    Public Event AddRingausgabe()
    Public Event EditRingausgabe(ByVal GUID_Ausgabe As String)

    Private _GUID_Beobachter As String = ""
    Private _LoadingInProgress As Boolean = False
    ''' <summary>
    ''' Cached dataset object for _GUID_Beobachter; Nothing means the next FillData creates a new
    ''' one.
    ''' </summary>
    Private _Data As clsRingausgabeDataset

    ''' <summary>
    ''' Each value serves as the item's name (in string form) and as its Tag: Menu_Clicked compares
    ''' the Tag with these values, and _ContextMenu_Opening looks the items up by name.
    ''' </summary>
    Private Const cCMenu_Add As Integer = 200001
    Private Const cCMenu_Edit As Integer = 200002
    Private Const cCMenu_Delete As Integer = 200003

    ''' <summary>
    ''' Maps a visible column index to its field name, so hidden or reordered columns are skipped;
    ''' the resize handler uses it to walk columns in display order.
    ''' </summary>
    Default Public Shadows ReadOnly Property ColumnName(ByVal ColIndex As Integer) As String
        Get
            Return Me.GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name
        End Get
    End Property

    Public ReadOnly Property LoadingInProgress() As Boolean
        Get
            Return _LoadingInProgress
        End Get
    End Property

    Public ReadOnly Property GUID_Beobachter() As String
        Get
            Return _GUID_Beobachter
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' The setter also takes over the KryptonManager, so Application should be set before
            ' the first load.
            Me.KryptonManager = _App.System.KryptonManager
        End Set
    End Property

    Public Shadows ReadOnly Property hWnd() As Integer
        Get
            Return CType(Me.Handle, Integer)
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.GridGroupingControl.AllowOptimizeLoadTime = True

        ' Every later reorder of visible columns is routed to VisibleColumns_Changed, which writes
        ' the new order to the registry unless a load is running.
        AddHandler Me.GridGroupingControl.TableDescriptor.VisibleColumns.Changed, New Syncfusion.Collections.ListPropertyChangedEventHandler(AddressOf VisibleColumns_Changed)

    End Sub


#Region "Loaddata"
    Public Sub LoadData(ByVal GUID_Beobachter As String)
      Try
         ' A different observer drops the cached dataset so FillData builds a new one; calling
         ' again with the same GUID keeps the existing dataset object.
         If GUID_Beobachter <> _GUID_Beobachter Then _Data = Nothing
         _GUID_Beobachter = GUID_Beobachter
         FillData()
      Catch ex As Exception

      End Try
   End Sub
   ''' <summary>
   ''' Does nothing before the first load; otherwise resets the cached dataset and refills the grid
   ''' from it.
   ''' </summary>
   Public Sub RefreshGrid()
      If _Data Is Nothing Then Return

      _Data.ResetDataset()

      FillData()
   End Sub
    Private Sub FillData()
        Try
            ' Without a connection the grid is left exactly as it was.
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            _LoadingInProgress = True
            Me.GridGroupingControl.BeginUpdate()
            ' Only true before the first successful bind, because the DataSource assignment
            ' further down leaves the grid bound; this block binds a filtered clsOrte table and
            ' clears the binding again right away.
            If Me.GridGroupingControl.DataSource Is Nothing Then
                Dim data As clsOrte
                data = New clsOrte(_App)
                data.DatasetTyp = clsOrte.eDatasetTyp.Orte
                data.WhereClause = "GUID_Ort=" & FormatGUID("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", _App.Database.OLEDBConnection, ",", True)
                Me.GridGroupingControl.DataSource = data.Dataset.Tables(0)
                Me.GridGroupingControl.DataSource = Nothing
            End If

            ' The dataset object is created on the first load and for each new observer, and
            ' later calls reuse it.
            If _Data Is Nothing Then _Data = New clsRingausgabeDataset(_App, _GUID_Beobachter)

            Me.Cursor = Cursors.WaitCursor

            Dim Dataset As DataSet = _Data.Dataset
            ' Exit Sub inside the Try still runs the Finally block, so EndUpdate, cursor reset and
            ' flag clearing always happen.
            If Dataset Is Nothing Then Exit Sub

            With Me.GridGroupingControl
                .TableModel.TableStyle.Font.Facename = "Arial"
                .TableModel.TableStyle.TextColor = Color.Black
                .TableModel.Options.ShowCurrentCellBorderBehavior = CType(1, GridShowCurrentCellBorder)
                .TableModel.ReadOnly = True
                .TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left
                .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None
                .DataSource = Dataset.Tables(0)
                Dim _Colum As GridColumnDescriptor
                For Each _Colum In .TableDescriptor.Columns
                    ' Columns get a fixed width by their data type; other types keep the grid
                    ' default. Widths saved in the registry are applied later and override these.
                    Select Case _Colum.FieldDescriptor.FieldPropertyType
                        Case Type.GetType("System.Boolean")
                            _Colum.Width = 70
                            _Colum.Appearance.ColumnHeaderCell.HorizontalAlignment = CType(2, GridHorizontalAlignment)
                        Case Type.GetType("System.DateTime")
                            _Colum.Appearance.AnyRecordFieldCell.CellType = ""
                            _Colum.Width = 120
                        Case Type.GetType("System.Date")
                            _Colum.Appearance.AnyRecordFieldCell.CellType = ""
                            _Colum.Width = 70
                    End Select

                Next
                .TableControl.CellToolTip.UseAnimation = True
                .TableControl.EnableIntelliMouse = True

                .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
                .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic

                .TableOptions.GridLineBorder = New GridBorder(1, Color.FromArgb(208, 215, 229), 2)


                .TableOptions.AllowMultiColumnSort = True
                .TableOptions.ShowRowHeader = True
                .TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
                .TableOptions.AllowSelection = GridSelectionFlags.None
                .TableOptions.ListBoxSelectionCurrentCellOptions = CType(0, Syncfusion.Windows.Forms.Grid.Grouping.GridListBoxSelectionCurrentCellOptions)
                .TableOptions.SelectionBackColor = _App.System.SelectionColor
                .TableOptions.SelectionTextColor = Color.Black

                .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
                .TopLevelGroupOptions.ShowCaption = False

                .TableControl.EnableForwardCurrentCellControlKeyMessages(True)
                ' These fields leave only the visible list and stay in the records; Menu_Clicked
                ' and DeleteSelectedItems still read GUID_Ausgabe from the selected record.
                .TableDescriptor.VisibleColumns.Remove("GUID_Ausgabe")
                .TableDescriptor.VisibleColumns.Remove("ID_Farbe")
                .TableDescriptor.VisibleColumns.Remove("ID_Bundesland")
                .Appearance.AlternateRecordFieldCell.Interior = New Syncfusion.Drawing.BrushInfo(_App.System.AlternatingRowColor)
                .Appearance.RowHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
                .Appearance.ColumnHeaderCell.Interior = New Syncfusion.Drawing.BrushInfo(Color.FromArgb(240, 240, 240))
                .Appearance.ColumnHeaderCell.WrapText = False
                .Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
                .Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left

                .Appearance.AnyCell.WrapText = False
                .Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
                .Appearance.AnyCell.ReadOnly = True

                ' Preselects the first record so Edit and Delete are usable right after a load
                ' without a click.
                If Me.GridGroupingControl.Table.Records.Count > 0 Then Me.GridGroupingControl.Table.SelectedRecords.Add(Me.GridGroupingControl.Table.Records(0))

                ' If either column is missing, the exception skips the layout and menu steps
                ' below; the Finally block still clears the loading flag.
                .TableDescriptor.Columns("SummeFehlendeRinge").HeaderText = "Summe"
                .TableDescriptor.Columns("FehlendeRinge").HeaderText = "Fehlende Ringe"
            End With


            ' Positions are applied before widths, and both run while _LoadingInProgress is still
            ' True, so the column moves they make are not written back by VisibleColumns_Changed.
            Me.ApplyColumnsPositionToGrid()
            Me.ApplyColumnsWidthToGrid()
            Me.ContextMenu_Init()
            _LoadingInProgress = False

        Catch exex As Exception
        Finally
            Me.GridGroupingControl.EndUpdate(True)
            Me.Cursor = Cursors.Default
            _LoadingInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every fill; the previous menu is disposed and a new one with Add, Edit and Delete
    ''' items is attached to the grid.
    ''' </summary>
    Private Sub ContextMenu_Init()
        Try
            Dim [mybase] As New clsControls

            If _ContextMenu IsNot Nothing Then _ContextMenu.Dispose()
            _ContextMenu = New ContextMenuStrip
            With _ContextMenu
                .Items.Clear()
                .DropShadowEnabled = True
                .LayoutStyle = ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            With [mybase]
                [mybase].AddToolStripMenuItem(Me._ContextMenu, cCMenu_Add.ToString, "Ringausgabe hinzufügen", cCMenu_Add, Nothing, "Ringausgabe hinzufügen...", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
                [mybase].AddToolStripMenuItem(Me._ContextMenu, cCMenu_Edit.ToString, "Ringausgabe bearbeiten", cCMenu_Edit, Nothing, "Ringausgabe bearbeiten...", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)
                [mybase].AddToolStripMenuItem(Me._ContextMenu, cCMenu_Delete.ToString, "Ringausgabe löschen", cCMenu_Delete, Nothing, "Ringausgabe löschen", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Keys.None)

            End With
            Me.GridGroupingControl.ContextMenuStrip = _ContextMenu

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Saved order is a string like "C|A|B|". Visible columns missing from it are counted first,
    ''' then the saved names are walked from the end and moved to decreasing positions starting at
    ''' (visible count − missing count). Example: visible A,B,C,D and saved "C|A|B|": D is missing,
    ''' Position starts at 3, and B, A and C get positions 2, 1 and 0, leaving D at the end.
    ''' </summary>
    Public Sub ApplyColumnsPositionToGrid()
        Dim _Registry As New clsRegistry
        Dim FieldName As String
        Dim ColumnsPosition() As String
        Dim i As Integer
        Dim j As Integer
        Dim NotFound_ColumnsName As New StringBuilder
        Dim NotFound_ColumnsCount As Integer = 0
        Dim Position As Integer
        Dim ColumnsPositionString As String

        Try
            ColumnsPositionString = _Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsPosition", "")

            'Prüfen ob Spalten hinzugefügt wurden
            For i = 0 To Me.GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                FieldName = Me.GridGroupingControl.TableDescriptor.VisibleColumns(i).Name
                ' The leading "|" makes the first saved name match as "|A|" too, and the
                ' whole-name match keeps one field name from matching inside a longer one.
                If Not ("|" & ColumnsPositionString).Contains("|" & FieldName & "|") Then
                    NotFound_ColumnsCount += 1
                    NotFound_ColumnsName.Append(FieldName & "|")
                End If
            Next

            ' With nothing saved, no column moves; every visible column counts as missing and the
            ' current order becomes the saved string below.
            If ColumnsPositionString.Trim <> "" Then
                ColumnsPosition = ColumnsPositionString.Split("|"c)

                Position = Me.GridGroupingControl.TableDescriptor.VisibleColumns.Count - NotFound_ColumnsCount

                For j = ColumnsPosition.Length - 1 To 0 Step -1
                    FieldName = ColumnsPosition(j)
                    If FieldName <> "" Then
                        If Me.GridGroupingControl.TableDescriptor.VisibleColumns.Contains(FieldName) Then
                            Position -= 1
                            Me.GridGroupingControl.TableDescriptor.VisibleColumns.Move(Me.GridGroupingControl.TableDescriptor.VisibleColumns.IndexOf(FieldName), Position)
                        End If
                    End If
                Next
            End If


            ' Newly seen columns are appended to the saved order, giving "C|A|B|D|" in the example
            ' above.
            If NotFound_ColumnsName.ToString <> "" Then
                ColumnsPositionString &= NotFound_ColumnsName.ToString
                _Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsPosition", ColumnsPositionString)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies saved widths by field name; names no longer in the table are skipped. A value that
    ''' CInt cannot convert throws, and the Catch then stops applying the remaining widths.
    ''' </summary>
    Public Sub ApplyColumnsWidthToGrid()
        Dim ColumnsWidth_Hash As Hashtable
        Dim _Registry As New clsRegistry
        Dim ColumnsWidth As String
        Dim ColName As String

        Try
            ColumnsWidth = _Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsWidth", "")
            ColumnsWidth_Hash = BaseClasses.clsGlobalFunctions.StringToHashTable(ColumnsWidth)
            For Each ColName In ColumnsWidth_Hash.Keys
                If Me.GridGroupingControl.TableDescriptor.Columns.Contains(ColName) Then Me.GridGroupingControl.TableDescriptor.Columns(ColName).Width = CInt(ColumnsWidth_Hash.Item(ColName))
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region


    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myTSMI As ToolStripMenuItem
        Dim MenuTag As Object = Nothing

        Try
            myTSMI = TryCast(sender, ToolStripMenuItem)

            If Not myTSMI Is Nothing Then
                MenuTag = myTSMI.Tag
            End If

            ' Items without a numeric Tag are ignored.
            If Not IsNumeric(MenuTag) Then Exit Sub

            Select Case CInt(MenuTag)
                Case cCMenu_Add
                    RaiseEvent AddRingausgabe()
                Case cCMenu_Delete
                    Dim FremdsystemGUIDs As New List(Of String)
                    ' All selected records are deleted together; GUIDs are normalised with
                    ' FormatGUID_Std before they are passed on.
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                    For Position As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        FremdsystemGUIDs.Add(FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(Position).Record("GUID_Ausgabe").ToString))
                    Next
                    If FremdsystemGUIDs.Count = 0 Then Exit Sub

                    DeleteRingausgabe(FremdsystemGUIDs)


                Case cCMenu_Edit

                    ' Edit needs exactly one selected record, matching the enable rule in
                    ' _ContextMenu_Opening.
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    Dim GUID_Ausgabe As String = FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record("GUID_Ausgabe").ToString)

                    RaiseEvent EditRingausgabe(GUID_Ausgabe)

            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Add is always enabled; Edit needs exactly one selected record, and Delete needs at least
    ''' one.
    ''' </summary>
    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        Me._ContextMenu.Items(cCMenu_Edit.ToString).Enabled = (Me.GridGroupingControl.Table.SelectedRecords.Count = 1)
        Me._ContextMenu.Items(cCMenu_Delete.ToString).Enabled = Me.GridGroupingControl.Table.SelectedRecords.Count > 0
    End Sub

    ''' <summary>
    ''' Asks once for the whole list, with the singular or plural text depending on the count;
    ''' answering No leaves every record in place.
    ''' </summary>
    Private Sub DeleteRingausgabe(sGUIDs As List(Of String))
        Try
            If sGUIDs.Count = 0 Then Exit Sub
            If sGUIDs.Count = 1 Then
                If MessageBox.Show("Möchten Sie die ausgewählte Ringausgabe wirklich löschen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Else
                If MessageBox.Show("Möchten Sie die ausgewählten Ringausgaben wirklich löschen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            End If
            Dim apacs_rings As clsRingausgabe
            Dim Fehler As New StringBuilder
            ' Records are deleted one by one. If one Delete throws, its message is collected and
            ' the remaining GUIDs are still processed.
            For Each sGUID_Ausgabe As String In sGUIDs
                Try
                    apacs_rings = New clsRingausgabe(Me._App, sGUID_Ausgabe)
                    apacs_rings.Delete()
                Catch exDel As Exception
                    Fehler.AppendLine(exDel.Message)
                End Try
            Next

            ' The grid is reset and reloaded even when some deletes failed, so it shows what is
            ' actually left; the collected errors are shown afterwards.
            Me._Data.ResetDataset()

            FillData()
            If Fehler.Length > 0 Then MessageBox.Show(Fehler.ToString, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Public entry for hosts; builds the same GUID list as the Delete menu item and goes through
    ''' the same confirmation.
    ''' </summary>
    Public Sub DeleteSelectedItems()
        Dim FremdsystemGUIDs As List(Of String)
        Dim i As Integer

        Try
            FremdsystemGUIDs = New List(Of String)
            If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

            For i = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                FremdsystemGUIDs.Add(FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record("GUID_Ausgabe").ToString))
            Next
            If FremdsystemGUIDs.Count = 0 Then Exit Sub

            DeleteRingausgabe(FremdsystemGUIDs)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As System.Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        ' For these two cell types, DateTime columns are shown as day/month/year without a time
        ' part, and Handled is set for every column.
        If e.TableCellIdentity.TableCellType = CType(25, GridTableCellType) Or e.TableCellIdentity.TableCellType = CType(26, GridTableCellType) Then
            If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType = Type.GetType("System.DateTime") Then
                e.Style.Format = "dd/MM/yyyy"
                e.Handled = True
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click on an unselected record replaces the selection with that record, so the
    ''' context menu acts on the clicked row. A right-click inside an existing multi-selection keeps
    ''' it, and a click above the records clears it, which disables Edit and Delete.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlMouseDown(sender As System.Object, e As GridTableControlMouseEventArgs) Handles GridGroupingControl.TableControlMouseDown
        Dim MButton As MouseButtons = e.Inner.Button
        Dim i, j As Integer
        Select Case MButton
            Case Windows.Forms.MouseButtons.Right
                Me.GridGroupingControl.TableControl.PointToRowCol(e.Inner.Location, i, j)
                ' Turns the grid-model row into a record index; for example model row 2 with no
                ' filter bar becomes record 0.
                TableModelIndex2TableIndex(i, j, Me.GridGroupingControl)
                If i > -1 Then
                    If Not Me.GridGroupingControl.Table.Records(i).IsSelected Then
                        Me.GridGroupingControl.Table.SelectedRecords.Clear()
                        Me.GridGroupingControl.Table.SelectedRecords.Add(Me.GridGroupingControl.Table.Records(i))
                    End If
                Else
                    Me.GridGroupingControl.Table.SelectedRecords.Clear()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only resize reasons not named in the cases below reach Case Else and are saved; the listed
    ''' cases do nothing. Widths are then stored for every visible column, not only the resized
    ''' ones.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlResizingColumns(sender As System.Object, e As GridTableControlResizingColumnsEventArgs) Handles GridGroupingControl.TableControlResizingColumns
        Dim _Registry As New clsRegistry
        Dim left As Integer = e.Inner.Columns.Left
        Dim right As Integer = e.Inner.Columns.Right

        Try
            If Me._LoadingInProgress Then Exit Sub

            Select Case e.Inner.Reason
                Case GridResizeCellsReason.Add
                Case GridResizeCellsReason.DoubleClick
                Case GridResizeCellsReason.DragMove
                    'Ignore
                Case GridResizeCellsReason.Indexes
                Case GridResizeCellsReason.Move
                Case GridResizeCellsReason.Remove
                Case GridResizeCellsReason.Resizing, GridResizeCellsReason.SmartSizing
                Case Else
                    Dim ColumnsWidth As String = _Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsWidth", "")
                    Dim ColumnsWidth_Hash As Collections.Hashtable = BaseClasses.clsGlobalFunctions.StringToHashTable(ColumnsWidth)

                    'Visible Columns => Columns
                    TableModelIndex2TableIndex(0, left, Me.GridGroupingControl)
                    TableModelIndex2TableIndex(0, right, Me.GridGroupingControl)

                    Dim Width As Integer
                    Dim FieldName As String

                    For i As Integer = 0 To Me.GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                        FieldName = Me.ColumnName(i)
                        Width = Me.GridGroupingControl.TableDescriptor.Columns(FieldName).Width

                        ' Columns inside the resized range take the new width from the event; the
                        ' others keep their current width.
                        If i >= left And i <= right Then Width = e.Inner.Width 'Gesizte Spalten
                        ' Removing first is needed because Hashtable.Add throws on a key that
                        ' already exists.
                        If ColumnsWidth_Hash.ContainsKey(FieldName) Then ColumnsWidth_Hash.Remove(FieldName)
                        ColumnsWidth_Hash.Add(FieldName, Width)
                    Next
                    ColumnsWidth = BaseClasses.clsGlobalFunctions.HashtableToString(ColumnsWidth_Hash)
                    _Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsWidth", ColumnsWidth)
            End Select

        Catch ex As Exception

        End Try
    End Sub

#Region "Klick HIlfsfunktionen"
    ''' <summary>
    ''' Subtracts one column for a shown row header, one row for a shown filter bar, and two more
    ''' rows; for example model row 5 with a filter bar gives record index 2.
    ''' </summary>
    Private Sub TableModelIndex2TableIndex(ByRef RowIndex As Integer, ByRef ColIndex As Integer, GridGroupingControl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
        Try
            If GridGroupingControl Is Nothing Then Exit Sub

            If GridGroupingControl.TableOptions.ShowRowHeader Then ColIndex -= 1

            If Me.GridGroupingControl.TopLevelGroupOptions.ShowFilterBar Then
                RowIndex -= 1
            End If

            RowIndex -= 2
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exact reverse of TableModelIndex2TableIndex, adding the same offsets.
    ''' </summary>
    Private Sub TableIndex2TableModelIndex(ByRef RowIndex As Integer, ByRef ColIndex As Integer, GridGroupingControl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
        Try
            If GridGroupingControl Is Nothing Then Exit Sub

            If GridGroupingControl.TableOptions.ShowRowHeader Then ColIndex += 1

            If Me.GridGroupingControl.TopLevelGroupOptions.ShowFilterBar Then
                RowIndex += 1
            End If
            RowIndex += 2
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Rewrites the saved order after a visible column is moved: the moved column's name is removed
    ''' from the saved list and inserted again right after its new left neighbour. Example: saved
    ''' "A|B|C|", visible now A,C,B with e.Index 1 gives LeftPeer A and the new string "A|C|B|".
    ''' </summary>
    Private Sub VisibleColumns_Changed(ByVal sender As Object, ByVal e As Syncfusion.Collections.ListPropertyChangedEventArgs)
        Dim _Registry As New clsRegistry
        Dim ColumnsPosition() As String
        Dim LeftPeer As String
        Dim SB As New StringBuilder
        Dim OldField As String
        Dim TMP As String

        Try
            ' Ignored during FillData, whose column removals and moves would otherwise be saved as
            ' the user's order.
            If Me._LoadingInProgress Then Exit Sub

            ' Only this one action value is handled; any other change to the collection leaves the
            ' registry untouched.
            If e.Action <> 3 Then Exit Sub
            TMP = _Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsPosition", "")
            ColumnsPosition = TMP.Split("|"c)
            If TMP.Trim <> "" Then
                If e.Index > 0 Then
                    LeftPeer = Me.GridGroupingControl.TableDescriptor.VisibleColumns(e.Index - 1).Name
                Else
                    LeftPeer = ""
                    ' A column moved to the first place has no left neighbour, so it is written
                    ' first and skipped again in the loop below.
                    SB.Append(Me.GridGroupingControl.TableDescriptor.VisibleColumns(e.Index).Name & "|")
                End If

                '******************************
                'Sorgt dafür das neue Spalten
                'hinten angehangen und nicht falsch
                'eingefügt werden
                'Left Peer+Neue Spalte
                '******************************
                ColumnsPosition = TMP.Split("|"c)
                For j As Integer = 0 To ColumnsPosition.Length - 1
                    OldField = ColumnsPosition(j)
                    If OldField <> Me.GridGroupingControl.TableDescriptor.VisibleColumns(e.Index).Name Then
                        If OldField.Trim <> "" Then
                            SB.Append(OldField & "|")
                            If OldField = LeftPeer Then SB.Append(Me.GridGroupingControl.TableDescriptor.VisibleColumns(e.Index).Name & "|")
                        End If
                    End If
                Next
                _Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsPosition", SB.ToString)
            Else
                ' With nothing saved yet, the full current visible order is saved instead.
                For j As Integer = 0 To Me.GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                    SB.Append(Me.GridGroupingControl.TableDescriptor.VisibleColumns(j).Name & "|")
                Next
                _Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "ColumnsPosition", SB.ToString)
            End If

        Catch ex As Exception

        End Try
    End Sub

End Class
