' Handlers for the observations grid: they style and colour cells, pick category and place icons,
' react to filter changes, route double clicks to detail views, paint a lock icon on protected
' rows and apply filters typed in the filter bar. Cell styling runs per cell through
' QueryCellStyleInfo, which reads the owning record's ID and GUID fields and writes colour,
' format, value and image index back into e.Style. The icon image lists live on the column
' descriptors and are only reassigned when the first visible field changes, tracked through
' _KategorieIconsField. Filter entry points end in SetFilter or RefreshList, and the grid's
' RecordFiltersChanged event then raises ListLoaded.
Imports Syncfusion.Data
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools

Imports NORNERIO.Standard.Components

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Drawing
Imports Microsoft.Samples

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Called by the grid for every cell it paints, so the work here is per cell and the code
    ''' leaves early wherever it can.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo

        Dim Record As GridRecord
        ' Colour and format start from the incoming style, so columns that no rule below matches
        ' keep what the grid already had.
        Dim cellColor As Color = CType(e.Style, GridStyleInfo).TextColor
        Dim cellFormat As String = CType(e.Style, GridStyleInfo).Format
        Dim MyValue As String

        Dim ID_Kat As Integer = 0
        Dim ID_Art As Integer = 0
        Dim ID_AddIn As Integer = 0
        Dim Flag_ColorSet As Boolean = False

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        ' Only the two cell types cast from 25 and 26 are styled; every other cell type is left
        ' untouched and e.Handled stays unset.
        If Not e.TableCellIdentity.TableCellType = CType(26, GridTableCellType) And Not e.TableCellIdentity.TableCellType = CType(25, GridTableCellType) Then Exit Sub
        If e.TableCellIdentity.DisplayElement.ParentRecord Is Nothing Then Exit Sub

        Record = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If Record Is Nothing Then Exit Sub

        ' Each ID is read through NZ with 0 as the fallback and converted only if IsNumber accepts
        ' it, so a missing or non-numeric value leaves the ID at 0.
        MyValue = NZ(Record.Item("ID_Kategorie"), 0)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MyValue) Then ID_Kat = CInt(MyValue)

        MyValue = NZ(Record.Item("ID_Art"), 0)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MyValue) Then ID_Art = CInt(MyValue)

        MyValue = NZ(Record.Item("ID_AddIn"), 0)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MyValue) Then ID_AddIn = CInt(MyValue)

        ' A quality ID of 1 or 3 turns the text red, and the flag makes red take precedence over
        ' the group colour below.
        MyValue = NZ(Record.Item("ID_Qualitaet"), 0)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MyValue) Then
            Select Case CInt(MyValue)
                Case 1, 3
                    cellColor = Color.Red
                    Flag_ColorSet = True
            End Select
        End If

        ' Blue marks records with a non-blank GUID_Group, except when ID_AddIn is 14, which keeps
        ' the incoming colour.
        If Not Flag_ColorSet Then
            Select Case ID_AddIn
                Case 14
                Case Else
                    If Not NZ(Record.Item("GUID_Group"), "").ToString.Trim = "" Then cellColor = Color.Blue
            End Select
        End If

        ' Column-specific value and format rewrites; the icon logic further down uses a separate
        ' Select.
        Select Case e.TableCellIdentity.Column.Name
            Case "Datum", "Geburt", "Wiedervorlage", "DatumWiedervorlage", "Aufnahme_Datum", "DatumGenehmigung"
                ' In a .NET custom format "/" is replaced by the current culture's date separator,
                ' so the day-month-year order is fixed but the separator may differ.
                cellFormat = "dd/MM/yyyy"
            Case "wwZeitdifferenz", "Zeitdifferenz"
                ' The raw cell value is replaced with display text from the shared functions, so
                ' the grid shows the text rather than the stored value.
                CType(e.Style, GridStyleInfo).CellValue = _App.NetObjects.Functions.Zeitdifferenz_Text(CType(e.Style, GridStyleInfo).CellValue.ToString)
            Case "wwFlugstrecke", "Flugstrecke"
                CType(e.Style, GridStyleInfo).CellValue = _App.NetObjects.Functions.Flugstrecke_Text(CType(e.Style, GridStyleInfo).CellValue.ToString)

            Case "Lesezeichen"
                ' The bookmark column shows whether the record's GUID_Daten is in the current
                ' user's observation bookmarks.
                CType(e.Style, GridStyleInfo).CellValue = _App.User.UserSettings.BookmarkContains(clsEnums.eBookmarkEntity.Beobachtungen, NZ(Record.Item("GUID_Daten"), "").ToString)
        End Select


        ' Assigning image lists on the column descriptors is per column, not per cell, so it only
        ' runs when the first visible field differs from the one last set up.
        If FirstVisibleField <> _KategorieIconsField Then

            If GridGroupingControl.TableDescriptor.Columns.Contains("Ort_Ortsbezeichnung") Then
                CType(GridGroupingControl.TableDescriptor.Columns("Ort_Ortsbezeichnung").Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList = _ImageList_Liste
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("Ortsbezeichnung") Then
                CType(GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList = _ImageList_Liste
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
                CType(GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList = _ImageList_KategorieIcons
            End If

            ' Remembering the field stops the image lists from being assigned again for every
            ' later cell until the column order changes.
            _KategorieIconsField = FirstVisibleField

        End If

        ' VB takes the first Case that matches, so if FirstVisibleField is also one of the place
        ' columns, that column gets the category icon.
        Select Case e.TableCellIdentity.Column.Name
            Case FirstVisibleField

                ' Category icons come in blocks of 8 indices. The plain icon sits at the block
                ' start, and negative, not-mapped and dummy species add 8, 16 and 24.
                Select Case ID_Kat
                    ' Category 3 uses base 2, or base 7 when ID_AddIn is 13; base 2 gives the same
                    ' indices the general formula gives for category 3.
                    Case 3
                        Select Case ID_AddIn
                            Case 13
                                CType(e.Style, GridStyleInfo).ImageIndex = 7
                                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                                    CType(e.Style, GridStyleInfo).ImageIndex = 15
                                ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                                    CType(e.Style, GridStyleInfo).ImageIndex = 23
                                ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                                    CType(e.Style, GridStyleInfo).ImageIndex = 31
                                End If
                            Case Else
                                CType(e.Style, GridStyleInfo).ImageIndex = 2
                                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                                    CType(e.Style, GridStyleInfo).ImageIndex = 10
                                ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                                    CType(e.Style, GridStyleInfo).ImageIndex = 18
                                ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                                    CType(e.Style, GridStyleInfo).ImageIndex = 26
                                End If
                        End Select

                    ' Example: ID_Kat 2 gives index 1, 9 if IsNegativNachweis, 17 if
                    ' IsNichtKartiert and 25 if IsDummyArt. ID_Kat 0 gives -1.
                    Case Else
                        CType(e.Style, GridStyleInfo).ImageIndex = ID_Kat - 1
                        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                            CType(e.Style, GridStyleInfo).ImageIndex = 7 + ID_Kat
                        ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                            CType(e.Style, GridStyleInfo).ImageIndex = 15 + ID_Kat
                        ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                            CType(e.Style, GridStyleInfo).ImageIndex = 23 + ID_Kat
                        End If
                End Select

            ' When the option is on, a record with a non-empty GUID_Ort gets index 2 if it is a
            ' base place and 0 otherwise. A record without a place gets index 1.
            Case "Ort_Ortsbezeichnung" 'Ort_Ortsbezeichnung
                If Optionen.ViewSettings.IsShowOrteUndGebieteIcon Then
                    If Not GUID_Empty(NZ(Record.Item("GUID_Ort"), "").ToString) Then
                        If CBool(NZ(Record.Item("Flag_Basisort"), 0)) Then
                            CType(e.Style, GridStyleInfo).ImageIndex = 2
                        Else
                            CType(e.Style, GridStyleInfo).ImageIndex = 0
                        End If
                    Else
                        CType(e.Style, GridStyleInfo).ImageIndex = 1
                    End If
                End If

            Case "Ortsbezeichnung" 'Ortsbezeichnung 
                If Optionen.ViewSettings.IsShowOrteUndGebieteIcon Then
                    If Not GUID_Empty(NZ(Record.Item("GUID_Ort"), "").ToString) Then
                        If CBool(NZ(Record.Item("Flag_Basisort"), 0)) Then
                            CType(e.Style, GridStyleInfo).ImageIndex = 2
                        Else
                            CType(e.Style, GridStyleInfo).ImageIndex = 0
                        End If
                    Else
                        CType(e.Style, GridStyleInfo).ImageIndex = 1
                    End If
                End If

        End Select


        ' These writes run for every styled cell, so the colour and format chosen above are always
        ' applied and text wrapping is always turned off.
        CType(e.Style, GridStyleInfo).TextColor = cellColor
        CType(e.Style, GridStyleInfo).WrapText = False
        CType(e.Style, GridStyleInfo).Format = cellFormat
        ' Handled is set so the grid uses this style as it stands.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Filter changes announce the list state to listeners; recycle-bin mode sends its own pair of
    ''' arguments.
    ''' </summary>
    Private Sub GridGroupingControl_RecordFiltersChanged() Handles GridGroupingControl.RecordFiltersChanged

        Select Case _Beobachtungen.FilterModus
            Case clsBeobachtungenList.eFilterModus.Papierkorb
                RaiseEvent ListLoaded("Papierkorb", "ClosePapierkorb")
            Case Else
                RaiseEvent ListLoaded("Liste", "")
        End Select

        ' The filter bar is refreshed after the event so that it matches the new filter.
        Me.RefreshShowFilterBar()

    End Sub

    ''' <summary>
    ''' Column removal and the column selector are forwarded to the control's own methods, so the
    ''' grid itself only raises the requests.
    ''' </summary>
    Private Sub GridGroupingControl_RemoveColumn(ByVal ColumnName As String) Handles GridGroupingControl.RemoveColumn

        Me.RemoveColumn(ColumnName)

    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector

        Me.ShowColumnSelector()

    End Sub

    ''' <summary>
    ''' A double click opens detail views for the selected record.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick

        ' Works only when exactly one record is selected, because every branch reads
        ' SelectedRecords(0).
        If CType(GridGroupingControl.Table, Table).SelectedRecords.Count <> 1 Then Exit Sub

        Dim MyText As String
        Dim ID_AddIn As String

        ' A grid with a "Tabellen" column is a table list: column index 1 opens the table data,
        ' and any other column opens its field list.
        If GridGroupingControl.TableDescriptor.Columns.Contains("Tabellen") Then

            MyText = CType(GridGroupingControl.Table, Table).SelectedRecords(0).Record.GetData().Item("Tabellen").ToString

            Select Case ColumnIndex
                Case 1
                    Me.ShowTableData(MyText)
                Case Else
                    Me.ShowTableFields(MyText)
            End Select

        ElseIf GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then

            ' Order of precedence: an add-in record with ID_AddIn above 0 opens the add-in, then a
            ' non-blank GUID_Group opens the group, and otherwise the entry form opens.
            If GridGroupingControl.TableDescriptor.Columns.Contains("ID_AddIn") Then

                ID_AddIn = CType(GridGroupingControl.Table, Table).SelectedRecords(0).Record.GetData().Item("ID_AddIn").ToString

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID_AddIn) Then
                    If CInt(ID_AddIn) > 0 Then
                        MyText = FormatGUID_Std(CType(GridGroupingControl.Table, Table).SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
                        RaiseEvent ShowAddIn(MyText, CInt(ID_AddIn))
                        Exit Sub
                    End If
                End If

            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Group") Then
                MyText = FormatGUID_Std(CType(GridGroupingControl.Table, Table).SelectedRecords(0).Record.GetData().Item("GUID_Group").ToString)
                If MyText.Trim <> "" Then
                    RaiseEvent ShowGroup(MyText)
                    Exit Sub
                End If
            End If

            ' Reached when neither the add-in nor the group branch exited.
            MyText = FormatGUID_Std(CType(GridGroupingControl.Table, Table).SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)
            RaiseEvent ShowEingabe(MyText)

        End If

    End Sub

    ''' <summary>
    ''' Paints an extra icon after the cell has been drawn, so the icon lies on top of the cell
    ''' content.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(ByVal sender As Object, ByVal e As GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn
        Dim info As GridTableCellStyleInfo

        info = CType(e.Inner.Style, GridTableCellStyleInfo)

        Select Case info.TableCellIdentity.TableCellType
            ' Only the cell types cast from 14 and 20 get the icon, and only if the grid has an
            ' "Änderungsschutz" column whose value is not blank.
            Case CType(14, GridTableCellType), CType(20, GridTableCellType)
                Dim record As GridRecord = CType(CType(e.TableControl.Table, Table).DisplayElements(e.Inner.RowIndex).ParentRecord, GridRecord)
                If Not record Is Nothing Then
                    If Me.GridGroupingControl.TableDescriptor.Columns.Contains("Änderungsschutz") Then
                        If Not record.Item("Änderungsschutz").ToString.Trim = "" Then
                            ' The icon box is 15 px wide at the cell's right edge, moved 6 px
                            ' left: with Right = 200 it spans 185–200, then 179–194.
                            Dim r As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
                            r.Offset(-6, 0)
                            IconPainter.PaintIcon(e.Inner.Graphics, r, Point.Empty, CType(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Verschluesselt), Bitmap), Color.Transparent)
                        End If
                    End If
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Clears the filter mode and its texts, resets the list object, then reloads the grid.
    ''' </summary>
    Public Sub ResetFilter()
        Beobachtungen.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", False, "", "")
        Beobachtungen.Reset()
        RefreshList(False, 5, False)
    End Sub

    ''' <summary>
    ''' Applies SQL criteria typed into the filter bar.
    ''' </summary>
    Public Sub ApplyFilter_FilterBar(ByVal sFilterText As String) Handles _FilterBar.ApplyFilterClicked

        Dim tmpFilterText As String = sFilterText
        Dim IsUpdate As Boolean = False, IsSubQuery As Boolean = False
        Dim strInfo1 As String = "", strInfo2 As String = ""

        ' The comparison is case-sensitive, so only an empty text or exactly "WHERE" counts as no
        ' criteria.
        If sFilterText.Trim = "" Or sFilterText.Trim = "WHERE" Then
            MessageBox.Show("Bitte geben Sie die Kriterien an, nach denen gefiltert werden soll.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else

            ' Statements that IsUpdateSQL treats as updates need the user's SQLUpdate right and
            ' are refused before any filter is set.
            IsUpdate = _App.NetObjects.Access.IsUpdateSQL(sFilterText)

            If IsUpdate Then
                If Not _App.User.SQLUpdate Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            sFilterText = sFilterText.Trim
            ' Subqueries are detected on the trimmed, upper-cased text before the syntax
            ' correction rewrites it, and only while the correction is on.
            If Optionen.AppSettings.SQLStatement_Synatxkorrektur Then
                If sFilterText.ToUpper.Contains("(SELECT ") Then IsSubQuery = True
                sFilterText = Beobachtungen.UpdateWhereClauseSyntax(sFilterText)
            End If

            ' The corrected text is passed as the filter, and the untouched input in tmpFilterText
            ' is passed alongside it.
            Me.SetFilter(clsBeobachtungenList.eFilterModus.BenutzerSQL, sFilterText, "", tmpFilterText, False)

            If IsSubQuery Then
                ' The session-wide flag in Application.Tags limits this warning to one showing per
                ' session.
                If Not Application.Tags.BeobachtungenList_ShowInfo_SubQuery Then

                    strInfo1 = "Sie haben in Ihrer Abfrage eine Unterabfrage verwendet. Gleichzeitig ist die automatische Syntaxkorrektur aktiv. Dies kann zu Fehlern im Abfrageergebnis führen." & vbNewLine & vbNewLine _
                        & "Bitte prüfen Sie Ihr Ergebnis auf Plausibilität. Deaktivieren Sie gegebenenfalls die automatische Syntaxkorrektur und führen Sie die Abfrage erneut aus." & vbNewLine & vbNewLine _
                        & "Hinweis: Diese Meldung wird nur einmal pro Sitzung angezeigt."

                    strInfo2 = "Bei der automatischen Syntaxkorrektur werden Feldzuordnungen ohne Tabellenangabe (z. B. GUID_Ort anstatt tblGeometrie.GUID_Ort) gegebenenfalls einer falschen Tabelle zugeordnet. " & _
                               "Dadurch wird das Abfrageergebnis unter Umständen verfälscht."
                    _App.ShowTaskDialog(Application.System.MainWindow, _App.Version.AppTitle, "Unterabfrage mit Syntaxkorrektur", TaskDialogIcon.Warning, strInfo1, TaskDialogCommonButtons.Ok, strInfo2, 250UI, "", TaskDialogIcon.Information)

                    Application.Tags.BeobachtungenList_ShowInfo_SubQuery = True
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Search-and-replace is passed to the list object with the search value, the replacement and
    ''' the column string unchanged.
    ''' </summary>
    Public Sub ApplyFilter_LookForReplace(ByVal Value_Search As String, ByVal Value_Replace As String, ByVal TableColumnString As String)
        Me.Beobachtungen.LookForReplaceValues(Value_Search, Value_Replace, TableColumnString)
    End Sub


End Class
