Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Partial Public Class GridEx
    Inherits ctlBase
    Implements System.ComponentModel.ISupportInitialize

#Region "Grid-Definitionen"

    ''' <summary>
    ''' Wird ausgelöst, um für die Darstellung eines bestimmten Feldes in der angegebenen Zeile einen eigenen Editor anfordern zu können
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ViewDev_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles _ViewDev.CustomRowCellEdit

        ' Abbruchbedingungen prüfen

        If _ViewDev Is Nothing Then Exit Sub

        If e.Column Is Nothing Then Exit Sub

        If e.RowHandle < 0 Then Exit Sub

        ' Den MemoEdit-Editor prüfen, da er nur anzeigt werden soll, wenn der Mauszeiger in der entsprechenden Zelle steht

        If Not _DevEditorMemo Is Nothing Then
            ' This runs before the stored and the event editor, so either of those still replaces
            ' the resting memo editor.
            If e.RepositoryItem Is _DevEditorMemo Then
                If DevMemoPfeilZeigen(e.RowHandle, e.Column) = False Then
                    e.RepositoryItem = DevEditorMemoRuhe()
                End If
            End If
        End If

        ' Prüfen, ob es mit diesem Feld eine besondere Spalte gibt

        Dim Zeilengriff As Integer = HandleZuZeilennummer(e.RowHandle)
        ' The lookup uses the row number from HandleZuZeilennummer, not the view's row handle. An
        ' empty string means no editor is stored for this cell.
        Dim ZellEditor As String = ZellangabeLesen(_DevZellEditor, Zeilengriff, e.Column.FieldName)
        If ZellEditor <> "" Then e.RepositoryItem = DevEditor(ZellEditor)

        ' Events aufrufen, um einen besonderen Editor zu erlauben

        Dim MyArgs As ZellEditorEventArgs

        ' If a handler throws, the editor chosen so far stays and the lock is not applied for this
        ' cell; the error only goes to the trace log.
        Try
            MyArgs = New ZellEditorEventArgs(Zeilengriff, e.Column.FieldName, _ViewDev.GetDataRow(e.RowHandle))
            RaiseEvent ZellEditorGesucht(MyArgs)
        Catch ex As Exception
            RaiseEvent AddTraceLog("ZellEditorGesucht (CustomRowCellEdit): " & ex.Message)
            Exit Sub
        End Try

        ' Anwenden, welcher Editor angefordert wurde (spezialisiert)

        If MyArgs.EditorGesetzt = True Then
            Dim MyEdit As RepositoryItem = DevEditor(MyArgs.Editor)
            e.RepositoryItem = MyEdit
        End If

        ' Anwenden, ob die Zelle gesperrt werden soll

        If MyArgs.SchreibgeschuetztGesetzt = True Then
            ' The type test sees the final editor, after the stored and the event editor were
            ' applied. Button editors stay unlocked so their clicks reach SchaltflaecheOhneEditor
            ' and raise SchaltflaecheGeklickt.
            If MyArgs.Schreibgeschuetzt = True Then
                ' Schaltflächen werden nicht gesperrt ...
                If TypeOf e.RepositoryItem Is RepositoryItemButtonEdit Then
                    Exit Sub
                Else
                    If TypeOf e.RepositoryItem Is RepositoryItemCheckEdit Then
                        ' Kästchen werden so behandelt, damit das Aktivieren des Kästchens deaktiviert wird
                        e.RepositoryItem = DevKaestchenGesperrt(e.RepositoryItem)
                    Else
                        ' Text-Editor (nicht Memo) werden gesperrt, damit der Inhalt nicht verändert werden kann (und gleichzeitig kein Cursor sichtbar ist)
                        If _DevEditorGesperrt Is Nothing Then
                            ' One shared read-only text editor serves every locked text cell. It
                            ' is created on first need and registered with the grid like the
                            ' cloned check editors.
                            _DevEditorGesperrt = New RepositoryItemTextEdit
                            _DevEditorGesperrt.ReadOnly = True
                            _DevEditorGesperrt.BorderStyle = BorderStyles.NoBorder
                            If _GridDev IsNot Nothing Then
                                _GridDev.RepositoryItems.Add(_DevEditorGesperrt)
                            End If
                        End If

                        e.RepositoryItem = _DevEditorGesperrt

                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Gibt ein identisches Editor-Objekt mit der ReadOnly-Eigenschaft aus. Wird das erste Mal ausgeführt
    ''' wird das Ziel neu erzeugt.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DevKaestchenGesperrt(Vorlage As RepositoryItem) As RepositoryItem
        Dim Editor As RepositoryItem = Nothing

        ' The cache is keyed by the template instance, so each distinct check editor gets one
        ' read-only clone, made on first use and reused for every later cell.
        If _DevKaestchenGesperrt.TryGetValue(Vorlage, Editor) = False Then
            ' The clone keeps all settings of the template; only ReadOnly differs, so a locked
            ' check box looks like an unlocked one.
            Editor = CType(Vorlage.Clone, RepositoryItem)
            Editor.ReadOnly = True
            If _GridDev IsNot Nothing Then
                _GridDev.RepositoryItems.Add(Editor)
            End If
            _DevKaestchenGesperrt(Vorlage) = Editor
        End If

        Return Editor

    End Function

    ''' <summary>
    ''' Ermittelt einen Mausklick in und über die Tabelle
    ''' </summary>
    ''' <param name="sender">Das eigentliche Control</param>
    ''' <param name="e">Mausdaten des Klicks</param>
    ''' <remarks></remarks>
    Private Sub GridDev_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _GridDev.MouseClick

        Dim HitInfo As GridHitInfo
        Dim SpaltenIndex As Integer = -1
        Dim Zellinhalt As Object = Nothing

        If _ViewDev Is Nothing Then Exit Sub

        ' Der Abfangbereich für Spaltenüberschriften dieses Grids

        HitInfo = _ViewDev.CalcHitInfo(e.Location)
        ' This is the visible index, not the index in Columns. It stays -1 when no column was hit.
        If HitInfo.Column IsNot Nothing Then SpaltenIndex = HitInfo.Column.VisibleIndex

        If HitInfo.InColumnPanel = True Then
            ' Dem Aufrufer wird die Taste und der sichtbare Index der gedrückten Spaltenüberschrift durchgereicht
            RaiseEvent HeaderCellClick(e.Button, SpaltenIndex)
            Exit Sub
        End If

        If HitInfo.InRow = True Then
            ' Wichtig: Headerzellen können ganz oben einen Zeilengriff haben (HitInfo.InRowCell = True) und die 2. Zeile "NewItemRow"
            If HitInfo.RowHandle >= 0 Then
                If HitInfo.InRowCell = False Then
                    ' Nur der freie Bereich der Zeile gedrückt.
                    RaiseEvent CellClick(e.Button, HandleZuZeilennummer(HitInfo.RowHandle), -1, Nothing)
                Else
                    ' Bereich einer Zelle
                    If e.Button = MouseButtons.Left AndAlso SchaltflaecheOhneEditor(HitInfo.RowHandle, HitInfo.Column) = True Then
                        ' Stoppen, wenn es eine gesperrte Schaltfläche war
                        Exit Sub
                    End If

                    ' Wert der Zelle ermitteln
                    If HitInfo.Column IsNot Nothing Then
                        Zellinhalt = _ViewDev.GetRowCellValue(HitInfo.RowHandle, HitInfo.Column)
                    End If

                    ' Zelle gedrückt
                    RaiseEvent CellClick(e.Button, HandleZuZeilennummer(HitInfo.RowHandle), SpaltenIndex, Zellinhalt)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hier muss über eine RepositoryItemButtonEdit die Anzeige von Schaltflächen ausgewertet werden.
    ''' </summary>
    ''' <param name="Zeilengriff"></param>
    ''' <param name="Spalte"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SchaltflaecheOhneEditor(Zeilengriff As Integer, Spalte As GridColumn) As Boolean
        Dim MyArgs As ZellEditorEventArgs

        If _ViewDev Is Nothing Then Return False

        ' Sind die Eingabewerte in Ordnung?
        If Spalte Is Nothing OrElse Zeilengriff < 0 Then Return False

        ' Den Editor für die Zelle ermitteln
        ' (Der Typ wird nur als Zeichenfolge übergeben, damit sollte er nicht geändert werden, denn sonst funktioniert die folgende IF-Bedingung nicht mehr)
        Try
            ' ZellEditorGesucht is raised a second time for the click, so a handler must answer
            ' here exactly as it did while drawing. Only the editor name from the event counts; an
            ' editor stored in _DevZellEditor is not checked here.
            MyArgs = New ZellEditorEventArgs(HandleZuZeilennummer(Zeilengriff), Spalte.FieldName, _ViewDev.GetDataRow(Zeilengriff))
            RaiseEvent ZellEditorGesucht(MyArgs)
        Catch ex As Exception
            RaiseEvent AddTraceLog("ZellEditorGesucht (MouseClick): " & ex.Message)
            Return False
        End Try

        ' The click is treated as a plain button press only when the cell is marked read-only, a
        ' non-blank editor name was given and that name resolves to a button editor. In every
        ' other case False lets the normal CellClick follow.
        If MyArgs.SchreibgeschuetztGesetzt = False Then Return False
        If MyArgs.Schreibgeschuetzt = False Then Return False

        If MyArgs.Editor Is Nothing OrElse MyArgs.Editor.Trim = "" Then Return False

        If TypeOf DevEditor(MyArgs.Editor) IsNot RepositoryItemButtonEdit Then Return False

        ' Den Wert als einfachen Schaltflächenwert behandeln
        RaiseEvent SchaltflaecheGeklickt(HandleZuZeilennummer(Zeilengriff), Spalte.FieldName)
        ' True means the click is consumed: the caller then raises no CellClick for this cell.
        Return True

    End Function

    ''' <summary>
    ''' Fängt das Drücken einer Kontrolltaste über dem Grid ab
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GridDev_KeyDown(sender As Object, e As KeyEventArgs) Handles _GridDev.KeyDown

        ' Subscribers see the key first; if they set Handled, the Ctrl+Home/End correction below
        ' is skipped.
        RaiseEvent TasteGedrueckt(e)

        If e.Handled Then Exit Sub

        ' Bei Strg+Pos1/Ende wird die Auswahl der fokussierten Zeile korrigiert.
        ' Die Anzeige wird über einen Delegate zurück gesetzt, weil die Anzeige sonst trotzdem nicht korrigiert wird.

        If e.Modifiers = Keys.Control AndAlso (e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End) Then

            If _ViewDev Is Nothing Then Exit Sub

            If _ViewDev.OptionsSelection.MultiSelect = True Then
                ' The posted call runs after the current key message, when FocusedRowHandle
                ' already points to the new first or last row.
                BeginInvoke(New Action(AddressOf FokussierteZeileAuswaehlen))
            End If

        End If

    End Sub

    Private Sub FokussierteZeileAuswaehlen()
        ' The posted call can arrive after disposal or while a group row has focus; then nothing
        ' is selected.
        If IsDisposed Then Exit Sub
        If _ViewDev Is Nothing Then Exit Sub
        If _ViewDev.IsDataRow(_ViewDev.FocusedRowHandle) = False Then Exit Sub

        ZeileAuswaehlen(HandleZuZeilennummer(_ViewDev.FocusedRowHandle), False)

    End Sub

    ''' <summary>
    ''' Wandelt eine Hashtable in eine Zeichenfolge
    ''' </summary>
    ''' <param name="Table"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HashtableToString(Table As Hashtable) As String
        Dim SB As New Text.StringBuilder
        ' Every key must be a String, as the loop variable is typed so. Each entry ends with "|",
        ' e.g. A=1, B=2 gives "A#1|B#2|"; the order follows Hashtable enumeration and is not
        ' defined.
        For Each Key As String In Table.Keys
            SB.Append(Key)
            SB.Append("#")
            SB.Append(Table(Key))
            SB.Append("|")
        Next

        Return SB.ToString

    End Function

    ''' <summary>
    ''' Exportiert die Tabellendaten des Grids in eine XML-Datei
    ''' </summary>
    ''' <param name="FileName">Kompletter Dateiname, deren Daten überschrieben werden (Wenn kein Dateiname angegeben wurde, wird ein Dialog angezeigt)</param>
    ''' <param name="TableName">Name der (virtuellen) Tabelle, in der die Daten im XML gespeichert werden sollen</param>
    ''' <param name="DefaultFileName">Name, mit dem die Datei im Dialog gespeichert werden soll (oder leer)</param>
    ''' <returns>TRUE = Daten exportiert; FALSE = Fehler-Meldung in LastErrorMessage</returns>
    ''' <remarks>Eine bereits vorhandene Datei wird gelöscht.</remarks>
    Public Function ExportToXML(FileName As String, TableName As String, Optional DefaultFileName As String = "") As Boolean
        If DataSource Is Nothing Then
            _LastErrorMessage = "Die Datenquelle konnte nicht gesetzt werden."
            Return False
        End If

        If FileName.Trim = "" Then

            ' Auswahl des Pfades zur Datei
            Dim MyDialog As New Windows.Forms.SaveFileDialog

            With MyDialog
                .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                .FilterIndex = 1
                FileName = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("LastExportXMLFile"), "")

                If Not FileName.Trim = "" Then
                    .InitialDirectory = IO.Path.GetDirectoryName(FileName)
                    .FileName = IO.Path.GetFileName(FileName)
                End If

                ' DefaultFileName replaces the remembered file name; the remembered directory is
                ' kept.
                If DefaultFileName.Trim <> "" Then
                    .FileName = DefaultFileName
                End If

                .Title = "Daten exportieren"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "xml"

                ' Cancelling returns False without setting LastErrorMessage.
                If .ShowDialog(Me) <> DialogResult.OK Then Return False

                FileName = .FileName

                If FileName = "" Then
                    _LastErrorMessage = "Es wurde kein Dateiname angegeben."
                    Return False
                End If
            End With

            ' The path is remembered only when it was chosen in the dialog; a passed file name is
            ' not stored.
            Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("LastExportXMLFile"), FileName)
        End If

        ' The old file is deleted before anything is written, so a later failure leaves no file at
        ' this path rather than the old one.
        If IO.File.Exists(FileName) = True Then
            IO.File.Delete(FileName)
        End If

        If IO.File.Exists(FileName) Then
            _LastErrorMessage = "Die bereits vorhandene Datei konnte nicht gelöscht werden."
            Return False
        End If

        ' Every return path below must reset both cursor settings.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        Dim MyData As New clsXMLDataset
        Dim MyTable As DataTable = GetViewDataTable()

        If MyTable Is Nothing Then
            _LastErrorMessage = "Die Datenquelle besitzt kein gültiges Format."
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If

        If MyData.AddDataTable(TableName, MyTable, Nothing, False, False) = False Then
            _LastErrorMessage = "Die Datenquelle konnte nicht an das XML-Objekt übergeben werden."
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If

        ' Name des DataSets
        MyData.DatasetName = TableName

        ' Speichern
        If MyData.WriteXML(FileName, True) = False Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            _LastErrorMessage = "Die XML-Datei konnte nicht erstellt werden."
            Return False
        End If

        UseWaitCursor = False
        Cursor = Cursors.Default

        Return True

    End Function

    ''' <summary>
    ''' Exportiert die Spaltenüberschriften und den Inhalt der in der Tabelle sichtbaren Zellen als XLSX- oder ODS-Tabelle (nach der Dateiendung)
    ''' </summary>
    ''' <param name="FileName">Kompletter Dateiname, deren Daten überschrieben werden (Wenn kein Dateiname angegeben wurde, wird FALSE zurück gegeben, ohne dass ein Dialog angezeigt wird)</param>
    ''' <param name="TableName">Name des (virtuellen) Arbeitsblattes, in der die Daten im Dokument gespeichert werden sollen</param>
    ''' <returns>TRUE = Daten exportiert; FALSE = Fehler-Meldung in LastErrorMessage</returns>
    ''' <remarks>Die Überschriften enthalten den angezeigten Text, der als Header vorgesehen ist</remarks>
    Public Function ExportToXLSX(FileName As String, TableName As String) As Boolean
        Dim Dat As DataTable = Nothing

        ResetLastErrorMessage()

        If DataSource Is Nothing Then
            _LastErrorMessage = "Die Datenquelle konnte nicht gesetzt werden."
            Return False
        End If

        ' A blank file name returns False without a message and without a dialog.
        If FileName.Trim = "" Then Return False

        If System.IO.File.Exists(FileName) = True Then
            System.IO.File.Delete(FileName)
        End If

        If System.IO.File.Exists(FileName) Then
            _LastErrorMessage = "Die bereits vorhandene Datei konnte nicht gelöscht werden."
            Return False
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        Dat = GetViewDataTable()

        If Dat Is Nothing Then
            _LastErrorMessage = "Die Datenquelle besitzt kein gültiges Format."
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If

        ' Only the extension decides the format, case-insensitive; every extension other than
        ' .ods, including none, is written as XLSX.
        Select Case IO.Path.GetExtension(FileName).Trim.ToLower
            Case ".ods"
                Dim MyData As New clsODS

                MyData.ColumnCaptions_Clear()
                ' Captions are keyed by field name, matching the column names of the table from
                ' GetViewDataTable, and follow the view's column order.
                For Each Col In SichtbareSpaltenUeberschriften()
                    MyData.ColumnCaptions_Add(Col.Key, Col.Value)
                Next

                MyData.DataTableToODS(Dat, FileName, TableName, Nothing)

            Case Else
                Dim MyData As New clsXLSX

                MyData.ColumnCaptions_Clear()
                For Each Col In SichtbareSpaltenUeberschriften()
                    MyData.ColumnCaptions_Add(Col.Key, Col.Value)
                Next

                MyData.DataTableToExcel(Dat, FileName, TableName, Nothing)
        End Select

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' Since an old file was deleted above, a file here can only come from this export. When it
        ' is missing, no LastErrorMessage is set.
        If System.IO.File.Exists(FileName) = True Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Stellt die Spaltenüberschriften der tatsächlich sichtbaren Spalten für einen Datenexport zusammen
    ''' </summary>
    ''' <returns>Liste aus den Feldnamen und den Spaltenüberschriften (Reihenfolge wie in der Ansicht)</returns>
    ''' <remarks>Bei Ausgabe der leeren Liste, ist kein Zugriff auf das Grid-Objekt vorhanden</remarks>
    Private Function SichtbareSpaltenUeberschriften() As List(Of KeyValuePair(Of String, String))
        Dim MyList As New List(Of KeyValuePair(Of String, String))

        If _ViewDev Is Nothing Then Return MyList

        For Each Col As GridColumn In _ViewDev.VisibleColumns
            MyList.Add(New KeyValuePair(Of String, String)(Col.FieldName, Col.GetCaption))
        Next

        Return MyList

    End Function

    ''' <summary>
    ''' Erstellt und liefert die Datentabelle der Ansicht zurück mit den sichtbaren Spalten
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetViewDataTable() As DataTable
        Return GetViewDataTable(Nothing)
    End Function

    ''' <summary>
    ''' Erstellt und liefert die Datentabelle der Ansicht zurück mit den sichtbaren Spalten
    ''' </summary>
    ''' <param name="Zusatzspalten">Liste mit Feldnamen, die zusätzlich eingefügt werden müssen (ohne Anzeigeinformationen zu besitzen)</param>
    ''' <returns>Objekt mit den sichtbaren Zeilen und den Feldnamen der Spalten als Spaltennamen</returns>
    ''' <remarks></remarks>
    Public Function GetViewDataTable(Zusatzspalten As IEnumerable(Of String)) As DataTable
        Dim MyTable As DataTable = Nothing
        Dim MyRow As DataRow
        Dim Zusatzspalten_Liste As New List(Of String)

        ' (Re-) Initialisierung

        If _ViewDataTable Is Nothing Then
        Else
            ' The table from a previous call is disposed here, so a caller must not keep using an
            ' earlier result.
            _ViewDataTable.Dispose()
            _ViewDataTable = Nothing
        End If

        _ViewDataTable = New DataTable

        ' Ermitteln, ob die Datenquelle eine DataTable, ein BindingSource oder ein DataSet ist

        If TypeOf Me.DataSource Is DataTable Then
            MyTable = DataSource
        ElseIf TypeOf Me.DataSource Is BindingSource Then
            MyTable = CType(DataSource, BindingSource).DataSource
        ElseIf TypeOf Me.DataSource Is DataSet Then
            MyTable = CType(DataSource, DataSet).Tables(0)
        End If

        ' Die Spalten übertragen, die sichtbar sind

        If MyTable Is Nothing Then Return Nothing

        If _ViewDev Is Nothing Then Return Nothing

        ' Columns whose field is not in the source table are left out, a field shown twice is
        ' added once, and data types are copied from the source.
        For Each GridCol As GridColumn In _ViewDev.VisibleColumns
            If MyTable.Columns.Contains(GridCol.FieldName) = False Then
                Continue For
            End If

            If _ViewDataTable.Columns.Contains(GridCol.FieldName) = True Then
                Continue For
            End If

            _ViewDataTable.Columns.Add(GridCol.FieldName, MyTable.Columns(GridCol.FieldName).DataType)

        Next

        ' Die zusätzlichen Spalten in der Datenquelle übertragen

        If Zusatzspalten IsNot Nothing Then
            ' An extra field already present as a visible column is not listed again, so its value
            ' is filled once by the visible-column loop.
            For Each Spalte In Zusatzspalten
                If MyTable.Columns.Contains(Spalte) = False Then
                    Continue For
                End If

                If _ViewDataTable.Columns.Contains(Spalte) = True Then
                    Continue For
                End If

                _ViewDataTable.Columns.Add(Spalte, MyTable.Columns(Spalte).DataType)
                Zusatzspalten_Liste.Add(Spalte)
            Next
        End If


        ' Die sichtbaren Zeilen der Ansicht in die Tabelle übertragen
        For Index = 0 To _ViewDev.RowCount - 1
            Dim Griff As Integer = _ViewDev.GetVisibleRowHandle(Index)

            If Griff < 0 Then
                Continue For
            End If

            ' Neue Zeile bereitstellen
            MyRow = _ViewDataTable.NewRow

            ' Die sichtbaren Spalten aus der Ansicht ermitteln
            For Each GridCol As GridColumn In _ViewDev.VisibleColumns
                If _ViewDataTable.Columns.Contains(GridCol.FieldName) = False Then
                    Continue For
                End If

                Dim Wert As Object = _ViewDev.GetRowCellValue(Griff, GridCol)

                ' A DataRow does not take Nothing as a value, so missing values become
                ' DBNull.Value.
                If Wert Is Nothing Then
                    MyRow(GridCol.FieldName) = DBNull.Value
                Else
                    MyRow(GridCol.FieldName) = Wert
                End If
            Next

            ' Die zusätzlich geforderten Spalten verknüpfen
            For Each Spalte In Zusatzspalten_Liste
                ' These fields are read by field name, because they may have no visible column in
                ' the view.
                MyRow(Spalte) = If(_ViewDev.GetRowCellValue(Griff, Spalte), DBNull.Value)
            Next

            ' Die Zeile an die Tabelle anhängen
            _ViewDataTable.Rows.Add(MyRow)

        Next

        Return _ViewDataTable

    End Function

    ''' <summary>
    ''' Exportiert die Tabellendaten des Grids in eine PDF-Datei
    ''' </summary>
    ''' <param name="FileName">Kompletter Dateiname, deren Daten überschrieben werden</param>
    ''' <param name="DefaultFileName">Name, mit dem die Datei im Dialog gespeichert werden soll (oder leer)</param>
    ''' <returns>TRUE = Daten exportiert; FALSE = Fehler-Meldung in LastErrorMessage</returns>
    ''' <remarks>Diese Funktion wird noch nicht unterstützt</remarks>
    Public Function ExportToPDF(FileName As String, Optional DefaultFileName As String = "") As Boolean

        ResetLastErrorMessage()

        _LastErrorMessage = "Die Ausgabe als PDF steht in dieser Liste noch nicht zur Verfügung."

        Return False

    End Function

    ''' <summary>
    ''' Entfernt diese Spalte nur hier aus der Ansicht des Grids und der Anzeige von NORNERIO.Standard (intern)
    ''' </summary>
    ''' <param name="ColumnName">Name des Datenfeldes der Tabelle, deren Spalte hier entfernt werden soll</param>
    ''' <returns>TRUE = Die Spalte wird nur nicht mehr angezeigt (intern); FALSE = Die Spalte ist immer sichtbar und lässt sich nicht entfernen.</returns>
    ''' <remarks>Nachdem das Löschen fertig ist, muss bei einer AnsichtEx-Ansicht die Funktion "SchliesseAnsicht" aufgerufen werden</remarks>
    Public Function RemoveColumnIntern(ColumnName As String) As Boolean
        Dim SettingColumns As String
        Dim SB As Text.StringBuilder
        Dim ColumnArray As String()
        Dim Vorhanden As Boolean = False

        ' Always-visible columns cannot be removed, and the caller gets False.
        If IsAllwaysVisibleColumn(ColumnName) = True Then Return False

        ' Sonst die sichtbaren Spaltennamen aus der Registry ermitteln
        SB = New Text.StringBuilder
        ' The default used when nothing is stored is the standard columns, upper case and joined
        ' by "|", e.g. Name and Ort give "NAME|ORT". ShowColumnSelectorIntern builds the same
        ' default, so both must stay in step.
        For Each Spaltenname In StandardColumns
            If SB.Length > 0 Then
                SB.Append("|")
            End If
            SB.Append(Spaltenname.Trim.ToUpper)
        Next
        SettingColumns = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("Columns"), SB.ToString)
        SB.Clear()

        ' Die Spaltennamen als Array abspeichern
        ColumnArray = SettingColumns.Split("|"c)

        ' Matching ignores case and surrounding blanks; every occurrence of the name is dropped,
        ' blank entries are removed and all names are written back in upper case.
        For Each fieldname In ColumnArray
            If fieldname.Trim = "" Then
                ' Es gibt keinen Namen
            ElseIf fieldname.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                ' Diese Spalte aus der Liste nehmen
                Vorhanden = True
            Else
                If SB.Length > 0 Then SB.Append("|")
                SB.Append(fieldname.Trim.ToUpper)
            End If
        Next

        ' The column was not in the list, so it is already hidden: True is returned and nothing is
        ' saved.
        If Vorhanden = False Then
            Return True
        End If

        ' The setting is saved even when RegistryName is blank, but the grid is only updated for a
        ' non-blank RegistryName.
        Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("Columns"), SB.ToString)

        ' Die Spaltenelemente an den Grid zuweisen

        If RegistryName.Trim <> "" Then ApplyColumnPropertiesToGrid()

        ' Spaltenfilter anpassen
        UpdateFilterBar()

        Return True

    End Function

    ''' <summary>
    ''' Startet den Dialog, der es erlaubt die Spalten anzuzeigen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowColumnSelectorIntern()

        ' The dialog form is created once and reused; its colours and fonts are copied on every
        ' call so later changes take effect.
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
        End If

        With _ColSelection
            .AlternatingRowColor = Me.AlternatingRowColor
            .SelectionBackColor = Me.SelectionBackColor
            .ListItemSize = Me.ListItemSize
            .ListItemFont = Me.ListItemFont
        End With

        Cursor = Cursors.WaitCursor
        Refresh()

        _ColSelection.ClearTypes()

        ' Die Spaltennamen aus den alten Grid-Einstellungen ermitteln
        Dim SB As Text.StringBuilder = New Text.StringBuilder
        For Each Columnname As String In StandardColumns
            If SB.Length > 0 Then
                SB.Append("|")
            End If
            SB.Append(Columnname.Trim.ToUpper)
        Next

        Dim Columns As String = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("Columns"), SB.ToString)
        Dim VarArray As String() = Columns.Split("|"c)

        With _ColSelection
            ' Einen einzigen (Vor-) Typ anlegen, dem alle Spaltennamen zugeordnet werden
            .AddType("Beobachtungen", Nothing)

            For Each FileName In AllColumns
                ' Alle Namen durchsuchen ....

                If FileName.Trim = "" Then Continue For

                ' Nur für alle Spalten, die nicht als fest angezeigt sein müssen
                If IsAllwaysVisibleColumn(FileName) = True Then Continue For

                If IsExcludeColumn(FileName) = True Then Continue For

                ' Prüfen, ob die Spalte bereits angezeigt wird
                Dim Visible As Boolean = False

                ' A column counts as shown when the stored list contains it, ignoring case and
                ' blanks.
                For Each DefineColumn In VarArray
                    If DefineColumn.Trim.ToUpper = FileName.Trim.ToUpper Then
                        Visible = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("Beobachtungen", GetColumnHeaderText(FileName, ""), FileName.Trim, Visible)
            Next
        End With

        With _ColSelection
            ' Die Liste füllen
            .FillTypes()

            ' Einen Vor-Typ auswählen
            .SelectedType = "Beobachtungen"
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' The dialog is modal; changes are applied through ApplyButtonClick while it is open.
        _ColSelection.ShowDialog(Me)
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The saved list starts with the always-visible columns, followed by the chosen ones in dialog
    ''' order, all in upper case. E.g. always-visible Id and chosen Name, id give "ID|NAME".
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim SB As New System.Text.StringBuilder
        Dim PflichtSpalten As List(Of String) = _ColSelection.CheckedItems(False)

        For Each feldname In AllwaysVisibleColumns
            If SB.Length > 0 Then
                SB.Append("|")
            End If
            SB.Append(feldname.Trim.ToUpper)
        Next

        For Each feldname In PflichtSpalten
            If IsAllwaysVisibleColumn(feldname) = True Then Continue For
            If SB.Length > 0 Then
                SB.Append("|")
            End If

            SB.Append(feldname.Trim.ToUpper)
        Next

        Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("Columns"), SB.ToString)

        ' Die Spaltenelemente an den Grid zuweisen
        ApplyColumnPropertiesToGrid()

        RaiseEvent RefreshGrid()

    End Sub

    ''' <summary>
    ''' The comparison ignores case and surrounding blanks.
    ''' </summary>
    Private Function IsAllwaysVisibleColumn(ColumnName As String) As Boolean
        For Each Item In AllwaysVisibleColumns
            If Item.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' The comparison ignores case and surrounding blanks.
    ''' </summary>
    Private Function IsExcludeColumn(ColumnName As String) As Boolean
        For Each Item In ExcludeColumns
            If Item.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Speichert das aktuelle Schema der Grid-Spalten in der Registry ab
    ''' </summary>
    ''' <param name="SchemaName"></param>
    ''' <returns></returns>
    Public Function SaveColumnSchemaIntern(SchemaName As String) As Boolean
        Dim Columns As String

        ' AppTitle, RegistryName and SchemaName must all be non-blank; otherwise nothing is saved
        ' and False is returned.
        If AppTitle.Trim = "" Then Return False
        If RegistryName.Trim = "" Then Return False
        If SchemaName.Trim = "" Then Return False

        ' With RegistryType set, schema Std and type A are stored under
        ' RegistryName\ColumnSchema\Std_A, so schemas of different types do not overwrite each
        ' other.
        If RegistryType.Trim <> "" Then
            SchemaName = SchemaName & "_" & RegistryType
        End If

        ' Only the aspects enabled by the IsSet flags are copied. The stored settings are copied,
        ' not the grid's live state, and a missing setting is copied as an empty value.
        If Me.IsSetVisibleColumns Then
            Columns = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("Columns"), "")
            Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName & "\ColumnSchema\" & SchemaName, "Columns", Columns)
        End If

        If Me.IsSetColumnsPosition Then
            Columns = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("ColumnsPosition"), "")
            Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsPosition", Columns)
        End If

        If Me.IsSetColumnsWidth Then
            Columns = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("ColumnsWidth"), "")
            Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsWidth", Columns)
        End If

        If Me.IsSetColumnsCaptions Then
            Columns = Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt("ColumnsCaptions"), "")
            Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsCaptions", Columns)
        End If

        ' True is returned even when no IsSet flag is set and nothing was copied.
        Return True

    End Function

#End Region ' Grid-Definitionen

End Class
End Namespace
