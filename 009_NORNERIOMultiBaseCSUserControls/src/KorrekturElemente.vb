' Lists the correction entries of either one Beobachtung or one Ort in a read-only Syncfusion
' grouping grid, with a status icon, an owner tooltip and a certificate mark per row. Setting
' Application runs InitForm, which configures the grid and builds the context menu; RefreshGrid
' returns at once while no application is set. RefreshGrid resets the list, builds a WHERE clause
' from the status filter and the active Beobachtung or Ort, and binds the first table of the
' list's dataset. Per-cell grid events then add icons and tooltips, and editing by menu or
' double-click opens frmEditKorrekturElement and reloads the grid when it returns OK.
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Drawing

Public Class KorrekturElemente

#Region "Deklarationen"

    ''' <summary>
    ''' Section name under which this control's settings, such as IsShowClosedItems, are stored in
    ''' the application's form settings.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.KorrekturElemente"

    Private _App As clsApplication = Nothing

    Private _KorrekturElementeList As clsKorrekturElementeList = Nothing

    Private _ImageList As ImageList = Nothing
    ''' <summary>
    ''' Name of the column that shows the status icon; empty until QueryCellStyleInfo first sets it
    ''' to the first visible column.
    ''' </summary>
    Private _TypIconsField As String = ""

    Private _Beobachtung As clsBeobachtung = Nothing
    Private _Ort As clsOrt = Nothing

    ''' <summary>
    ''' Shared by every instance of the control and created on first use by IconPainter.
    ''' </summary>
    Private Shared _IconPainter As IconPaint

    ''' <summary>
    ''' Each command number serves as the menu item's key (as text) and as the value Menu_Clicked
    ''' reads back from the item's Tag.
    ''' </summary>
    Public Const cCMenu_CopyValue As Integer = 1001
    Public Const cCMenu_EditKorrekturElement As Integer = 1002
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

#End Region

    Public Sub New()

        CanEdit = True
        InitializeComponent()

    End Sub

    Public Property CanEdit As Boolean

    ''' <summary>
    ''' Beobachtung and Ort are used one at a time: assigning a Beobachtung disposes and drops any
    ''' current Ort. Assigning Nothing leaves the Ort in place.
    ''' </summary>
    Public Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As clsBeobachtung)

            _Beobachtung = value
            If _Beobachtung IsNot Nothing Then
                If _Ort IsNot Nothing Then _Ort.Dispose()
                _Ort = Nothing
            End If

        End Set
    End Property
    ''' <summary>
    ''' Assigning an Ort only drops the Beobachtung reference without disposing it; RefreshGrid
    ''' checks Beobachtung first, so this clearing is what lets the Ort filter apply.
    ''' </summary>
    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)

            _Ort = value
            If _Ort IsNot Nothing Then _Beobachtung = Nothing

        End Set
    End Property

    ''' <summary>
    ''' Needs at least one visible column; the name can change when columns are hidden or reordered,
    ''' which QueryCellStyleInfo checks on every field cell.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String
        Get
            Return GridGroupingControl.TableDescriptor.VisibleColumns.Item(0).Name
        End Get
    End Property

    <Browsable(False)>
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
    ''' Created on first access, and again after Dispose has dropped it.
    ''' </summary>
    Private ReadOnly Property KorrekturElementeList As clsKorrekturElementeList
        Get

            If _KorrekturElementeList Is Nothing Then
                _KorrekturElementeList = New clsKorrekturElementeList(_App)
            End If

            Return _KorrekturElementeList

        End Get
    End Property

    ''' <summary>
    ''' The keys are added in the order red, yellow, green, so image indexes 0, 1 and 2 match status
    ''' values 0, 1 and 2 in QueryCellStyleInfo.
    ''' </summary>
    Private ReadOnly Property ImageList As ImageList
        Get

            If _ImageList Is Nothing Then

                Dim _Ressourcen As New Standard.RessourcenFiles.clsRessourcen()

                _ImageList = New ImageList
                With _ImageList
                    .ColorDepth = ColorDepth.Depth32Bit
                    .ImageSize = New Size(16, 16)
                    .Images.Add("red", _Ressourcen.GetImage(Standard.RessourcenFiles.eIcons16.UsergroupRed))
                    .Images.Add("yellow", _Ressourcen.GetImage(Standard.RessourcenFiles.eIcons16.UsergroupYellow))
                    .Images.Add("green", _Ressourcen.GetImage(Standard.RessourcenFiles.eIcons16.UsergroupGreen))
                End With

            End If

            Return _ImageList

        End Get
    End Property

    ''' <summary>
    ''' Resources are looked up under the prefix "LockStatusProvider." in this control's assembly.
    ''' </summary>
    Private Shared ReadOnly Property IconPainter As IconPaint
        Get

            Dim LockStatusProvider As String = "LockStatusProvider"

            If _IconPainter Is Nothing Then
                _IconPainter = New IconPaint(LockStatusProvider & ".", GetType(KorrekturElemente).Assembly)
            End If
            Return _IconPainter

        End Get
    End Property

