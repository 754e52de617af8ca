' Drives the two mapping grids of an import dialog: one assigns each source-file column to an
' import target field, the other assigns each source value to a target value such as a lookup
' entry or an Art ID. Rows are built from the source field list, then styled one by one with
' freshly built combo cells whose items carry display text in Text and a key in Tag, so the chosen
' key becomes the cell value. Edits land in the FieldMapping and ValueMapping dictionaries, keyed
' by the trimmed upper-case source key, by removing any old entry and then adding the new one. The
' refresh routines read those dictionaries back into the cells. The grids load on their first
' paint, and the combo editors ignore the mouse wheel and keys while their list is closed.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports System.Windows.Forms

Partial Public Class frmAssiImportFileBeobachtungen
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Rebuilds the field-mapping grid from scratch. It fills a three-column table (hidden Key,
    ''' source Caption, Mapping) with one row per _AllFields key that passes IsMappingField, binds
    ''' it, and then lets RefreshRowStyle_FieldMapping swap in combo cells showing the current
    ''' choices. Mapping is left empty in the table, so the visible choice comes only from that
    ''' styling pass.
    ''' </summary>
    Public Sub RefreshTable_FieldMapping()
        ' The previous table is disposed and replaced, so each call starts from an empty table.
        If _DataTable_FieldMapping IsNot Nothing Then _DataTable_FieldMapping.Dispose()
        _DataTable_FieldMapping = Nothing

        _DataTable_FieldMapping = New System.Data.DataTable
        _DataTable_FieldMapping.Columns.Add("Key", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Caption", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Mapping", Type.GetType("System.String"))

        Dim oRow As System.Data.DataRow

        ' Rows follow the enumeration order of the _AllFields keys; the columns are made
        ' NotSortable below, so this order is what the user sees.
        For Each sKey As String In _AllFields.Keys
            If Not IsMappingField(sKey) Then
                'ignorieren
            Else
                oRow = _DataTable_FieldMapping.NewRow

                With oRow
                    .Item("Key") = sKey
                    .Item("Caption") = _AllFields(sKey)
                    .Item("Mapping") = ""
                End With

                _DataTable_FieldMapping.Rows.Add(oRow)
            End If
        Next sKey

        With DataGrid_FieldMapping
            .SuspendLayout()

            'source setzen
            .DataSource = Nothing
            ' The data source is removed first because Rows.Clear is refused while a DataGridView
            ' is data-bound.
            .Rows.Clear()
            .DataBindings.Clear()

            .DataSource = _DataTable_FieldMapping

            'Spaltenbreiten und Eigenschaften festlegen
            .Columns("Key").Visible = False
            .Columns("Caption").HeaderText = "Quelldatei"
            .Columns("Mapping").HeaderText = "MultiBaseCS"

            ' Both visible columns share the grid width in equal parts, with a weight of 50 each.
            .Columns("Caption").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Mapping").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns("Caption").FillWeight = 50
            .Columns("Mapping").FillWeight = 50

            .Columns("Caption").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Mapping").SortMode = DataGridViewColumnSortMode.NotSortable

            .ResumeLayout()
        End With

        ' This runs after binding because the grid rows exist only once DataSource is set; each
        ' row's Mapping cell is replaced by a combo cell here.
        For Each oGridRow As DataGridViewRow In DataGrid_FieldMapping.Rows
            RefreshRowStyle_FieldMapping(oGridRow)
        Next

        DataGrid_FieldMapping.Invalidate()
    End Sub


    ''' <summary>
    ''' Writes the current value mapping into one value-grid row. The lookup key is the Key cell
    ''' trimmed and upper-cased, matching how the edit handlers store ValueMapping entries, and "-"
    ''' means unmapped. For lookup fields, Mapping becomes a combo cell built from oDataTable, and
    ''' ID gets the mapped value if it is numeric, else 0. For ArtSearch, Mapping stays as it is and
    ''' shows the Art's display text, e.g. key " abc " becomes "ABC", mapping "42" gives ID 42 and
    ''' the text of Art 42.
    ''' </summary>
    Private Sub RefreshRowStyle_ValueMapping(ByVal oRow As System.Windows.Forms.DataGridViewRow, ByVal FieldType As eImportTargetFieldType, ByVal oDataTable As DataTable, ByVal sDisplayMember As String, ByVal sValueMember As String)
        Dim sMapping As String = "-"
        Dim sKey As String

        ' ToString is called on the Key value before NZ, so the Key cell must hold a value.
        sKey = clsGlobalFunctions.NZ(oRow.Cells("Key").Value.ToString().Trim().ToUpper(), "")
        If ValueMapping.ContainsKey(sKey) Then sMapping = ValueMapping(sKey)

        Select Case FieldType
            Case eImportTargetFieldType.Combo,
                 eImportTargetFieldType.MultiCombo,
                 eImportTargetFieldType.SecondTable
                'ComboEigenschaften nicht löschen
                oRow.Cells("Mapping") = GetDataGridViewComboBoxCell_ValueMapping(oDataTable, sDisplayMember, sValueMember)
                ' The value is set after the cell is swapped; "-" selects the "- nicht importieren
                ' -" item because the combo matches values against Tag.
                oRow.Cells("Mapping").Value = sMapping

                'ID suchen 
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMapping) Then
                    ' A numeric mapping is also copied to the ID column; anything else, including
                    ' "-", gives 0.
                    oRow.Cells("ID").Value = sMapping
                Else
                    oRow.Cells("ID").Value = 0
                End If

            ' ArtSearch rows are first reset to "-" and 0 so that an unmapped row shows nothing
            ' left over; a numeric mapping is then resolved through ArtData to its display text.
            Case eImportTargetFieldType.ArtSearch
                oRow.Cells("ID").Value = 0
                oRow.Cells("Mapping").Value = "-"

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMapping) Then
                    oRow.Cells("ID").Value = sMapping
                    oRow.Cells("Mapping").Value = Me.Application.NetObjects.ArtData(CInt(sMapping)).DisplayText
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Styles one field-grid row. It looks up the hidden Key (trimmed, upper-cased) in FieldMapping
    ''' and shows the mapped target field's Key, or "-" when there is none. Targets ID_Toleranz and
    ''' Toleranz are shown as "-" even when mapped.
    ''' </summary>
    Private Sub RefreshRowStyle_FieldMapping(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim sMapping As String = "-"
        Dim sKey As String

        sKey = clsGlobalFunctions.NZ(oRow.Cells("Key").Value.ToString().Trim().ToUpper(), "")
        If FieldMapping.ContainsKey(sKey) Then sMapping = FieldMapping(sKey).Key

        ' Both sides are lower-cased, so the test ignores case; e.g. a mapped key "TOLERANZ"
        ' becomes "toleranz" and is shown as "-".
        Select Case sMapping.Trim.ToLower
            Case "ID_Toleranz".ToLower
                'nicht importieren
                sMapping = "-"
            Case "Toleranz".ToLower
                'nicht importieren
                sMapping = "-"
        End Select

        'ComboEigenschaften nicht löschen
        oRow.Cells("Mapping") = GetDataGridViewComboBoxCell_FieldMapping()
        ' Writing the value after replacing the cell makes the new combo select the item whose Tag
        ' equals it.
        oRow.Cells("Mapping").Value = sMapping

    End Sub


    ''' <summary>
    ''' Builds a new combo cell for one value row. A leading "- nicht importieren -" item is tagged
    ''' "-", then each row of oDataTable adds an item with the display column as Text and the value
    ''' column, trimmed, as Tag. The cell value therefore holds the target key as a string.
    ''' </summary>
    Private Function GetDataGridViewComboBoxCell_ValueMapping(ByVal oDataTable As DataTable, ByVal sDisplayMember As String, ByVal sValueMember As String) As DataGridViewComboBoxCell
        Dim oComboBoxCell As New DataGridViewComboBoxCell
        Dim oItem As System.Windows.Forms.ListViewItem

        oItem = New System.Windows.Forms.ListViewItem()
        With oItem
            .Text = "- nicht importieren -"
            .Tag = "-"
        End With
        oComboBoxCell.Items.Add(oItem)

        ' oDataTable must not be Nothing; callers pass Nothing only for ArtSearch rows, which
        ' never build a combo cell.
        For Each oRow As DataRow In oDataTable.Rows
            oItem = New System.Windows.Forms.ListViewItem()

            '  --------------------------value
            '  |  --------------------text
            '  |  |               -------tag
            '  |  |               |
            '[1__Info vergessen__#__0]

            With oItem
                .Text = oRow.Item(sDisplayMember).ToString().Trim()
                .Tag = oRow.Item(sValueMember).ToString().Trim()
            End With
            oComboBoxCell.Items.Add(oItem)
        Next

        With oComboBoxCell
            .Sorted = True
            ' ValueMember and DisplayMember name the ListViewItem properties Tag and Text, so the
            ' cell stores the Tag string while the list shows Text.
            .ValueMember = "Tag"
            .DisplayMember = "Text"
        End With

        Return oComboBoxCell
    End Function

    ''' <summary>
    ''' Builds the target-field combo: a "-" item first, then one item per ImportTargetFields.List
    ''' entry except the key ID_TOLERANZ. Combo, MultiCombo and SecondTable targets are wrapped in
    ''' dashes so they stand apart from plain fields. The Tag is the target key, trimmed and
    ''' upper-cased.
    ''' </summary>
    Private Function GetDataGridViewComboBoxCell_FieldMapping() As DataGridViewComboBoxCell
        Dim oComboBoxCell As New DataGridViewComboBoxCell
        Dim oItem As System.Windows.Forms.ListViewItem

        oItem = New System.Windows.Forms.ListViewItem()
        With oItem
            .Text = "- nicht importieren -"
            .Tag = "-"
        End With
        oComboBoxCell.Items.Add(oItem)

        For Each oKey As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List
            Select Case oKey.Key
                ' The key is compared against the upper-case literal, so only a list key spelled
                ' exactly "ID_TOLERANZ" is skipped.
                Case "ID_Toleranz".ToUpper
                    Continue For 'nicht importierbare Spalte

                Case Else
                    oItem = New System.Windows.Forms.ListViewItem()

                    '  --------------------------value
                    '  |  --------------------text
                    '  |  |               -------tag
                    '  |  |               |
                    '[1__Info vergessen__#__0]

                    With oItem
                        ' Example: a Combo target with caption "Wetter" shows as "- Wetter -",
                        ' while a plain field shows its caption unchanged.
                        Select Case oKey.Value.FieldType
                            Case eImportTargetFieldType.Combo,
                             eImportTargetFieldType.MultiCombo,
                             eImportTargetFieldType.SecondTable
                                'immer in Klammern
                                .Text = "- " & oKey.Value.Caption & " -"
                            Case Else
                                .Text = oKey.Value.Caption

                        End Select

                        .Tag = oKey.Value.Key.Trim().ToUpper
                    End With
                    oComboBoxCell.Items.Add(oItem)

            End Select

        Next

        With oComboBoxCell
            .Sorted = True
            .ValueMember = "Tag"
            .DisplayMember = "Text"
        End With

        Return oComboBoxCell
    End Function


    ''' <summary>
    ''' A newly picked source table reloads the data and the field list only in DataTable import
    ''' mode; other modes ignore the change.
    ''' </summary>
    Private Sub cboDataTable_ValueChanged(Sender As Object) Handles cboDataTable.ValueChanged
        Select Case ImportMode
            Case eImportMode.DataTable
                SetDataTable()
                RefreshFields()
        End Select
    End Sub

    ''' <summary>
    ''' Closing with OK passes False to CloseConnections and any other result passes True; what the
    ''' flag does is decided inside CloseConnections.
    ''' </summary>
    Private Sub frmAssiImportFileBeobachtungen_Closing(sender As Object, e As ComponentModel.CancelEventArgs)
        If DialogResult = Windows.Forms.DialogResult.OK Then
            CloseConnections(False)
        Else
            CloseConnections(True)
        End If
    End Sub


    ''' <summary>
    ''' Columns 0 and 1 (Key and source caption) are read-only, so only the Mapping column can be
    ''' edited.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGrid_FieldMapping.CellBeginEdit
        Select Case e.ColumnIndex
            Case 0, 1
                'Aktion verhindern
                e.Cancel = True
            Case Else
                'editieren
        End Select
    End Sub
    ''' <summary>
    ''' Besides the first two columns, this blocks editing of Mapping cells that are still text
    ''' cells; RefreshRowStyle_ValueMapping leaves those in place for ArtSearch rows, which are set
    ''' through the search dialog instead.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGrid_ValueMapping.CellBeginEdit
        Select Case e.ColumnIndex
            Case 0, 1
                'Aktion verhindern
                e.Cancel = True
                Return
            Case Else
                'editieren
        End Select

        Dim oRow As System.Windows.Forms.DataGridViewRow
        oRow = DataGrid_ValueMapping.Rows.Item(e.RowIndex)

        If TypeOf (oRow.Cells(2)) Is System.Windows.Forms.DataGridViewTextBoxCell Then
            'keine Berarbeitung der Spalte Mapping
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Finds a category ID for a source Art name. If the import table has an ID_Kategorie column,
    ''' it takes each field mapping aimed at ID_ART and scans the import rows for one whose mapped
    ''' source column equals sText, ignoring case and surrounding spaces. It returns that row's
    ''' numeric ID_Kategorie. Without such a column or match, ArtLookup resolves the name.
    ''' </summary>
    Private Function GetIDKategorieFromText(ByVal sText As String) As Integer
        If _Import_DataTable.Columns.Contains("ID_Kategorie") Then
            For Each oFieldMapping As DataRow In _DataTable_FieldMapping.Rows
                ' The Mapping column is compared in upper case, so only rows mapped to the ID_ART
                ' target take part.
                If clsGlobalFunctions.NZ(oFieldMapping("Mapping"), "").ToString().Trim.ToUpper = "ID_ART" Then
                    For Each oRow As DataRow In _Import_DataTable.Rows
                        'den ArtNamen vergleichen
                        If clsGlobalFunctions.NZ(oRow(clsGlobalFunctions.NZ(oFieldMapping("Caption"), "").ToString()), "").ToString().Trim.ToLower() = sText.Trim.ToLower Then
                            ' A non-numeric category in a matching row does not end the search;
                            ' later matching rows are still tried.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow("ID_Kategorie"), 0)) Then
                                Return CInt(clsGlobalFunctions.NZ(oRow("ID_Kategorie"), 0))
                            End If
                        End If
                    Next oRow
                End If
            Next
        End If

        Return Me.ArtLookup.GetID_KategorieFromName(sText)
    End Function

    ''' <summary>
    ''' Lets the user pick an Art in the search dialog and assigns it to one row (double-click, oRow
    ''' given) or to all selected rows (context menu, oRow Nothing). Before opening, it preselects a
    ''' category: a numeric, non-negative ID cell (column 3) gives the category of that Art. A
    ''' category of 0 from that lookup falls back to GetIDKategorieFromText on the caption, and the
    ''' last row processed wins. After OK with a non-zero Art, each row's mapping is replaced and
    ''' the row is redrawn.
    ''' </summary>
    Private Sub SetArtMapping(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim AktID_Art As Integer = 0
        ' Starts at 1, the default category used below when none is found.
        Dim AktID_Kategorie As Integer = 1

        Dim sArtNameImportFile As String = ""
        Dim oRows As System.Collections.Generic.List(Of System.Windows.Forms.DataGridViewRow)
        oRows = New System.Collections.Generic.List(Of System.Windows.Forms.DataGridViewRow)

        If oRow IsNot Nothing Then
            'DragDrop
            oRows.Add(oRow)
        Else
            'Aufruf per Context Menü (jede DataGridViewRow enthält ein Element im Listing SelectedRows)
            For Each oRow In DataGrid_ValueMapping.SelectedRows
                ' The selected rows are collected into a list, so the same set is used for the
                ' category guess and for the final assignment.
                oRows.Add(oRow)
            Next
        End If


        ' Only rows with a text Mapping cell feed the category guess.
        For Each oRow In oRows
            'Den Namen des Imports ermitteln und KatID festlegen
            If TypeOf (oRow.Cells(2)) Is System.Windows.Forms.DataGridViewTextBoxCell Then
                sArtNameImportFile = clsGlobalFunctions.NZ(oRow.Cells(0).Value, "")

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(oRow.Cells(3).Value, "")) Then
                    If clsGlobalFunctions.NZ(oRow.Cells(3).Value, "") >= 0 Then
                        AktID_Art = clsGlobalFunctions.NZ(oRow.Cells(3).Value, "")
                        AktID_Kategorie = Me.Application.NetObjects.ArtData(AktID_Art).ID_Kategorie
                    End If
                End If

                If AktID_Kategorie = 0 Then
                    AktID_Kategorie = GetIDKategorieFromText(clsGlobalFunctions.NZ(oRow.Cells(1).Value, "").ToString())
                End If
            End If
        Next oRow

        'wenn nicht gefunden, dann Standardkategorie nehmen
        If AktID_Kategorie = 0 Then AktID_Kategorie = 1

        ' The dialog is refreshed only when the category changes, so repeated calls with the same
        ' category skip RefreshForm.
        If SearchArt.Kategorie_Init <> AktID_Kategorie Then
            SearchArt.Kategorie_Init = AktID_Kategorie
            SearchArt.RefreshForm()
        End If

        If SearchArt.ShowDialog(Me.Application.System.MainWindow) = Windows.Forms.DialogResult.OK Then
            AktID_Art = SearchArt.Selected_ID_Art
        Else
            Return 'canceled
        End If

        ' A cancelled dialog returns above. The method also returns when the dialog gave no
        ' species.
        If AktID_Art = 0 Then Return 'canceled


        'Auswahl übernehmen
        For Each oRow In oRows
            sArtNameImportFile = clsGlobalFunctions.NZ(oRow.Cells(0).Value, "")

            ' Keys are trimmed and upper-cased as in the edit handlers; removing the old entry
            ' first lets Add act as a replace.
            If ValueMapping.ContainsKey(sArtNameImportFile.Trim.ToUpper) Then ValueMapping.Remove(sArtNameImportFile.Trim.ToUpper)
            ValueMapping.Add(sArtNameImportFile.Trim.ToUpper, AktID_Art)
            ' The stored Art ID is turned by RefreshRowStyle_ValueMapping into the ID column and
            ' the Art's display text.
            RefreshRowStyle_ValueMapping(oRow, eImportTargetFieldType.ArtSearch, Nothing, "", "")
        Next
    End Sub

    ''' <summary>
    ''' Double-clicking the Mapping column or a later one opens the Art search for that row. Clicks
    ''' on the first two columns, and on the header (RowIndex -1), are ignored.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_CellDoubleClick(ByVal sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_ValueMapping.CellDoubleClick
        Select Case e.ColumnIndex
            Case 0, 1
                Return
            Case Else
                'editieren
        End Select
        If e.RowIndex() < 0 Then Return

        SetArtMapping(DataGrid_ValueMapping.Rows.Item(e.RowIndex))
    End Sub

    ''' <summary>
    ''' Commits a field-mapping choice after the Mapping column (index 2) is edited. The source
    ''' key's old FieldMapping entry is dropped, and a new one is added unless "-" was chosen or the
    ''' target key is unknown. SecondTable targets are stored as a copy carrying the source caption
    ''' in CaptionImportFile, so each source column keeps its own caption; other targets share the
    ''' ImportTargetFields instance.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_FieldMapping.CellEndEdit
        Select Case e.ColumnIndex
            Case 2
                'editieren
            Case Else
                Return
        End Select

        Dim oRow As System.Windows.Forms.DataGridViewRow
        Dim oImportTargetField As clsImportTargetField
        Dim oImportTargetField_Copy As clsImportTargetField

        oRow = DataGrid_FieldMapping.Rows.Item(e.RowIndex)

        Dim sKeyImportFile As String
        Dim sCaption As String
        Dim sKeyImportTarget As String

        sKeyImportFile = clsGlobalFunctions.NZ(oRow.Cells(0).Value, "")
        sCaption = clsGlobalFunctions.NZ(oRow.Cells(1).Value, "")
        sKeyImportTarget = clsGlobalFunctions.NZ(oRow.Cells(2).Value, "")

        'aktuelle Zuordnung löschen
        If FieldMapping.ContainsKey(sKeyImportFile.Trim.ToUpper) Then FieldMapping.Remove(sKeyImportFile.Trim.ToUpper)


        ' Choosing "-" leaves the field unmapped, since the old entry is already gone.
        If sKeyImportTarget.Trim() <> "-" Then
            oImportTargetField = ImportTargetFields.ImportTargetField(sKeyImportTarget.Trim())

            If Not oImportTargetField Is Nothing Then
                Select Case oImportTargetField.FieldType
                    Case eImportTargetFieldType.SecondTable
                        oImportTargetField_Copy = oImportTargetField.Copy()
                        oImportTargetField_Copy.CaptionImportFile = sCaption
                        FieldMapping.Add(sKeyImportFile.Trim.ToUpper, oImportTargetField_Copy)
                    Case Else
                        FieldMapping.Add(sKeyImportFile.Trim.ToUpper, oImportTargetField)
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same commit scheme for values: the old entry is removed, and the chosen Tag string
    ''' is stored unless it is "-". Example: picking the item tagged "7" for source value "abc"
    ''' stores ValueMapping("ABC") = "7".
    ''' </summary>
    Private Sub DataGrid_ValueMapping_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_ValueMapping.CellEndEdit
        Select Case e.ColumnIndex
            Case 2
                'editieren
            Case Else
                Return
        End Select

        Dim oRow As System.Windows.Forms.DataGridViewRow
        oRow = DataGrid_ValueMapping.Rows.Item(e.RowIndex)

        Dim sKeyImportFile As String
        Dim sKeyImportTarget As String

        sKeyImportFile = clsGlobalFunctions.NZ(oRow.Cells(0).Value, "")
        sKeyImportTarget = clsGlobalFunctions.NZ(oRow.Cells(2).Value, "")

        'aktuelle Zuordnung löschen
        If ValueMapping.ContainsKey(sKeyImportFile.Trim.ToUpper) Then ValueMapping.Remove(sKeyImportFile.Trim.ToUpper)

        If sKeyImportTarget.Trim() = "-" Then
            'remove verwendet
        Else
            'set/replace
            ValueMapping.Add(sKeyImportFile.Trim.ToUpper, sKeyImportTarget)
        End If
    End Sub


    ''' <summary>
    ''' Both grids share one editor setup routine.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGrid_FieldMapping.EditingControlShowing
        EditingControlShowing(e)
    End Sub
    Private Sub DataGrid_ValueMapping_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGrid_ValueMapping.EditingControlShowing
        EditingControlShowing(e)
    End Sub

    ''' <summary>
    ''' Each time a combo editor is shown, its wheel and key handlers are removed and added again.
    ''' The grid can reuse one editing control, so removing first keeps a single subscription
    ''' instead of adding one per edit.
    ''' </summary>
    Private Sub EditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
        If TypeOf (e.Control) Is DataGridViewComboBoxEditingControl Then
            With DirectCast(e.Control, DataGridViewComboBoxEditingControl)
                RemoveHandler .MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
                RemoveHandler .KeyDown, AddressOf ComboBoxEditingControl_KeyDown
                AddHandler .MouseWheel, AddressOf ComboBoxEditingControl_MouseWheel
                AddHandler .KeyDown, AddressOf ComboBoxEditingControl_KeyDown
            End With
        End If
    End Sub

    ''' <summary>
    ''' Marking the wheel event as handled keeps scrolling over the editor from changing the
    ''' selected item.
    ''' </summary>
    Private Sub ComboBoxEditingControl_MouseWheel(sender As Object, e As MouseEventArgs)
        With DirectCast(e, HandledMouseEventArgs)
            .Handled = True
        End With
    End Sub

    ''' <summary>
    ''' Keys are swallowed while the list is closed, so typing or arrow keys cannot silently change
    ''' the choice; once the list is dropped down, keys work normally.
    ''' </summary>
    Private Sub ComboBoxEditingControl_KeyDown(sender As Object, e As KeyEventArgs)
        If TypeOf sender Is DataGridViewComboBoxEditingControl Then
            With DirectCast(sender, DataGridViewComboBoxEditingControl)
                If Not .DroppedDown Then
                    e.Handled = True
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' The grid is filled only on its first paint; the flag stops later paints from rebuilding it.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_Paint(sender As Object, e As PaintEventArgs) Handles DataGrid_FieldMapping.Paint
        If _DataGrid_FieldMapping_Painted = True Then Return
        _DataGrid_FieldMapping_Painted = True
        RefreshTable_FieldMapping()
    End Sub
    Private Sub DataGrid_ValueMapping_Paint(sender As Object, e As PaintEventArgs) Handles DataGrid_ValueMapping.Paint
        If _DataGrid_ValueMapping_Painted = True Then Return
        _DataGrid_ValueMapping_Painted = True
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' Choosing another field in cboValueMapping reloads the value grid for that field.
    ''' </summary>
    Private Sub cboValueMapping_ValueChanged(Sender As Object) Handles cboValueMapping.ValueChanged
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' Delete clears the mappings of all selected rows.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid_ValueMapping.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                RemoveSelectedValueMappings()
        End Select
    End Sub

    ''' <summary>
    ''' Clears ValueMapping for every selected row, then rebuilds the lookup source of the current
    ''' field and restyles every row, so cleared rows show "-". The source is a combo dataset, the
    ''' detail field's list, or none for ArtSearch.
    ''' </summary>
    Private Sub RemoveSelectedValueMappings()
        Dim sKeyImportFile As String
        Dim oImportTargetField As clsImportTargetField
        Dim oDetailField As clsDetailField

        Dim oDataTable As DataTable = Nothing
        Dim sDisplayMember As String = ""
        Dim sValueMember As String = ""

        For Each oRow As DataGridViewRow In DataGrid_ValueMapping.SelectedRows
            sKeyImportFile = clsGlobalFunctions.NZ(oRow.Cells(0).Value, "")

            If ValueMapping.ContainsKey(sKeyImportFile.Trim.ToUpper) Then ValueMapping.Remove(sKeyImportFile.Trim.ToUpper)
        Next oRow

        'aktuelles feld (keine Art)
        oImportTargetField = ImportTargetFields.ImportTargetField(cboValueMapping.Value)
        ' The FieldType of the field chosen in cboValueMapping selects the lookup table. Any other
        ' type leaves oDataTable as Nothing, and RefreshRowStyle_ValueMapping then changes nothing
        ' in those rows.
        Select Case oImportTargetField.FieldType
            Case eImportTargetFieldType.Combo,
                 eImportTargetFieldType.MultiCombo
                oDataTable = Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False, 0, Nothing, "", "")
                sDisplayMember = Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(oImportTargetField.ComboDatasetTyp)
                sValueMember = Me.Application.NetObjects.ComboBoxDatasets.ValueMember(oImportTargetField.ComboDatasetTyp)

            Case eImportTargetFieldType.SecondTable
                ' SecondTable values come from the first table of the detail field's reference
                ' list, with display column Wert and key column ID.
                oDetailField = New clsDetailField(Me.Application, oImportTargetField.ID_UF)
                oDataTable = oDetailField.RefListDataset(False).Tables(0)
                sDisplayMember = "Wert"
                sValueMember = "ID"

            Case eImportTargetFieldType.ArtSearch
                oDataTable = Nothing
                sDisplayMember = ""
                sValueMember = ""

        End Select

        ' All rows are restyled, not just the selected ones, and each gets a fresh combo cell
        ' built from the same table.
        For Each oRow As DataGridViewRow In DataGrid_ValueMapping.Rows
            RefreshRowStyle_ValueMapping(oRow, oImportTargetField.FieldType, oDataTable, sDisplayMember, sValueMember)
        Next oRow

        DataGrid_ValueMapping.Invalidate()
    End Sub

    ''' <summary>
    ''' Before the context menu opens, right-clicking an unselected row makes it the only selection,
    ''' while clicking a selected row keeps a multi-row selection. The menu is cancelled when
    ''' nothing is selected or when any selected row's Mapping cell is not a text cell, so its
    ''' actions see only text-cell rows.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'wenn vom Mauszeiger punkt angeklickt wurde, dann
        'aktuell Selektierte Zeile selektieren (sofern nicht selektiert ist)

        Dim CursorPosition As System.Drawing.Point
        Dim hitPosition As System.Windows.Forms.DataGridView.HitTestInfo
        Dim oRow As System.Windows.Forms.DataGridViewRow

        'aktuelle Mausposition relative zum DataGrid abfragen
        CursorPosition = DataGrid_ValueMapping.PointToClient(New System.Drawing.Point(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y))

        ' The cursor position is first converted to grid client coordinates; HitTest gives
        ' RowIndex -1 for the header or an empty area, which leaves the selection unchanged.
        hitPosition = DataGrid_ValueMapping.HitTest(CursorPosition.X, CursorPosition.Y)

        If hitPosition.RowIndex < 0 Then
            'nicht in eine DataGridRow geklickt
        Else
            oRow = DataGrid_ValueMapping.Rows.Item(hitPosition.RowIndex)

            If oRow.Selected Then
                'Zeile kann selektiert sein
            Else
                'aktuelle Selektion aufheben, diese Zeile selektieren
                DataGrid_ValueMapping.ClearSelection()
                oRow.Selected = True
            End If
        End If

        If DataGrid_ValueMapping.SelectedRows.Count = 0 Then
            e.Cancel = True
        Else
            'zu bearbeitende Rows ermitteln
            'relevant sind nur Textbox Felder (Spalte Mapping)

            For Each oRow In DataGrid_ValueMapping.SelectedRows

                'abbrechen, wenn ein Element der Selektion NICHT editierbar ist
                If TypeOf (oRow.Cells(2)) Is System.Windows.Forms.DataGridViewTextBoxCell Then
                    '
                Else
                    'sofern nicht bearbeitbar, dann Abbruch
                    e.Cancel = True
                    Exit Sub
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Passing Nothing makes SetArtMapping work on the selected rows.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_Set_Click(sender As Object, e As EventArgs)
        'Suchform öffnen
        SetArtMapping(Nothing)
    End Sub

    Private Sub ContextMenu_ValueMapping_Remove_Click(sender As Object, e As EventArgs)
        'Löschen der Art des angeklickten Elements
        RemoveSelectedValueMappings()
    End Sub

    ''' <summary>
    ''' Assigns the fixed Art whose ID is in the menu item's Tag to every selected text-cell row;
    ''' rows with a combo Mapping cell are skipped rather than ending the loop. A Tag of 0 does
    ''' nothing.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_DummyArt_Click(sender As Object, e As EventArgs)
        Dim oMenuItem As System.Windows.Forms.ToolStripMenuItem
        oMenuItem = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)

        Dim ID_DummyArt As Int32

        ID_DummyArt = oMenuItem.Tag
        If ID_DummyArt = 0 Then Return

        'zu bearbeitende Rows ermitteln
        'relevant sind nur Textbox Felder

        Dim sKeyImportFile As String

        For Each oRow As DataGridViewRow In DataGrid_ValueMapping.SelectedRows

            'abbrechen, wenn ein Element der Selektion NICHT editierbar ist
            If TypeOf (oRow.Cells(2)) Is System.Windows.Forms.DataGridViewTextBoxCell Then
                '
            Else
                'sofern nicht bearbeitbar, dann weiter zum nächsten Element
                Continue For
            End If


            'bearbeitbares
            sKeyImportFile = clsGlobalFunctions.NZ(oRow.Cells(0).Value, "").ToString.Trim.ToUpper()

            If ValueMapping.ContainsKey(sKeyImportFile) Then ValueMapping.Remove(sKeyImportFile)
            ' The ID is stored as text here, while SetArtMapping stores an Integer;
            ' RefreshRowStyle_ValueMapping accepts both through IsNumber and CInt.
            ValueMapping.Add(sKeyImportFile, ID_DummyArt.ToString())

            RefreshRowStyle_ValueMapping(oRow, eImportTargetFieldType.ArtSearch, Nothing, "", "")

        Next oRow

        DataGrid_ValueMapping.Invalidate()
    End Sub

End Class
