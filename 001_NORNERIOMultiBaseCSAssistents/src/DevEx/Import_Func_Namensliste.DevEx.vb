' Part of an import wizard form that lets the user map each column of a source file to a target
' field, and individual source values to target values such as Art records. Both choices live in
' the FieldMapping and ValueMapping dictionaries, keyed by the trimmed upper-case source key; grid
' edits write into them, and the RefreshRowStyle methods copy them back into the grid cells. The
' field grid is built on its first paint from _AllFields, with Zielfeldliste as its dropdown. Art
' values are picked in the SearchArt dialog, whose category is preset from rows already mapped or
' from an ID_Kategorie column of the imported table. Mappings can be saved to and loaded from XML
' or exported to a spreadsheet, and the last file path is remembered in the registry settings.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.Tables

Namespace DevEx
Partial Public Class frmAssiImportFileBeobachtungen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Section name under which the last-used file paths are read and written through
    ''' Get34uFormSetting and Save34uFormSetting.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiImportFileBeobachtungen"
    ''' <summary>
    ''' Name of the selection list registered on the field grid; AuswahllisteAnlegen and
    ''' SpalteEditor must use the same name so that the Mapping column gets this dropdown.
    ''' </summary>
    Private Const cAuswahl_FieldMapping As String = "FieldMapping"

    ''' <summary>
    ''' Imported source rows; GetIDKategorieFromText searches them by column name, using the source
    ''' column names stored in the Caption column of the field table.
    ''' </summary>
    Private _Import_DataTable As DataTable

    ''' <summary>
    ''' Backing table of the field grid, with one row per source field (Key, Caption, Mapping,
    ''' Beispielwerte); RefreshTable_FieldMapping rebuilds it from scratch on every call.
    ''' </summary>
    Private _DataTable_FieldMapping As DataTable

    ''' <summary>
    ''' Selects the target field whose values are being mapped; changing it rebuilds the value grid,
    ''' and RemoveSelectedValueMappings resolves its value through ImportTargetFields.
    ''' </summary>
    Friend WithEvents cboValueMapping As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents DataGrid_ValueMapping As NORNERIO.Standard.Controls.DevEx.GridEx

    ''' <summary>
    ''' Disposes the previous table and builds a new one, then rebinds the grid. The Mapping cells
    ''' start empty and are filled from FieldMapping at the end, so only choices already stored in
    ''' FieldMapping survive a rebuild.
    ''' </summary>
    Public Sub RefreshTable_FieldMapping()
        _DataTable_FieldMapping?.Dispose()
        _DataTable_FieldMapping = Nothing
        _DataTable_FieldMapping = New DataTable
        _DataTable_FieldMapping.Columns.Add("Key", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Caption", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Mapping", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Beispielwerte", Type.GetType("System.String"))

        ' Only keys accepted by IsMappingField get a row; every other key in _AllFields is left
        ' out of the grid entirely.
        For Each Key In _AllFields.Keys
            If IsMappingField(Key) = False Then
                Continue For
            End If

            Dim row As DataRow = _DataTable_FieldMapping.NewRow()
            With row
                .Item("Key") = Key
                .Item("Caption") = _AllFields.Item(Key)
                ' Placeholder only; the loop after EndUpdate overwrites it with the stored mapping
                ' or "-".
                .Item("Mapping") = ""
                .Item("Beispielwerte") = Beispielwerte(Key)
            End With
            _DataTable_FieldMapping.Rows.Add(row)

        Next

        With DataGrid_FieldMapping
            ' All editor and column changes are bracketed by BeginUpdate and EndUpdate, so the
            ' grid applies them in one step.
            .BeginUpdate()
            .EditorenLeeren()

            ' Existing editors are cleared first, then the target list is registered with Anzeige
            ' as the shown text and Wert as the stored value, and attached to the Mapping column.
            .AuswahllisteAnlegen(cAuswahl_FieldMapping, Zielfeldliste, "Anzeige", "Wert", "", Nothing)
            .SpalteEditor("Mapping") = cAuswahl_FieldMapping

            .IsCanEditCell = True
            .IsReadOnly = False


            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            ' The column settings below address the bound table's columns by name, so they come
            ' after SetDataSource.
            .SetDataSource(_DataTable_FieldMapping, False, False)

            .SpalteSichtbar("Key") = False
            .SpalteSichtbar("Beispielwerte") = False

            .SpalteUeberschrift("Caption") = "Quelldatei"
            .SpalteUeberschrift("Mapping") = "MultiBaseCS"

            .SpalteFuellgewicht("Caption") = 50
            .SpalteFuellgewicht("Mapping") = 50

            .SpalteSortierenErlaubt("Caption") = False
            .SpalteSortierenErlaubt("Mapping") = False

            ' Locking every column and then unlocking Mapping leaves the target choice as the only
            ' editable cell.
            .AlleSpaltenSperren()
            .SpalteBearbeitbar("Mapping") = True

            .EndUpdate(True)
        End With

        ' Fills each Mapping cell from FieldMapping. For example, source key "Datum" shows the
        ' target key stored under "DATUM", or "-" if there is none.
        For i = 0 To DataGrid_FieldMapping.AnzahlZeilen - 1
            RefreshRowStyle_FieldMapping(i)
        Next

    End Sub

    ''' <summary>
    ''' Writes one value row's stored mapping into its Mapping and ID cells, looking up ValueMapping
    ''' by the trimmed upper-case Key; an unmapped row gets "-". Field types other than the four
    ''' handled here leave both cells unchanged.
    ''' </summary>
    Private Sub RefreshRowStyle_ValueMapping(Zeilennummer As Integer, FieldType As clsEnums.eImportTargetFieldType)
        Dim sFieldName As String = "-"

        Dim sKey As String = CStr(clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(Zeilennummer, "Key"), "")).Trim.ToUpper
        If ValueMapping.ContainsKey(sKey) Then
            sFieldName = ValueMapping(sKey)
        End If

        Select Case FieldType
            Case clsEnums.eImportTargetFieldType.eTextFeld, clsEnums.eImportTargetFieldType.eCombobox, clsEnums.eImportTargetFieldType.eDetailFeld
                DataGrid_ValueMapping.Wert(Zeilennummer, "Mapping") = sFieldName
                ' For text, combobox and detail targets the stored string is shown as is. It goes
                ' into ID only when it is numeric; for example, "12" gives ID 12 and "rot" gives
                ' ID 0.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sFieldName) = True Then
                    DataGrid_ValueMapping.Wert(Zeilennummer, "ID") = sFieldName
                Else
                    DataGrid_ValueMapping.Wert(Zeilennummer, "ID") = 0
                End If

            ' For Art targets the stored value is an Art ID: "17" sets ID 17 and shows
            ' ArtData(17).DisplayText, while anything non-numeric leaves ID 0 and shows "-".
            Case clsEnums.eImportTargetFieldType.eArt
                DataGrid_ValueMapping.Wert(Zeilennummer, "ID") = 0
                DataGrid_ValueMapping.Wert(Zeilennummer, "Mapping") = "-"
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sFieldName) = True Then
                    DataGrid_ValueMapping.Wert(Zeilennummer, "ID") = sFieldName
                    DataGrid_ValueMapping.Wert(Zeilennummer, "Mapping") = Application.NetObjects.ArtData(CInt(sFieldName)).DisplayText
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Shows the target key mapped to one source field, or "-" when FieldMapping has no entry for
    ''' that row's key.
    ''' </summary>
    Private Sub RefreshRowStyle_FieldMapping(Zeilennummer As Integer)
        Dim sFieldName As String = "-"

        Dim sKey As String = CStr(clsGlobalFunctions.NZ(DataGrid_FieldMapping.Wert(Zeilennummer, "Key"), "")).Trim.ToUpper
        If FieldMapping.ContainsKey(sKey) Then
            ' FieldMapping holds target-field objects, and the Key of that object is what the cell
            ' displays.
            sFieldName = FieldMapping(sKey).Key
        End If

        ' Tolerance targets are always displayed as "-", even when they are mapped; the comparison
        ' ignores case and surrounding spaces.
        Select Case sFieldName.Trim.ToLower
            Case "ID_Toleranz".ToLower() : sFieldName = "-"
            Case "Toleranz".ToLower() : sFieldName = "-"
        End Select

        DataGrid_FieldMapping.Wert(Zeilennummer, "Mapping") = sFieldName
    End Sub

    ''' <summary>
    ''' Builds the dropdown source for the Mapping column: a "- nicht importieren -" entry with
    ''' value "-", followed by each target field, sorted by the shown text.
    ''' </summary>
    Private Function Zielfeldliste() As DataTable
        Dim tabl As DataTable
        tabl = New DataTable("Zielfelder")
        tabl.Columns.Add("Anzeige", GetType(String))
        tabl.Columns.Add("Wert", GetType(String))

        Dim Row As DataRow

        Row = tabl.NewRow

        Row("Anzeige") = "- nicht importieren -"
        Row("Wert") = "-"
        tabl.Rows.Add(Row)

        For Each keyvalue In ImportTargetFields.List
            Select Case keyvalue.Key
                ' The dictionary key is compared with "ID_TOLERANZ", so only that exact upper-case
                ' key is skipped.
                Case "ID_Toleranz".ToUpper
                    Continue For
            End Select

            Row = tabl.NewRow
            Select Case keyvalue.Value.FieldType
                ' The range test relies on the numeric order of the enum. Every type whose value
                ' lies between eSonderfeld and eDetailFeld gets its caption wrapped in dashes, so
                ' "Farbe" becomes "- Farbe -".
                Case clsEnums.eImportTargetFieldType.eSonderfeld To clsEnums.eImportTargetFieldType.eDetailFeld
                    Row("Anzeige") = "- " & keyvalue.Value.Caption & " -"
                Case Else
                    Row("Anzeige") = keyvalue.Value.Caption
            End Select

            ' Stored values are trimmed and upper-cased, and the edit handlers treat the "-" of
            ' the first entry as "do not import".
            Row("Wert") = keyvalue.Value.Key.Trim.ToUpper
            tabl.Rows.Add(Row)
        Next

        ' Sorting DefaultView and then calling ToTable returns a new table in sorted order, and
        ' the "- nicht importieren -" entry is sorted along with the others.
        tabl.DefaultView.Sort = "Anzeige ASC"

        Return tabl.DefaultView.ToTable
    End Function

    ''' <summary>
    ''' Only in DataTable import mode does choosing another table reload the source table and its
    ''' field list.
    ''' </summary>
    Private Sub cboDataTable_ValueChanged(Sender As Object) Handles cboDataTable.ValueChanged
        Select Case ImportMode
            Case eImportMode.DataTable
                SetDataTable()
                RefreshFields()
        End Select
    End Sub

    ''' <summary>
    ''' The argument to CloseConnections depends only on whether the dialog ended with OK; every
    ''' other result passes True.
    ''' </summary>
    Private Sub frmAssiImportFileBeobachtungen_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Select Case DialogResult
            Case Windows.Forms.DialogResult.OK
                CloseConnections(False)
            Case Else
                CloseConnections(True)
        End Select
    End Sub

    ''' <summary>
    ''' Finds a category for a source value. If the import table has an ID_Kategorie column, the
    ''' method takes the field row mapped to ID_ART and returns the numeric ID_Kategorie of the
    ''' first source row whose value in that column equals sText, ignoring case and spaces.
    ''' Otherwise, or when nothing matches, it falls back to ArtLookup.
    ''' </summary>
    Private Function GetIDKategorieFromText(sText As String) As Integer
        If _Import_DataTable.Columns.Contains("ID_Kategorie") = True Then
            ' ID_Kategorie aus Mapping raussuchen
            For Each rowT As DataRow In _DataTable_FieldMapping.Rows
                ' Every field row mapped to ID_ART is tried in turn, and the first match found in
                ' any of them returns.
                If clsGlobalFunctions.NZ(rowT.Item("Mapping"), "").ToString.Trim.ToUpper = "ID_ART" Then
                    ' Zugehöriges Feld in der Quelldatei suchen
                    For Each row As DataRow In _Import_DataTable.Rows
                        ' The Caption of a field row holds the source column name, so it serves as
                        ' the column index into _Import_DataTable.
                        If clsGlobalFunctions.NZ(row.Item(clsGlobalFunctions.NZ(rowT.Item("Caption"), "").ToString), "").ToString.Trim.ToLower = sText.Trim.ToLower Then
                            ' zugehörige ID_Kategorie aus der Dateizeile suchen
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(row.Item("ID_Kategorie"), 0)) = True Then
                                Return clsGlobalFunctions.NZ(row.Item("ID_Kategorie"), 0)
                            End If
                        End If
                    Next
                End If
            Next
        End If

        ' Reached when there is no ID_Kategorie column, no mapping to ID_ART, or no source row
        ' with a numeric category.
        Return ArtLookup.GetID_KategorieFromName(sText)
    End Function

    ''' <summary>
    ''' Lets the user choose one Art in SearchArt and assigns its ID to the double-clicked row
    ''' (Zeilennummer &gt;= 0) or, with -1, to every selected row.
    ''' </summary>
    Private Sub SetArtMapping(Zeilennummer As Integer)
        Dim ID_Art As Integer = 0
        ' Starts at 1. Each row with a numeric ID overwrites it with that Art's category, and the
        ' text lookup runs only while it is 0; the value left after the last row presets the
        ' search.
        Dim ID_Kategorie As Integer = 1
        Dim sWert As String = ""

        ' Prüfen ob das angeklickte Feld eine Mapping Spalte ist. Wenn nein, dann abbrechen.
        If DataGrid_ValueMapping.SpalteEditor("Mapping").Trim <> "" Then Exit Sub

        ' Prüfen, ob ein Feld ausgewählt ist.
        Dim RowIndices As New List(Of Integer)
        ' A non-negative row number targets only that row; otherwise the current selection is
        ' used, skipping negative indices.
        If Zeilennummer >= 0 Then
            RowIndices.Add(Zeilennummer)
        Else
            For i = 0 To DataGrid_ValueMapping.AnzahlAusgewaehlt - 1
                Dim index As Integer = DataGrid_ValueMapping.AusgewaehlterZeilenindex(i)
                If index >= 0 Then
                    RowIndices.Add(index)
                End If
            Next
        End If
        If RowIndices.Count = 0 Then Exit Sub

        ' Näherungsweise Kategoriewisse setzen aufgrund der schon festgelegten Arten
        For Each index As Integer In RowIndices
            ' Category guess from rows that are already mapped; rows whose ID is not numeric leave
            ' the current value unchanged.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(index, "ID"), "")) Then
                ID_Art = clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(index, "ID"), "")
                ID_Kategorie = Application.NetObjects.ArtData(ID_Art).ID_Kategorie
            End If
            If ID_Kategorie = 0 Then
                ID_Kategorie = GetIDKategorieFromText(clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(index, "Caption"), "").ToString)
            End If
        Next
        ' A category of 0 is never passed to the search form; it falls back to 1.
        If ID_Kategorie = 0 Then ID_Kategorie = 1

        ' The search form is reinitialised and refreshed only when the category actually changes.
        If SearchArt.Kategorie_Init <> ID_Kategorie Then
            SearchArt.Kategorie_Init = ID_Kategorie
            SearchArt.RefreshForm()
        End If

        If SearchArt.ShowDialog(Application.System.MainWindow) = Windows.Forms.DialogResult.OK Then
            ID_Art = SearchArt.Selected_ID_Art
        Else
            ID_Art = 0
        End If

        ' Cancelling the dialog, or getting 0 back from it, leaves all mappings untouched.
        If ID_Art = 0 Then Exit Sub

        For Each index As Integer In RowIndices
            sWert = clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(index, "Key"), "")
            ' Removing before adding replaces an earlier choice, so Add never meets an existing
            ' key.
            If ValueMapping.ContainsKey(sWert.Trim.ToUpper) Then ValueMapping.Remove(sWert.Trim.ToUpper)
            ValueMapping.Add(sWert.Trim.ToUpper, ID_Art)
            RefreshRowStyle_ValueMapping(index, clsEnums.eImportTargetFieldType.eArt)
        Next

    End Sub

    ''' <summary>
    ''' A double-click opens the Art search for that row only, and only in the Mapping column of a
    ''' real row (RowIndex &gt;= 0).
    ''' </summary>
    Private Sub DataGrid_ValueMapping_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_ValueMapping.CellDoubleClick
        If RowIndex < 0 Then Exit Sub
        If DataGrid_ValueMapping.ColumnName(ColumnIndex).Trim.ToLower <> "mapping" Then Exit Sub

        SetArtMapping(RowIndex)
    End Sub

    ''' <summary>
    ''' Keeps FieldMapping in step with the edited cell. The row's old entry is removed first, so
    ''' choosing "-" or a key that ImportTargetFields does not know simply unmaps the field.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_ZelleBearbeitet(e As ZelleBearbeitetEventArgs) Handles DataGrid_FieldMapping.ZelleBearbeitet
        If e.Spaltenname.Trim.ToLower <> "mapping" Then Exit Sub

        Dim keyFeldName As String = clsGlobalFunctions.NZ(DataGrid_FieldMapping.Wert(e.Zeilennummer, "Key"), "")
        Dim ImportFeldName As String = clsGlobalFunctions.NZ(DataGrid_FieldMapping.Wert(e.Zeilennummer, "Caption"), "")
        Dim sFeldName As String = clsGlobalFunctions.NZ(DataGrid_FieldMapping.Wert(e.Zeilennummer, "Mapping"), "")

        If FieldMapping.ContainsKey(keyFeldName.Trim.ToUpper) Then FieldMapping.Remove(keyFeldName.Trim.ToUpper)
        If sFeldName.Trim = "-" Then Exit Sub

        Dim ImportTargetField = ImportTargetFields.ImportTargetField(sFeldName.Trim)
        If ImportTargetField Is Nothing Then Exit Sub

        Select Case ImportTargetField.FieldType
            Case clsEnums.eImportTargetFieldType.eSonderfeld
                ' Sonderfeld targets are copied, so each source column gets its own object with
                ' CaptionImportFile set to that column's name; all other types store the shared
                ' object from ImportTargetFields.
                Dim IT2 As clsImportTargetField = ImportTargetField.Copy
                IT2.CaptionImportFile = ImportFeldName
                FieldMapping.Add(keyFeldName.Trim.ToUpper(), IT2)
            Case Else
                FieldMapping.Add(keyFeldName.Trim.ToUpper(), ImportTargetField)
        End Select

    End Sub

    ''' <summary>
    ''' Same pattern for values: any old entry for the key is removed, and the cell text is stored
    ''' unless it is "-".
    ''' </summary>
    Private Sub DataGrid_ValueMapping_ZelleBearbeitet(e As ZelleBearbeitetEventArgs) Handles DataGrid_ValueMapping.ZelleBearbeitet
        If e.Spaltenname.Trim.ToLower <> "mapping" Then Exit Sub

        Dim keyFeldName As String = clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(e.Zeilennummer, "Key"), "")
        Dim sFeldName As String = clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(e.Zeilennummer, "Mapping"), "")

        If ValueMapping.ContainsKey(keyFeldName.Trim.ToUpper) Then ValueMapping.Remove(keyFeldName.Trim.ToUpper)
        If sFeldName.Trim = "-" Then Exit Sub
        ValueMapping.Add(keyFeldName.Trim.ToUpper, sFeldName)

    End Sub

    ''' <summary>
    ''' The flag limits the table build to the first paint, so later repaints do not rebuild the
    ''' grid and reset its rows.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles DataGrid_FieldMapping.Paint
        If _DataGrid_FieldMapping_Painted = True Then Exit Sub
        _DataGrid_FieldMapping_Painted = True
        RefreshTable_FieldMapping()
    End Sub

    ''' <summary>
    ''' Builds the value table on the first paint only, for the same reason as the field grid.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles DataGrid_ValueMapping.Paint
        If _DataGrid_ValueMapping_Painted = True Then Exit Sub
        _DataGrid_ValueMapping_Painted = True
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' Choosing another target field rebuilds the value grid for that field.
    ''' </summary>
    Private Sub cboValueMapping_ValueChanged(Sender As Object) Handles cboValueMapping.ValueChanged
        RefreshTable_ValueMapping()
    End Sub

    ''' <summary>
    ''' The Delete key clears the mappings of the selected rows, the same as the context menu entry.
    ''' </summary>
    Private Sub DataGrid_ValueMapping_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles DataGrid_ValueMapping.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                RemoveSelectedValueMappings()
        End Select
    End Sub

    ''' <summary>
    ''' Drops the ValueMapping entries of all selected rows. It then redraws every row with the
    ''' field type of the target chosen in cboValueMapping, so cleared rows show "-" with ID 0.
    ''' </summary>
    Private Sub RemoveSelectedValueMappings()
        For Each row As DataRowView In DataGrid_ValueMapping.AusgewaehlteZeilen
            Dim keyFeldName As String = clsGlobalFunctions.NZ(row("Key"), "")
            If ValueMapping.ContainsKey(keyFeldName.Trim.ToUpper) Then ValueMapping.Remove(keyFeldName.Trim.ToUpper)
        Next

        Dim Feld = ImportTargetFields.ImportTargetField(cboValueMapping.Value)

        Dim Tabl As DataTable = Nothing
        Dim DisplayMember As String = ""
        Dim ValueMember As String = ""

        Select Case Feld.FieldType
            Case clsEnums.eImportTargetFieldType.eCombobox
                Tabl = Application.NetObjects.ComboBoxDatasets.StdDataTable(Feld.ComboDatasetTyp, False, 0, clsEnums.eAddInType.eNone, "", "")
                DisplayMember = Application.NetObjects.ComboBoxDatasets.DisplayMember(Feld.ComboDatasetTyp)
                ValueMember = Application.NetObjects.ComboBoxDatasets.ValueMember(Feld.ComboDatasetTyp)
            Case clsEnums.eImportTargetFieldType.eDetailFeld
                Dim UF = New clsDetailField(Application, Feld.ID_UF)
                Tabl = UF.RefListDataset(False).Tables(0)
                DisplayMember = "Wert"
                ValueMember = "ID"
            Case clsEnums.eImportTargetFieldType.eArt
                Tabl = Nothing
                DisplayMember = ""
                ValueMember = ""
        End Select

        ' Every row is redrawn, not only the cleared ones, so all cells reflect ValueMapping
        ' afterwards.
        For i = 0 To DataGrid_ValueMapping.AnzahlZeilen - 1
            RefreshRowStyle_ValueMapping(i, Feld.FieldType)
        Next

    End Sub

    ''' <summary>
    ''' A right-click on a row that is not selected selects it first, so the menu acts on the row
    ''' under the cursor; if the row is already selected, the existing selection is kept.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_Opening(sender As Object, e As CancelEventArgs) Handles DataGrid_ValueMapping.ContextMenuOeffnet
        Dim posImControl As Point = DataGrid_ValueMapping.PointToClient(Cursor.Position)
        Dim index As Integer = DataGrid_ValueMapping.ZeileAnPunkt(posImControl)

        If index >= 0 Then
            If DataGrid_ValueMapping.ZeileIstAusgewaehlt(index) = False Then DataGrid_ValueMapping.ZeileAuswaehlen(index, False)
        End If

        ' With nothing selected, the menu is not shown.
        If DataGrid_ValueMapping.AnzahlAusgewaehlt = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        ' Prüfen ob das angeklickte Feld eine Mapping Spalte ist. Wenn nein, dann abbrechen.
        If DataGrid_ValueMapping.SpalteEditor("Mapping").Trim <> "" Then
            ' Same condition as in SetArtMapping: the menu opens only when the Mapping column has
            ' no editor assigned.
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Passing -1 makes SetArtMapping act on all selected rows instead of a single one.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_Set_Click(sender As Object, e As EventArgs)
        SetArtMapping(-1)
    End Sub

    Private Sub ContextMenu_ValueMapping_Remove_Click(sender As Object, e As EventArgs)
        RemoveSelectedValueMappings()
    End Sub

    ''' <summary>
    ''' Assigns a preset Art, whose ID is taken from the menu item's Tag, to every selected row,
    ''' replacing any earlier mapping.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_DummyArt_Click(sender As Object, e As EventArgs)
        Dim ctrl As DevExpress.Utils.Menu.DXMenuItem = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        ' A Tag of 0 marks an item without an Art, and the handler does nothing for it.
        Dim ID_DummyArt As Integer = ctrl.Tag
        If ID_DummyArt = 0 Then Exit Sub

        ' Prüfen ob das angeklickte Feld eine Mapping Spalte ist. Wenn nein, dann abbrechen.
        If DataGrid_ValueMapping.SpalteEditor("Mapping").Trim <> "" Then Exit Sub

        ' Prüfen, ob ein Feld ausgewählt ist.
        For iSel = 0 To DataGrid_ValueMapping.AnzahlAusgewaehlt - 1
            Dim RowIndex As Integer = DataGrid_ValueMapping.AusgewaehlterZeilenindex(iSel)
            If RowIndex < 0 Then
                Continue For
            End If
            ' The key is normalised the same way as in the other handlers, so entries replace each
            ' other consistently.
            Dim sWert As String = clsGlobalFunctions.NZ(DataGrid_ValueMapping.Wert(RowIndex, "Key"), "").ToString.Trim.ToUpper
            If ValueMapping.ContainsKey(sWert) Then ValueMapping.Remove(sWert)
            ValueMapping.Add(sWert, ID_DummyArt.ToString)
            RefreshRowStyle_ValueMapping(RowIndex, clsEnums.eImportTargetFieldType.eArt)
        Next

    End Sub

    ''' <summary>
    ''' Asks for an xlsx or ods path, opening in the folder of the last export. The chosen path is
    ''' stored before SaveMappingItems runs, so it is remembered even if writing fails; a message
    ''' then reports success or failure.
    ''' </summary>
    Private Sub ExportMappingItems()

        Dim SFD As New Windows.Forms.SaveFileDialog
        Dim LastXMLFile As String = ""

        With SFD
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .Title = "Wertzuordnungen exportieren"
            .CheckPathExists = True
            ' Stored under its own setting key, separate from the XML path used by load and save.
            LastXMLFile = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastMappingItemsExcelFile", "")
            If LastXMLFile.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(LastXMLFile)
            .DefaultExt = "*.xlsx"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            LastXMLFile = .FileName
        End With

        If LastXMLFile = "" Then Exit Sub

        ' Only the chosen path is stored; the file itself is written by SaveMappingItems.
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastMappingItemsExcelFile", LastXMLFile)

        If SaveMappingItems(LastXMLFile) = True Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen exportiert", "Die Wertzuordnungen wurden exportiert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen nicht exportiert", "Die Wertzuordnungen konnten nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If


    End Sub

    ''' <summary>
    ''' Same flow as the spreadsheet export, but for XML through SaveFieldMappings.
    ''' </summary>
    Private Sub ExportMapping()
        Dim SFD As New Windows.Forms.SaveFileDialog
        Dim LastXMLFile As String = ""

        With SFD
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1
            .Title = "Wertzuordnungen speichern"
            .CheckPathExists = True
            ' LastXMLFile is shared with ImportMapping, so saving and loading open in the same
            ' folder.
            LastXMLFile = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastXMLFile", "")
            If LastXMLFile.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(LastXMLFile)
            .DefaultExt = "*.xml"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            LastXMLFile = .FileName
        End With

        If LastXMLFile = "" Then Exit Sub

        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastXMLFile", LastXMLFile)

        If SaveFieldMappings(LastXMLFile) = True Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen gespeichert", "Die Wertzuordnungen wurden gespeichert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen nicht gespeichert", "Die Wertzuordnungen konnten nicht gespeichert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' Asks for an XML file, remembers its path and loads it through LoadFieldMappings.
    ''' </summary>
    Private Sub ImportMapping()
        Dim OFD As New Windows.Forms.OpenFileDialog
        Dim XMLFile As String = ""

        With OFD
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1
            .Title = "Wertzuordnungen laden"
            .CheckPathExists = True
            XMLFile = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastXMLFile", "")
            If XMLFile.Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(XMLFile)
            .DefaultExt = "*.xml"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            XMLFile = .FileName
        End With

        If XMLFile = "" Then Exit Sub

        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastXMLFile", XMLFile)

        ' After a successful load the value grid is rebuilt so that its cells show the loaded
        ' mappings.
        If LoadFieldMappings(XMLFile) = True Then
            RefreshTable_ValueMapping()
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen geladen", "Die Wertzuordnungen wurden geladen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Wertzuordnungen nicht geladen", "Die Wertzuordnungen konnten nicht geladen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

    End Sub


End Class
End Namespace
