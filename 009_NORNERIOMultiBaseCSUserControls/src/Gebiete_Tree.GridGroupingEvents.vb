' Manages a grid of place (Ort) records: it draws their icons and owner tooltips, reports
' selection changes, and moves places by drag and drop onto group folder rows. Drags start either
' from selected grid rows (TableControlMouseDown) or from a tree node (trvGebiete_ItemDrag). Both
' hand over a VB Collection of GUID strings, the only data format DragOver and DragDrop accept.
' DragOver marks the hovered group row by adding it to the selection and tracks it in
' _GridGroupingDragSelectedItem. DragDrop filters the GUIDs, checks spatial units, sets the new
' parent and reloads the former parent's list. _SelectionInProgress lets SelectAll and
' ClearSelection mute the SelectionChanged handler so they can raise their own events once.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports DevExpress.Utils.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

    '---> Drag and Drop Items (GridGrouping)

    ' Context Menu Zeug...

#End Region

#Region "Events"
#End Region

#Region "Orte Listview Routinen"
    'Drag and Drop GridGrouping-Control
    Private Sub GridGroupingControl_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles GridGroupingControl.DragOver
        Dim RowIndex As Integer = 0
        Dim ColIndex As Integer = 0
        Dim rec As Record
        Dim ptFindCellMousePos As Point
        Dim ptFindCellClientPos As Point

        ' WinForms registers a dragged object under its type's full name, so this check accepts
        ' the Collection sent by both drag sources in this class.
        If e.Data.GetDataPresent("Microsoft.VisualBasic.Collection") = False Then
            e.Effect = DragDropEffects.None
            Return
        End If

        ' The static MousePosition is in screen coordinates and must be converted to grid client
        ' coordinates before PointToRowCol can find the cell.
        ptFindCellMousePos = MousePosition
        ptFindCellClientPos = GridGroupingControl.PointToClient(ptFindCellMousePos)

        GridGroupingControl.Focus()
        GridGroupingControl.TableControl.PointToRowCol(ptFindCellClientPos, RowIndex, ColIndex)

        ' Outside any cell, no drop is offered.
        If RowIndex < 0 Or ColIndex < 0 Then
            e.Effect = DragDropEffects.None
        Else
            ' Only group folder rows, where Flag_Group is true, act as drop targets.
            rec = GridGroupingControl.TableControl.Table.DisplayElements(RowIndex).ParentRecord
            If rec IsNot Nothing AndAlso CBool(rec("Flag_Group")) = True Then
                ''Wenn ein Ort hier fallen gelassen wird dann..
                e.Effect = DragDropEffects.Move

                ' When the cursor moves from one group row to another, the previous marker is
                ' deselected first. This only happens if the row under the cursor is a different
                ' row, so hovering over the same row does not flicker.
                If _GridGroupingDragSelectedItem IsNot Nothing Then
                    If _GridGroupingDragSelectedItem IsNot rec Then
                        If GridGroupingControl.Table.SelectedRecords.Contains(_GridGroupingDragSelectedItem) Then
                            GridGroupingControl.Table.SelectedRecords.Remove(_GridGroupingDragSelectedItem)
                            _GridGroupingDragSelectedItem = Nothing
                        End If
                    End If
                End If

                ' The hovered row becomes the new marker only if it was not already selected. A
                ' row the user selected before the drag is therefore never stored, and leaving it
                ' will not deselect it.
                If GridGroupingControl.Table.SelectedRecords.Contains(rec) = False Then
                    _GridGroupingDragSelectedItem = rec

                    If _GridGroupingDragSelectedItem IsNot Nothing Then
                        If GridGroupingControl.Table.SelectedRecords.Contains(_GridGroupingDragSelectedItem) = False Then
                            GridGroupingControl.Table.SelectedRecords.Add(_GridGroupingDragSelectedItem)
                            GridGroupingControl.Invalidate()
                        End If
                    End If
                End If

            Else
                ' Leaving the group rows removes the marker from the selection and forgets it.
                ' Invalidate then repaints the grid.
                If _GridGroupingDragSelectedItem IsNot Nothing Then
                    If GridGroupingControl.Table.SelectedRecords.Contains(_GridGroupingDragSelectedItem) Then
                        GridGroupingControl.Table.SelectedRecords.Remove(_GridGroupingDragSelectedItem)
                        _GridGroupingDragSelectedItem = Nothing
                        GridGroupingControl.Invalidate()
                    End If
                End If

                e.Effect = DragDropEffects.None
            End If
        End If

    End Sub
    'Drag and Drop GridGrouping-Control
    Private Sub GridGroupingControl_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles GridGroupingControl.DragDrop
        Dim RowIndex As Integer : Dim ColIndex As Integer
        Dim rec As Record
        Dim ptFindCellMousePos As Point
        Dim ptFindCellClientPos As Point
        Dim str_GUIDs_ORTE As New Collection
        Dim myOrt As clsOrt
        Dim GUID_Parent_OLD As String = ""
        Dim GUID_Ort As String = ""
        Dim Liste_Moveable As New List(Of String)
        Dim MoveRegionen As Boolean = False
        Dim Pos As Integer
        Dim Cancel As Boolean = False

        Dim i As Integer

        ' The same format check and cell lookup as in DragOver. Every early exit before the wait
        ' cursor is set leaves the cursor untouched.
        If e.Data Is Nothing Then Exit Sub
        If e.Data.GetDataPresent("Microsoft.VisualBasic.Collection") = False Then
            Exit Sub
        Else

            ptFindCellMousePos = MousePosition
            ptFindCellClientPos = GridGroupingControl.PointToClient(ptFindCellMousePos)

            GridGroupingControl.Focus()
            GridGroupingControl.TableControl.PointToRowCol(ptFindCellClientPos, RowIndex, ColIndex)

            If RowIndex < 0 Or ColIndex < 0 Then
                Exit Sub
            Else
                rec = GridGroupingControl.TableControl.Table.DisplayElements(RowIndex).ParentRecord

                ' Only a group folder row accepts the drop, and its GUID_Ort becomes the new
                ' parent.
                If rec IsNot Nothing AndAlso CBool(rec("Flag_Group")) = True Then
                    ''Wenn ein Ort hier fallen gelassen wird dann..

                    GUID_Ort = NZ(rec("GUID_Ort"), "").ToString

                    ' The dragged Collection holds GUID strings, indexed from 1.
                    str_GUIDs_ORTE = TryCast(e.Data.GetData("Microsoft.VisualBasic.Collection"), Collection)

                    ' z.B. Wurzelknoten etc. gibt es nicht in der Datenbank.
                    If str_GUIDs_ORTE.Count > 0 Then
                        ' The loop runs backwards because Collection.Remove shifts later items
                        ' down. With 3 items, removing item 2 in a forward loop would move the old
                        ' item 3 to index 2 and skip it.
                        For Pos = str_GUIDs_ORTE.Count To 1 Step -1
                            If CanEdit(CStr(str_GUIDs_ORTE(Pos)), False) = False Then
                                str_GUIDs_ORTE.Remove(Pos)
                            End If
                        Next
                    End If


                    ' Every entry was rejected by CanEdit.
                    If str_GUIDs_ORTE.Count = 0 Then
                        ' nothing
                        Exit Sub
                    End If

                    ' wenn besondere Raumstrukturen selected sind und schon FolderItems vorhanden sind... Checken
                    RaiseEvent BeforeMove(Cancel)
                    ' A handler of BeforeMove can stop the move by setting Cancel.
                    If Cancel = True Then
                        Exit Sub
                    End If

                    ' A target row without a GUID cannot become a parent.
                    If GUID_Ort.Trim = "" Then
                        Exit Sub
                    End If

                    ' DoEvents lets the wait cursor appear before the clsOrt objects are loaded.
                    ' From here on, every exit resets the cursor.
                    Me.Cursor = Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()

                    ' Builds Liste_Moveable. It skips blank and all-zero GUID strings (the tree
                    ' drag always puts one such placeholder first) and places whose CanBeParent
                    ' rejects the target.
                    For i = 1 To str_GUIDs_ORTE.Count

                        If str_GUIDs_ORTE.Item(i).ToString.Trim <> "" Then
                            If str_GUIDs_ORTE.Item(i).ToString <> System.Guid.Empty.ToString Then
                                ' Gesamten Verwendungsartname
                                ' und Geometrie-Typ rausfinden
                                myOrt = New clsOrt(_App, FormatGUID_Std(str_GUIDs_ORTE.Item(i).ToString), False)

                                If myOrt.CanBeParent(GUID_Ort) = False Then
                                    Continue For
                                End If


                                ' GUID_Parent_OLD is taken from the first place whose current
                                ' parent differs from the target and is then kept, even if later
                                ' places have other parents. If every place already sits under the
                                ' target, it stays empty.
                                If GUID_Parent_OLD.Trim = "" Then
                                    If GUID_Equal(myOrt.GUID_Parent, GUID_Ort) = False Then GUID_Parent_OLD = FormatGUID_Std(myOrt.GUID_Parent)
                                End If

                                ' The original string from the Collection is stored, not its
                                ' FormatGUID_Std form.
                                Liste_Moveable.Add(CStr(str_GUIDs_ORTE.Item(i)))
                            End If
                        End If
                    Next

                    ' No place passed the checks, so nothing is moved.
                    If Liste_Moveable.Count = 0 Then

                        Me.Cursor = Cursors.Default
                        System.Windows.Forms.Application.DoEvents()
                        Exit Sub
                    End If

                    ' The region and spatial-unit checks run only when the old folder is known and
                    ' differs from the target. Otherwise the code goes straight to setting the
                    ' parent.
                    If GUID_Parent_OLD.Trim <> "" And GUID_Ort.Trim <> "" And GUID_Equal(GUID_Parent_OLD.Trim, GUID_Ort.Trim) = False Then
                        ' Es darf nun sowohl
                        ' Besitzerübergreifend
                        ' als auch regionsübergreifend
                        ' ohne spezielle Raumstruktur
                        ' verschoben werden
                        If Functionen.CompareRegionenFromOrte(_App, GUID_Parent_OLD, GUID_Ort) = False Then
                            ' Asks whether the spatial units that the old folder passed on, but
                            ' the new folder does not, should be added directly to the moved
                            ' places. Yes sets MoveRegionen, No moves without them, and Cancel or
                            ' closing the dialog aborts.
                            Select Case MessageBox.Show("Der neue Zielordner vererbt nicht alle räumlichen Einheiten an die zu verschiebenen Orte, die der bisherige Ordner vererbt hat." & vbNewLine & vbNewLine & "Möchten Sie die nun fehlenden räumlichen Einheiten direkt an die zu verschiebenen Orten übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                Case System.Windows.Forms.DialogResult.Yes
                                    'Regionen bei Liste_Moveable anfügen
                                    MoveRegionen = True
                                Case System.Windows.Forms.DialogResult.No
                                    MoveRegionen = False
                                Case Else
                                    Me.Cursor = Cursors.Default
                                    System.Windows.Forms.Application.DoEvents()
                                    Exit Sub
                            End Select
                        End If

                        ' CheckRaemlicheEinheitenMove receives the user's MoveRegionen choice and
                        ' has the final say. False aborts the move.
                        If CheckRaemlicheEinheitenMove(Liste_Moveable, GUID_Parent_OLD, GUID_Ort, MoveRegionen) = False Then
                            Me.Cursor = Cursors.Default
                            System.Windows.Forms.Application.DoEvents()
                            Exit Sub
                        End If

                    End If

                    ' MoveRegionen can only be True after the comparison branch above ran, so
                    ' GUID_Parent_OLD is non-empty here.
                    If MoveRegionen = True Then ' dann Regionen hinzufügen
                        Functionen.AddRegionenToOrte(_App, GUID_Parent_OLD, GUID_Ort, Liste_Moveable)
                    End If

                    ' Writes GUID_Ort as the new parent for every place in Liste_Moveable, passing
                    ' an empty string as the second argument.
                    Functionen.SetGUIDParentOrte(_App, GUID_Ort, "", Liste_Moveable)

                    ' Reloads the list of the former parent folder. GUID_Parent_OLD is empty when
                    ' all places already sat under the target.
                    ListView_Load(GUID_Parent_OLD, True)

                    Me.Cursor = Cursors.Default

                Else
                    ' nothing
                    Exit Sub
                End If

            End If

        End If

    End Sub
    ' Drag and Drop TreeView
    Private Sub trvGebiete_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvGebiete.ItemDrag
        Dim tn As TreeNode
        Dim Tag As Tag_Ortsdaten
        Dim Items As New Collection

        ' Only left-button drags that carry a node start a move.
        If e.Button <> MouseButtons.Left Then Exit Sub
        If e.Item Is Nothing Then Exit Sub

        tn = CType(e.Item, TreeNode)
        ' An all-zero GUID string always goes first. DragDrop skips it, and the count check below
        ' uses it to tell whether the node added a real GUID.
        Items.Add(System.Guid.Empty.ToString.Trim)

        Tag = CType(tn.Tag, Tag_Ortsdaten)
        ' The node's GUID is added only when it is non-blank and CanEdit allows it. A node without
        ' a GUID leaves Items.Count at 1, so no drag starts.
        If Tag.GUID_Ort.Trim <> "" Then
            If CanEdit(Tag.GUID_Ort.Trim, False) Then Items.Add(Tag.GUID_Ort.Trim)
        End If

        If Items.Count < 2 Then
            Exit Sub
        End If

        ' Starts the drag with the same Collection format that the grid's DragOver and DragDrop
        ' expect.
        Me.trvGebiete.DoDragDrop(Items, DragDropEffects.Move)

    End Sub
#End Region

#Region "Grid Grouping"

    ''' <summary>
    ''' The grid calls this for each cell it draws. Styles set here are not stored, so they are
    ''' worked out again on every query.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim GridRec As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim str_GUID_Ort As String
        Dim INT_ImageIndex As Integer = -1
        ' Cells that belong to no record keep their default style.
        GridRec = CType(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
        If GridRec Is Nothing Then Exit Sub


        Select Case e.TableCellIdentity.TableCellType

            ' For the two cell types given by number, the tooltip shows the owner text looked up
            ' from ID_Owner in the memory data. Only numeric IDs are looked up, so a blank or
            ' non-numeric owner leaves the tip as it is.
            Case CType(14, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType), CType(20, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType)
                ' Code eingefügt, weil sonst CellTipText nicht angezeigt wird (dieser musste erneut zugewiesen werden)
                ' ansonsten kann nur hier der Celltext zugewiesen werden => Speichermüll bleibt (weil die Einzelnen Records ein Celltip zugewiesen haben, dass im Falle
                ' von Records bei denen dies nicht der Fall ist, NACH await nichts gelöscht wird)
                Dim Val As String = CType(NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Owner")), ""), String)
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Val.Trim) Then
                    e.Style.CellTipText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, Val.Trim, CType(4, clsEnums.eSprache))
                End If

        End Select
        ' The rest of the styling depends on the column, so cells without one stop here.
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        '###############################
        ' ImageIndexes für Orte
        Select Case e.TableCellIdentity.TableCellType
            ' For two further cell types given by number, cells are made editable, and the
            ' Ortsbezeichnung column gets an icon.
            Case CType(26, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType), CType(25, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType)

                e.Style.ReadOnly = False

                ' Column names are compared trimmed and lowercased, so case differences in the
                ' descriptor do not matter.
                Select Case e.TableCellIdentity.Column.Name.Trim.ToLower
                    Case "Ortsbezeichnung".ToLower
                        'Imageindex
                        If INT_ImageIndex = -1 Then
                            ' Hat er Fotos???
                            str_GUID_Ort = NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")), "").ToString

                            If str_GUID_Ort.Trim <> "" Then
                                ' First priority: a place listed in _App.GUID_Orte_Export gets
                                ' index 11, whatever its type.
                                If _App.GUID_Orte_Export.Contains(FormatGUID_Std(str_GUID_Ort)) Then
                                    INT_ImageIndex = 11
                                End If
                            End If
                        End If

                            ' Second: a group row picks its icon by ID_Verwendung. -1 gives 0, -2
                            ' or -3 give 6, and any other value, including a missing one that NZ
                            ' turns into 0, gives 5.
                            If INT_ImageIndex = -1 Then
                                ' Ist es ein Gruppenordner?
                                If CBool(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("Flag_Group"))) = True Then
                                    Select Case NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Verwendung")), 0)
                                        Case -1
                                            INT_ImageIndex = 0
                                        Case -2, -3
                                            INT_ImageIndex = 6
                                        Case Else
                                            INT_ImageIndex = 5
                                    End Select
                                End If
                                ' ansonsten bleibt INT_ImageIndex =-1
                            End If


                        ' Last: Geometrietyp picks a pair of icons, and a negative ID_Verwendung
                        ' takes the second of the pair: "0" 4/10, "1" 3/9, "3" 1/7, "5" 2/8. For
                        ' example, Geometrietyp "1" with ID_Verwendung -4 gives 9. Any other
                        ' Geometrietyp leaves -1.
                        If INT_ImageIndex = -1 Then
                            Select Case NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("Geometrietyp")), "").ToString
                                Case "0" ' Punktgruppe
                                    'Imageindex
                                    Select Case NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Verwendung")), 0)
                                        Case Is < 0
                                            'Imageindex
                                            INT_ImageIndex = 10
                                        Case Else
                                            'Imageindex
                                            INT_ImageIndex = 4
                                    End Select
                                Case "1" ' Linien Gruppe
                                    'Imageindex
                                    Select Case NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Verwendung")), 0)
                                        Case Is < 0
                                            'Imageindex
                                            INT_ImageIndex = 9
                                        Case Else
                                            'Imageindex
                                            INT_ImageIndex = 3
                                    End Select
                                Case "3" ' Fläche Gruppe
                                    Select Case NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Verwendung")), 0)
                                        'Imageindex
                                        Case Is < 0
                                            INT_ImageIndex = 7
                                        Case Else
                                            'Imageindex
                                            INT_ImageIndex = 1
                                    End Select
                                Case "5" ' Text Layer
                                    'Imageindex
                                    Select Case NZ(GridRec.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Verwendung")), 0)
                                        Case Is < 0
                                            INT_ImageIndex = 8
                                        Case Else
                                            INT_ImageIndex = 2
                                    End Select
                            End Select
                        End If

                        ' The value -1 is assigned as well when no rule matched.
                        e.Style.ImageIndex = INT_ImageIndex
                        e.Style.WrapText = False

                    ' The Nummer column only turns off text wrapping.
                    Case "Nummer".ToLower

                        e.Style.WrapText = False

                End Select

            Case Else
        End Select


    End Sub

    Private Sub GridGroupingControl_TableControlMouseDown(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlMouseEventArgs) Handles GridGroupingControl.TableControlMouseDown
        ' e.Inner carries the click position on the table control, which is what PointToRowCol
        ' expects.
        Dim pt As Point = New Point(e.Inner.X, e.Inner.Y)
        Dim str_GUIDs_Orte As New Collection
        Dim Table As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControl
        Dim GridGroupingCtrl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
        Dim RowIndex As Integer
        Dim ColIndex As Integer
        Dim str_GUID_Ort As String = ""

        Select Case e.Inner.Button
            Case MouseButtons.Left
                ' A sender that is not a GridGroupingControl ends the handling.
                GridGroupingCtrl = TryCast(IIf(TypeOf sender Is Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, sender, Nothing), Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
                If GridGroupingCtrl Is Nothing Then Exit Sub
                Table = GridGroupingCtrl.TableControl

                If Table.PointToRowCol(pt, RowIndex, ColIndex) = True Then
                    ' Grid coordinates become indexes into Table.Records and VisibleColumns by
                    ' subtracting 2 rows and 1 column. Grid cell (5,3) becomes record 3, visible
                    ' column 2. Negative results mean the click was above or left of the records.
                    RowIndex = RowIndex - 2
                    ColIndex = ColIndex - 1


                    If RowIndex > -1 And ColIndex > -1 Then
                        ' A drag starts only when the press lands on an already selected row, and
                        ' then the whole selection is dragged, not just the clicked row.
                        If GridGroupingControl.Table.Records.Item(RowIndex).IsSelected Then
                            ' Wenn jetzt eine Zeile Selected ist, dann über alle SelectedRecords iterieren und str_GUIDs_Orte hinzufügen...
                            For Each sr As SelectedRecord In GridGroupingCtrl.Table.SelectedRecords
                                ' Each GUID is normalised with FormatGUID_Std, and empty ones are
                                ' left out.
                                str_GUID_Ort = FormatGUID_Std(sr.Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort")).ToString.Trim)

                                If Not GUID_Empty(str_GUID_Ort) Then
                                    str_GUIDs_Orte.Add(str_GUID_Ort)
                                End If
                            Next
                        End If
                    End If
                End If

                ' DoDragDrop runs until the drag ends, so the target's DragOver and DragDrop run
                ' before it returns. The resulting effect is kept in _DragDropEffects.
                If str_GUIDs_Orte.Count > 0 Then
                    ' alle selectierten Orte serialisieren und weitergeben...
                    _DragDropEffects = Table.DoDragDrop(str_GUIDs_Orte, DragDropEffects.Move)
                End If

            ' A right-click prepares the state the context menu works with.
            Case MouseButtons.Right
                GridGroupingCtrl = TryCast(IIf(TypeOf sender Is Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, sender, Nothing), Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl)
                If GridGroupingCtrl Is Nothing Then Exit Sub
                Table = GridGroupingCtrl.TableControl

                If Table.PointToRowCol(pt, RowIndex, ColIndex) = True Then
                    RowIndex = RowIndex - 2
                    ColIndex = ColIndex - 1

                    If RowIndex > -1 And ColIndex > -1 Then
                        ' A right-click on an unselected row replaces the selection with that row.
                        ' On a selected row, a multi-selection is kept.
                        If GridGroupingControl.Table.Records.Item(RowIndex).IsSelected = False Then
                            GridGroupingControl.Table.SelectedRecords.Clear()
                            GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records.Item(RowIndex))
                        End If

                        ' The row, column and text of the clicked cell are stored for later use.
                        _LastContextMenuRowIndex = RowIndex
                        _LastContextMenuColIndex = ColIndex

                        _LastContextMenuValue =
                    GridGroupingControl.Table.Records.Item(RowIndex)(GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name).ToString

                        ' An empty Nummer cell falls back to the Ortsbezeichnung of the same
                        ' record.
                        If _LastContextMenuValue.Trim = "" And GridGroupingControl.TableDescriptor.VisibleColumns(ColIndex).Name = "Nummer" Then
                            _LastContextMenuValue =
                    GridGroupingControl.Table.Records.Item(RowIndex)(GridGroupingControl.Column_DataBaseFieldName("Ortsbezeichnung")).ToString
                        End If

                    Else
                        ' A click outside the records clears the selection and the value, and the
                        ' negative row index is stored as it is.
                        GridGroupingControl.Table.SelectedRecords.Clear()
                        _LastContextMenuValue = Nothing
                        _LastContextMenuRowIndex = RowIndex
                    End If

                End If
        End Select

    End Sub

    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        ' SelectAll and ClearSelection set this flag during their bulk changes and raise the
        ' events themselves afterwards.
        If _SelectionInProgress = True Then Exit Sub

        RaiseEvent SelectionChanged()

        ' SelectionChanged is raised on every pass that gets here. OrtSelected is raised only
        ' while the tree does not have focus.
        If trvGebiete.Focused = True Then Exit Sub  'raise event only if focus is on grid grouping control

        If CInt(GridGroupingControl.Table.Records.Count) = 0 Then Exit Sub
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub


        ' With several rows selected, CurrentRecord is cleared and OrtSelected is not raised. Only
        ' a single selection raises it.
        If GridGroupingControl.Table.SelectedRecords.Count > 1 Then
            GridGroupingControl.Table.CurrentRecord = Nothing
        Else
            RaiseEvent OrtSelected()
        End If


    End Sub

    ''' <summary>
    ''' Selects every record in one batch. The flag mutes the handler, and
    ''' BeginUpdate/EndUpdate(True) hold the redraw until the end. SelectionChanged and OrtSelected
    ''' are then raised once each, even for an empty table.
    ''' </summary>
    Public Sub SelectAll()

        _SelectionInProgress = True
        GridGroupingControl.BeginUpdate()
        GridGroupingControl.Table.SelectedRecords.Clear()
        GridGroupingControl.Table.SelectedRecords.AddRange(GridGroupingControl.Table.Records)
        GridGroupingControl.EndUpdate(True)
        _SelectionInProgress = False

        RaiseEvent SelectionChanged()
        RaiseEvent OrtSelected()
    End Sub

    ''' <summary>
    ''' Same pattern as SelectAll, but it empties the selection. OrtSelected is raised even though
    ''' nothing is selected.
    ''' </summary>
    Public Sub ClearSelection()

        _SelectionInProgress = True
        GridGroupingControl.BeginUpdate()
        GridGroupingControl.Table.SelectedRecords.Clear()
        GridGroupingControl.EndUpdate(True)
        _SelectionInProgress = False

        RaiseEvent SelectionChanged()
        RaiseEvent OrtSelected()
    End Sub

#End Region

End Class
