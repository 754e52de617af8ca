' Handles the filter bar and grid events of Gebiete_List, refreshes single grid rows from the
' database, and edits the stored column selection. SQL text from the filter bar takes one of two
' paths. Select-type commands are bound to the grouping grid. Every other command runs inside a
' transaction, and the user is asked to commit after seeing the affected row count. Grid clicks
' are passed on as the control's own events, and cell styling puts icons into whichever field is
' first visible. The column list is kept in registry settings as a pipe-separated string, and
' ShowColumnSelector and RemoveColumn both fall back to Orte.StdFields when nothing is stored.
Imports NORNERIO.Standard.BaseClasses.DB
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.SharedCode
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Text

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Permissions are checked first and execution follows. Recordset needs SQLSelect, while
    ''' NonQuery, Scalar and View all need SQLUpdate. Any exception is wrapped and rethrown after
    ''' the Finally block has reset the cursor.
    ''' </summary>
    Private Sub FilterBar_ExecuteSQLCommand(CommandType As FilterBar.eCommandType, Command As String) Handles FilterBar.ExecuteSQLCommand
        Dim DSet As DataSet
        Dim i As Integer = 0
        ' Set only once this call has begun its own transaction, so that Finally never touches a
        ' transaction owned by someone else.
        Dim OwnTransaction As Boolean = False

        Try
            ' Text made only of whitespace ends the call quietly, before any permission message.
            If Command.Trim = "" Then
                Exit Sub
            End If

            ' This Select only gates by permission. A command type outside the four cases passes
            ' it, then matches nothing below, so nothing runs.
            Select Case CommandType
                Case FilterBar.eCommandType.Recordset
                    If Not _App.User.SQLSelect Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Case FilterBar.eCommandType.NonQuery
                    If Not _App.User.SQLUpdate Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Case FilterBar.eCommandType.Scalar
                    If Not _App.User.SQLUpdate Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Case FilterBar.eCommandType.View
                    If Not _App.User.SQLUpdate Then
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select

            Select Case CommandType
                Case FilterBar.eCommandType.Recordset
                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor

                    ' A Nothing result is treated as a failed query. Only the first table of the
                    ' returned DataSet is bound.
                    DSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, Command, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    If DSet Is Nothing Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default

                        MessageBox.Show("Bei der Verarbeitung der Abfrage ist ein Fehler aufgetreten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ' Grid options are applied before the new source is bound. Binding happens
                    ' between BeginUpdate and EndUpdate, so the grid repaints once.
                    Call SetGridOptions()

                    With GridGroupingControl
                        .BeginUpdate()
                        .SetDataSource(DSet.Tables(0), False, True)
                    End With

                    ' The header shows the bound record count with thousands separators, followed
                    ' by the word Datensätze.
                    FilterBar.HeaderDescription = BaseClasses.clsGlobalFunctions.FormatTausendertrennzeichen(GridGroupingControl.Table.Records.Count) & " Datensätze"

                    ' ListLoaded is raised while the grid is still in update mode, so handlers
                    ' already see the new records before the repaint.
                    RaiseEvent ListLoaded()

                    With GridGroupingControl
                        .EndUpdate(True)
                        .Refresh()
                    End With

                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                Case FilterBar.eCommandType.View, FilterBar.eCommandType.Scalar, FilterBar.eCommandType.NonQuery
                    ' Refused when the connection already has a transaction, because this path
                    ' begins, commits or rolls back its own.
                    If _App.Database.HasTransaction Then
                        MessageBox.Show("Auf Ihrer Datenbankverbindung ist bereits eine Transaktion aktiv." & vbNewLine & "Die Ausführung des SQL-Statements ist daher nicht möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    If Not MessageBox.Show("Möchten Sie das eingegebene SQL-Statement absetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub

                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor

                    ' The statement runs inside a new transaction so the user can see how many
                    ' rows it touched before deciding whether to keep the change.
                    _App.Database.BeginTransaction()
                    OwnTransaction = True
                    i = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, Command, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                    ' i is the affected count returned by Execute. A count of 0 is rolled back
                    ' with an information message, and 1 gets a singular wording. Any other value,
                    ' including a negative one, uses Case Else. For example, i = 5 asks whether to
                    ' commit 5 Datensätze.
                    Select Case i
                        Case 0
                            MessageBox.Show("Von dem abgesetzten SQL-Statement sind keine Datensätze betroffen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            _App.Database.RollbackTransaction()
                        Case 1
                            If Not MessageBox.Show("Von dem abgesetzten SQL-Statement ist 1 Datensatz betroffen." & vbNewLine & vbNewLine & "Möchten Sie die Transaktion abschließen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                _App.Database.RollbackTransaction()
                                MessageBox.Show("Die Transaktion wurde verworfen. Es wurden keine Datensätze geändert oder gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                _App.Database.CommitTransaction()
                                MessageBox.Show("Das angegebene SQL-Statement wurde erfolgreich durchgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case Else
                            If Not MessageBox.Show("Von dem abgesetzten SQL-Statement sind " & CStr(i) & " Datensätze betroffen." & vbNewLine & vbNewLine & "Möchten Sie die Transaktion abschließen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                _App.Database.RollbackTransaction()
                                MessageBox.Show("Die Transaktion wurde verworfen. Es wurden keine Datensätze geändert oder gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                _App.Database.CommitTransaction()
                                MessageBox.Show("Das angegebene SQL-Statement wurde erfolgreich durchgeführt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                    End Select
            End Select
        Catch ex As Exception
            ' The original exception is kept as InnerException under a general German message.
            Throw New Exception("Das Ausführen der SQL-Anweisung war nicht erfolgreich.", ex)
        Finally
            ' Only a transaction begun by this method is rolled back here, including after a
            ' commit.
            If OwnTransaction Then _App.Database.RollbackTransaction()

            ' Finally also runs on the Exit Sub paths inside Try, so the wait cursor is cleared on
            ' every exit.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Stores the user control's own Font, not the filter bar's, and writes the settings at once.
    ''' When _App is not set there is nowhere to store it, so the handler returns.
    ''' </summary>
    Private Sub FilterBar_FontChanged(sender As System.Object, e As System.EventArgs) Handles FilterBar.FontChanged
        If _App Is Nothing Then Exit Sub
        _App.Optionen.AppSettings.SQLStatementFont_Font = Me.Font
        _App.Optionen.AppSettings.Store()
    End Sub

    ''' <summary>
    ''' Loading a saved statement is left to whoever handles SQLStatement_Load.
    ''' </summary>
    Private Sub FilterBar_LoadFilterClicked() Handles FilterBar.LoadFilterClicked
        RaiseEvent SQLStatement_Load()
    End Sub

    Private Sub FilterBar_SaveFilterClicked() Handles FilterBar.SaveFilterClicked
        ' The current filter text is handed out so the host can save it.
        RaiseEvent SQLStatement_Save(FilterBar.FilterText)
    End Sub

    Private Sub FilterBar_SyntaxClicked(ShortText As String, Tag As Object) Handles FilterBar.SyntaxClicked
        ' Pending window messages are processed before the syntax event is raised.
        System.Windows.Forms.Application.DoEvents()
        RaiseEvent SQLStatement_SyntaxClicked(ShortText, Tag)
    End Sub

    Private Sub GridGroupingControl_CellClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellClick
        ' Passed on unchanged to the control's own CellClick event.
        RaiseEvent CellClick(Button, RowIndex, ColumnIndex, CellValue)
    End Sub

    ''' <summary>
    ''' The generic CellDoubleClick is raised first, and EditOrt follows only if the grid has a
    ''' GUID_Ort column.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        Dim GUID_Ort As String = ""

        RaiseEvent CellDoubleClick(Button, RowIndex, ColumnIndex, CellValue)

        If GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then
            ' The GUID is read from the first selected record, not from RowIndex. With no
            ' selection, SelectedRecords(0) throws, and since there is no Try here the error
            ' reaches the caller.
            GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Ort").ToString)

            RaiseEvent EditOrt(GUID_Ort)
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell the grid styles. When FirstVisibleField changes, the icon ImageList is
    ''' attached to that column's record cells and the name is kept in _GeometrieIconsField, so this
    ''' happens once per change rather than once per cell. Every exception is swallowed, so a
    ''' missing field in a row just leaves that cell's style as it is.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim GridRecord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim GUID As String = ""
        Dim i As Integer = -1

        Try
            If FirstVisibleField <> _GeometrieIconsField Then
                If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
                    CType(GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList = ImageListIcons
                End If

                _GeometrieIconsField = FirstVisibleField
            End If

            ' Cells without a column descriptor are left unstyled.
            If e.TableCellIdentity.Column Is Nothing Then Exit Sub

            ' Only plain and alternate record field cells that belong to a record get any styling.
            If e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell OrElse e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then
                GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord

                If Not GridRecord Is Nothing Then
                    Select Case e.TableCellIdentity.Column.Name
                        Case "Ortsbezeichnung"
                            e.Style.WrapText = False
                    End Select

                    ' The case value is the current icon field. If that field is Ortsbezeichnung,
                    ' both Selects apply to the same cell.
                    Select Case e.TableCellIdentity.Column.Name
                        Case _GeometrieIconsField
                            GUID = BaseClasses.clsGlobalFunctions.NZ(GridRecord("GUID_Ort"), "").ToString

                            ' The GUID is normalised with FormatGUID_Std before the export-list
                            ' lookup, the same way UpdateItem checks that list. A hit sets index
                            ' 8, which skips every rule below.
                            If GUID.Trim <> "" AndAlso _App.GUID_Orte_Export.Contains(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID)) Then i = 8

                            If i = -1 Then
                                ' A null ID_Verwendung becomes 0 and falls into Case Else. The
                                ' value -1 gives 0 and -2 gives 9. The value -3 chooses from the
                                ' second set by Geometrietyp, and any other value from the first
                                ' set. For example, Linie gives 10 under -3 and 1 under Case Else.
                                Select Case BaseClasses.clsGlobalFunctions.NZ(GridRecord("ID_Verwendung"), 0)
                                    Case -1
                                        i = 0
                                    Case -2
                                        i = 9

                                    Case -3
                                        Select Case GridRecord("Geometrietyp")
                                            Case "unbekannt"
                                                ' A nonzero Flag_Group selects 9 instead of 13 for
                                                ' an unknown geometry.
                                                If BaseClasses.clsGlobalFunctions.NZ(GridRecord("Flag_Group"), 0) Then
                                                    i = 9
                                                Else
                                                    i = 13
                                                End If
                                            Case "Punkt"
                                                i = 12
                                            Case "Linie"
                                                i = 10
                                            Case "Fläche"
                                                i = 11
                                        End Select
                                    Case Else
                                        Select Case GridRecord("Geometrietyp")
                                            Case "unbekannt"
                                                If BaseClasses.clsGlobalFunctions.NZ(GridRecord("Flag_Group"), 0) Then
                                                    i = 0
                                                Else
                                                    i = 4
                                                End If
                                            Case "Punkt"
                                                i = 3
                                            Case "Linie"
                                                i = 1
                                            Case "Fläche"
                                                i = 2
                                        End Select
                                End Select
                            End If

                            ' A Geometrietyp outside the four listed values leaves i at -1, so no
                            ' image is set.
                            If i > -1 Then e.Style.ImageIndex = i
                            e.Style.WrapText = False
                    End Select
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes one GUID, a list, or both. When a list is passed, the single GUID is added to that
    ''' same list object unless it is already there. Only records already shown in the grid are
    ''' updated, and new ones are never added. Any exception ends the update silently, and rows
    ''' updated up to that point keep their new values.
    ''' </summary>
    Public Sub UpdateItem(Optional GUID_Ort As String = "", Optional GUIDs_Ort As List(Of String) = Nothing)
        Dim RecordIndex As Integer
        Dim sWhereClause As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim DataSet As DataSet
        Dim Orte As clsOrteList
        Dim Record As Syncfusion.Grouping.Record
        Dim i As Integer
        Dim sGUID_Main As String

        Try
            If _App Is Nothing Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            If GUIDs_Ort Is Nothing Then
                GUIDs_Ort = New List(Of String)
            End If

            If Trim(GUID_Ort) <> "" AndAlso Not GUIDs_Ort.Contains(GUID_Ort) Then
                GUIDs_Ort.Add(GUID_Ort)
            End If

            If GUIDs_Ort.Count = 0 Then Exit Sub

            Orte = New clsOrteList(_App)

            ' The GUIDs are collected into a comma-separated IN list. A query runs when the text
            ' grows past MaxQueryLength or when the last GUID is reached. Because the length is
            ' checked after appending, one batch can exceed the limit by a single GUID. With 3
            ' GUIDs and a large limit, one query runs at i = 2.
            For i = 0 To GUIDs_Ort.Count - 1
                If Trim(sWhereClause.ToString) = "" Then
                    sWhereClause.Append(BaseClasses.clsGlobalFunctions.FormatGUID(GUIDs_Ort(i), _App.Database.OLEDBConnection, ","))
                Else
                    sWhereClause.Append("," & BaseClasses.clsGlobalFunctions.FormatGUID(GUIDs_Ort(i), _App.Database.OLEDBConnection, ","))
                End If

                If sWhereClause.ToString.Length > _App.Database.MaxQueryLength OrElse i = GUIDs_Ort.Count - 1 Then
                    With Orte
                        .WhereClause = "tblGeometrie.GUID_Ort IN (" & sWhereClause.ToString & ")"
                        .SetFieldsVisibleAll(True)

                        DataSet = .Dataset
                    End With
                    sWhereClause.Clear()

                    ' The where text is already cleared, so an empty or failed batch just moves on
                    ' to the next GUIDs.
                    If DataSet Is Nothing Then Continue For
                    If DataSet.Tables(0).Rows.Count = 0 Then Continue For

                    For Each DRow As DataRow In DataSet.Tables(0).Rows
                        sGUID_Main = BaseClasses.clsGlobalFunctions.FormatGUID_Std(BaseClasses.clsGlobalFunctions.NZ(DRow("GUID_Ort"), "").ToString)
                        ' A negative index means the Ort is not in the grid, and that row is
                        ' skipped.
                        RecordIndex = GetRecordIndex(sGUID_Main)

                        If RecordIndex < 0 Then
                            Continue For
                        Else
                            Record = GridGroupingControl.Table.Records(RecordIndex)

                            For Each DCol As DataColumn In DataSet.Tables(0).Columns
                                ' Each returned column is written to the grid field mapped from
                                ' its database name by Column_DataBaseFieldName.
                                Record.SetValue(GridGroupingControl.Column_DataBaseFieldName(DCol.ColumnName), DRow(DCol.ColumnName))
                            Next

                            ' The export mark is recomputed from the current export list rather
                            ' than taken from the query.
                            If GridGroupingControl.TableDescriptor.Columns.Contains("Exportmarkierung") Then
                                Record.SetValue(GridGroupingControl.Column_DataBaseFieldName("Exportmarkierung"), _App.GUID_Orte_Export.Contains(BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Main)))
                            End If
                        End If
                    Next

                    sWhereClause.Clear()
                End If
            Next

            If Not Orte Is Nothing Then
                Orte.Dispose()
            End If
            Orte = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The selection form is created once and reused. Its types are cleared on every call, and the
    ''' groups and fields are rebuilt from Orte.AllFields.
    ''' </summary>
    Public Sub ShowColumnSelector()
        Dim sXML As StringBuilder
        Dim Columns As String
        Dim ColumnsArray As String()
        Dim Selected As Boolean
        Dim Name As String = ""

        Try
            If _ColSelection Is Nothing Then
                _ColSelection = New frmColumnSelection
                _ColSelection.Application = _App
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()

            _ColSelection.ClearTypes()

            sXML = New System.Text.StringBuilder()

            ' The default column string is the standard fields joined with a pipe, for example A
            ' and B give "A|B". It is used when no Columns setting is stored.
            For Each sItem As String In Orte.StdFields
                If sXML.ToString = "" Then
                    sXML.Append(sItem.ToString.Trim)
                Else
                    sXML.Append("|" & sItem.ToString.Trim)
                End If
            Next

            Columns = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sXML.ToString)

            ' Stored names are compared to field names trimmed and ignoring case.
            ColumnsArray = Columns.Split(New Char() {"|"c})

            With _ColSelection
                .AddType("Datenfelder", Nothing)
                .AddType("Ortsdetails", Nothing)

                For Each sItem As String In Orte.AllFields
                    ' Excluded and blank field names are never offered.
                    If GridGroupingControl.ExcludeColumns.Contains(sItem) Then Continue For
                    If sItem.Trim = "" Then Continue For

                    Selected = False
                    For Each sCol As String In ColumnsArray
                        If sCol.ToLower.Trim = sItem.ToLower.Trim Then
                            Selected = True
                            Exit For
                        End If
                    Next

                    Name = Orte.GetFieldCaption(sItem)

                    ' A caption starting with "detail: " goes into the Ortsdetails group without
                    ' that prefix. Substring(7) drops "detail:" and Trim removes the space, so
                    ' "Detail: Höhe" becomes "Höhe".
                    If Name.Trim.ToLower.StartsWith("detail: ") Then
                        Name = Name.Substring(7).Trim
                        .AddTypeColumn("Ortsdetails", Name, sItem, Selected)
                    Else
                        .AddTypeColumn("Datenfelder", Name, sItem, Selected)
                    End If
                Next
            End With


            With _ColSelection
                .FillTypes()
                .SelectedType = "Datenfelder"
            End With

            ' The cursor is reset before ShowDialog because the modal dialog blocks until it
            ' closes. Errors are swallowed, and Finally resets the cursor again.
            Me.Cursor = Cursors.Default
            _ColSelection.ShowDialog()
        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Removes every matching entry, trimmed and ignoring case, from the stored column list, and
    ''' drops blank entries. Only when something was removed is the list saved and the grid
    ''' refreshed. For example, "A|B|C" with "b" becomes "A|C". When no setting is stored, the
    ''' default standard list is reduced and saved instead.
    ''' </summary>
    Public Function RemoveColumn(ColumnName As String) As Boolean
        Dim sXML As StringBuilder
        Dim Columns As String
        Dim ColumnsArray As String()
        Dim DoSave As Boolean = False

        Try
            sXML = New System.Text.StringBuilder()

            For Each sItem As String In Orte.StdFields
                If sXML.ToString = "" Then
                    sXML.Append(sItem.ToString.Trim)
                Else
                    sXML.Append("|" & sItem.ToString.Trim)
                End If
            Next

            Columns = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sXML.ToString)

            sXML.Clear()

            ColumnsArray = Columns.Split(New Char() {"|"c})

            For Each sCol As String In ColumnsArray
                If sCol.Trim = "" Then
                    Continue For
                ElseIf sCol.Trim.ToLower = ColumnName.Trim.ToLower Then
                    DoSave = True
                Else
                    If sXML.ToString = "" Then
                        sXML.Append(sCol.ToString.Trim)
                    Else
                        sXML.Append("|" & sCol.ToString.Trim)
                    End If
                End If
            Next

            If DoSave Then
                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", sXML.ToString)

                Call RefreshList()
            End If

            ' True is returned even when the name was not found. Only an exception gives False.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