#Region "Formulareigenschaften"

    Public Property IsShowClosedItems As Boolean
        Get

            ' Stored as "1" or "0" and read back with CBool; the default "0" gives False, and with
            ' no application the filter is always off.
            If _App Is Nothing Then Return False Else Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowClosedItems", "0"))

        End Get
        Set(value As Boolean)

            If _App Is Nothing Then Return

            ' Saving triggers an immediate reload, so the grid reflects the new status filter at
            ' once.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowClosedItems", CStr(IIf(value, "1", "0")))
            RefreshGrid()

        End Set
    End Property

#End Region
#Region "Construktors - Destructors"

    ''' <summary>
    ''' Runs on every assignment of Application; with Nothing it does nothing, so the grid stays
    ''' hidden until RefreshGrid makes it visible.
    ''' </summary>
    Private Sub InitForm()

        If _App Is Nothing Then Return

        With GridGroupingControl

            ' Hidden here and shown again only inside RefreshGrid, so no empty, unbound grid is
            ' displayed.
            .Visible = False

            .IsUseInternColumnRemove = False
            .IsUseInternColumnSelection = False
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowEnableFilterBar = False

            .IsReadOnly = True

            .ShowColumnHeaders = False
            .ShowRowHeaders = False

            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' These columns are loaded but not shown; ID_Status, Eigentümer and
            ' GUID_KorrekturElement are still read from the records for icons, tooltips and
            ' editing.
            .ExcludeColumns.Add("ID_Owner")
            .ExcludeColumns.Add("ID_Status")
            .ExcludeColumns.Add("Date_Create")
            .ExcludeColumns.Add("Date_Changed")
            .ExcludeColumns.Add("Status")
            .ExcludeColumns.Add("Eigentümer")
            .ExcludeColumns.Add("Bemerkung")
            .ExcludeColumns.Add("GUID_KorrekturElement")
            .ExcludeColumns.Add("GUID_Daten")
            .ExcludeColumns.Add("GUID_Ort")

            .BorderStyle = BorderStyle.None

        End With

        ' Attached on each InitForm run, so setting Application again adds another handler.
        AddHandler GridGroupingControl.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

        ContextMenu_Init()

    End Sub

    ''' <summary>
    ''' All other columns keep the size the grid computes.
    ''' </summary>
    Private Sub TableModel_QueryColWidth(sender As Object, e As GridRowColSizeEventArgs)

        Select Case e.Index

            Case 1               'Specific column is resized

                e.Size = GridGroupingControl.ClientSize.Width
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Uses _App, which InitForm has already checked for Nothing; the strip replaces any earlier
    ''' one on the grid.
    ''' </summary>
    Private Sub ContextMenu_Init()

        _ContextMenu = New ContextMenuStrip()

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Both items route to Menu_Clicked, which tells them apart by their Tag.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_CopyValue.ToString, "Kopieren", cCMenu_CopyValue, Nothing, "Kopiert den Wert der Zelle in die Zwischenablage", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_EditKorrekturElement.ToString, "Korrektureintrag bearbeiten", cCMenu_EditKorrekturElement, Nothing, "Korrektureintrag bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        GridGroupingControl.ContextMenuStrip = _ContextMenu

    End Sub

    ''' <summary>
    ''' Clicks on anything other than a ToolStripMenuItem leave the Tag at Nothing and are ignored
    ''' by the numeric check.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim _Tag As Object = Nothing

        Dim _ToolStripItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If _ToolStripItem IsNot Nothing Then
            _Tag = _ToolStripItem.Tag
        End If

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(_Tag) = False Then Return

        Select Case CInt(_Tag)

            Case cCMenu_CopyValue

                ' An empty cell value copies nothing, so the clipboard keeps its previous content.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Return
                Clipboard.SetText(CStr(Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.LastContextMenuValue, "")))

            Case cCMenu_EditKorrekturElement

                EditSelectedKorrekturElement()

        End Select

    End Sub

#End Region

#Region ".Methods"

    ''' <summary>
    ''' Reapplied on each refresh so changes to the application's view options take effect without
    ''' rebuilding the control.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingControl

            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .MultiSelect = False

        End With

    End Sub

    ''' <summary>
    ''' Shows the wait cursor for the whole reload and restores the default cursor at the end.
    ''' </summary>
    Public Sub RefreshGrid()

        Dim _ID_Status As String = ""

        If _App Is Nothing Then Return

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Clears the previous result before the new WHERE clause is set and the dataset is read
        ' again.
        KorrekturElementeList.Reset()

        SetGridOptions()

        ' Status 0 and 1 are always shown; status 2 is added only when IsShowClosedItems is on,
        ' e.g. giving "ID_Status IN (0,1,2)".
        If IsShowClosedItems Then
            _ID_Status = "0,1,2"
        Else
            _ID_Status = "0,1"
        End If

#Region "WhereClause"

        With GridGroupingControl

            .IsReadOnly = True
            .BeginUpdate()

            .Visible = True

            ' Beobachtung wins over Ort; both DBMS branches compare the GUID column with the value
            ' formatted by FormatGUID for the current connection.
            If _Beobachtung IsNot Nothing Then

                Select Case Application.Database.DBMS

                    Case Enums.eDBMS.eOracle
                        KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status IN (" & _ID_Status & ") AND " & "tblKorrekturElemente.GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me.Beobachtung.GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                    Case Else
                        KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status IN (" & _ID_Status & ") AND " & "tblKorrekturElemente.GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(Me.Beobachtung.GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                End Select


            ElseIf _Ort IsNot Nothing Then

                Select Case Application.Database.DBMS

                    Case Enums.eDBMS.eOracle
                        KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status IN (" & _ID_Status & ") AND " & "tblKorrekturElemente.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True)
                    Case Else
                        KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status IN (" & _ID_Status & ") AND " & "tblKorrekturElemente.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True)
                End Select

            Else
                ' With neither Beobachtung nor Ort set the condition is never true, so the grid is
                ' bound to an empty table.
                KorrekturElementeList.WhereClause = "1=0"
            End If

#End Region

            ' Binds the first table of the list's dataset.
            .SetDataSource(KorrekturElementeList.Dataset.Tables.Item(0), True, True)

            ' On the first load _TypIconsField is still empty and this check fails;
            ' QueryCellStyleInfo attaches the image list then, and later reloads reattach it here.
            If .TableDescriptor.Columns.Contains(_TypIconsField) Then
                .TableDescriptor.Columns.Item(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = ImageList
            End If

        End With

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Sets the owner tooltip, the status icon in the first visible column, and fixed text style
    ''' for record field cells.
    ''' </summary>
    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo

        Dim _Record As GridRecord
        ' Text colour and format are captured on entry and written back at the end.
        Dim _TextColor As Color = e.Style.TextColor
        Dim _Format As String = e.Style.Format

        _Record = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If _Record Is Nothing Then Return

        Select Case e.TableCellIdentity.TableCellType

            Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell

                With _Record
                    ' Every record field cell, whatever its column, gets the row's owner text as
                    ' tooltip; a null owner gives an empty tip.
                    Dim _Value As String = CStr(Standard.Components.clsGlobalFunctions.NZ(.Item(GridGroupingControl.Column_DataBaseFieldName("Eigentümer")), ""))
                    e.Style.CellTipText = _Value
                End With


        End Select

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        ' Only field cells get past this point. Other cells leave here.
        Select Case e.TableCellIdentity.TableCellType

            Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell
                'ok

            Case Else
                Exit Sub

        End Select

        ' Moves the image list to whichever column is now first visible, so the icon follows
        ' column reordering.
        If FirstVisibleField <> _TypIconsField Then
            _TypIconsField = FirstVisibleField
            GridGroupingControl.TableDescriptor.Columns.Item(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = ImageList
        End If

        Select Case e.TableCellIdentity.Column.Name

            Case _TypIconsField

                ' A null status counts as 0.
                Dim _State As Object = Standard.Components.clsGlobalFunctions.NZ(_Record.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Status")), 0)

                ' Example: status 1 gives image 1 (yellow); 2 gives green; 0 and any unknown value
                ' give red.
                Select Case _State
                    Case 0
                        e.Style.ImageIndex = 0
                    Case 1
                        e.Style.ImageIndex = 1
                    Case 2
                        e.Style.ImageIndex = 2
                    Case Else
                        e.Style.ImageIndex = 0
                End Select

        End Select

        ' Restores the values read at entry and turns off wrapping; Handled stops further default
        ' styling for this cell.
        e.Style.TextColor = _TextColor
        e.Style.WrapText = False
        e.Style.Format = _Format

        e.Handled = True

    End Sub

    ''' <summary>
    ''' Runs before the menu is shown, so item states match the cell and selection at the moment of
    ''' opening.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening

        _ContextMenu.Items.Item(cCMenu_CopyValue.ToString).Enabled = GridGroupingControl.LastContextMenuValue IsNot Nothing
        ' Editing is enabled only with exactly one selected record and CanEdit true.
        _ContextMenu.Items.Item(cCMenu_EditKorrekturElement.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1 And CanEdit

    End Sub

    ''' <summary>
    ''' Compares trimmed, lower-cased GUID text, so case and surrounding spaces don't matter;
    ''' returns the position in Table.Records, or -1 when no record matches.
    ''' </summary>
    Public Function GetRowIndex(KeyValue As String) As Integer

        For i As Integer = 0 To GridGroupingControl.Table.Records.Count - 1

            If GridGroupingControl.Table.Records(i).Item(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement")).ToString.Trim.ToLower = KeyValue.Trim.ToLower Then Return i

        Next

        Return -1

    End Function


    ''' <summary>
    ''' With several records selected only the first one is edited.
    ''' </summary>
    Public Sub EditSelectedKorrekturElement()

        If CanEdit = False Then Return

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

        ' A null GUID becomes an empty string, which the GUID_Empty check then rejects.
        Dim GUID_Artikel As String = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords.Item(0).Record.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement")), "").ToString

        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Artikel) Then Return

        EditKorrekturElement(GUID_Artikel)

    End Sub

    ''' <summary>
    ''' The grid is reloaded only when the dialog closes with OK; any other result leaves it
    ''' untouched.
    ''' </summary>
    Private Sub EditKorrekturElement(GUID_KorrekturElement As String)

        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then Exit Sub

        Dim newForm As New frmEditKorrekturElement

        With newForm
            .Application = _App
            .GUID_KorrekturElement = GUID_KorrekturElement

            If .ShowDialog = DialogResult.OK Then RefreshGrid()

        End With

    End Sub

    ''' <summary>
    ''' Reads the GUID from the record at RowIndex in Table.Records and opens the same edit dialog
    ''' as the context menu.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick

        If CanEdit = False Then Return

        Dim GUID_KorrekturElement As String = Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.Records.Item(RowIndex).Item(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement")), "").ToString

        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then Return

        EditKorrekturElement(GUID_KorrekturElement)

    End Sub

    ''' <summary>
    ''' Reload requests raised by the grid itself go through the same full RefreshGrid path.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid

        RefreshGrid()

    End Sub

    ''' <summary>
    ''' Resets and drops the list, so the next access through KorrekturElementeList creates a new
    ''' one.
    ''' </summary>
    Public Overloads Sub Dispose()

        If _KorrekturElementeList IsNot Nothing Then _KorrekturElementeList.Reset()
        _KorrekturElementeList = Nothing

    End Sub

    ''' <summary>
    ''' Runs after each cell is drawn and adds a certificate icon to the right edge of record field
    ''' cells whose owner is not blank.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(sender As Object, e As GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn

        Dim _Style As GridTableCellStyleInfo = CType(e.Inner.Style, GridTableCellStyleInfo)

        Select Case _Style.TableCellIdentity.TableCellType

            Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell

                Dim _Record As Record = e.TableControl.Table.DisplayElements.Item(e.Inner.RowIndex).ParentRecord
                If _Record IsNot Nothing Then

                    ' Skipped entirely when the data has no owner column.
                    If GridGroupingControl.TableDescriptor.Columns.Contains(GridGroupingControl.Column_DataBaseFieldName("Eigentümer")) Then

                        If _Record.Item(GridGroupingControl.Column_DataBaseFieldName("Eigentümer")).ToString.Trim <> "" Then

                            ' A 15-pixel strip at the cell's right edge, shifted 6 pixels left:
                            ' for a cell ending at x=200 it spans 179 to 194.
                            Dim rectPainter As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
                            rectPainter.Offset(-6, 0)

                            ' Uses the shared IconPainter with a transparent background, so the
                            ' cell's own colours stay visible around the icon.
                            IconPainter.PaintIcon(e.Inner.Graphics, rectPainter, Point.Empty, CType(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Certificate), Bitmap), Color.Transparent)

                        End If

                    End If

                End If

        End Select

    End Sub

#End Region

End Class
