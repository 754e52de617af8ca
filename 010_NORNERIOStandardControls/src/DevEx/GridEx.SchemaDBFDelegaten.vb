' Handles the grid's named column schemas in the registry, prepares the internal context menu,
' imports dBASE files by drag and drop, and fires the deferred selection event; it also declares
' the control's enums and event delegate types. Each schema is a subkey below
' RegistryName\ColumnSchema. Loading a schema copies its four column values into the grid's
' current keys and then raises RefreshGrid so the grid can re-read them. LoadDBFFile turns a .dbf
' file into a typed DataTable and hands it to SetDataSource. MenuInternVorbereiten has to run
' before the context menu is shown, because it sets captions, visibility, checks and enabled
' states from the last clicked row and column indexes.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Security.Permissions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Builtin
Imports NORNERIO.Standard.Common
Imports NORNERIO.Standard.DevEx
Imports dBASE.NET
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Nodes
Imports OdsReaderWriter
Imports DevExpress.Utils.Menu

Namespace DevEx
    Partial Public Class GridEx
        Inherits ctlBase
        Implements ISupportInitialize

#Disable Warning BC42105 ' Funktionsergebnisse können nicht durch eine Return-Anweisung zurückgegeben werden.
#Disable Warning BC42105 ' Funktionsergebnisse können nicht durch eine Return-Anweisung zurückgegeben werden.


        ''' <summary>
        ''' Pairs a field name and value with a font color and style that are both optional; Nothing
        ''' in either nullable property means that part is not set.
        ''' </summary>
        Private Class clsCellStyle
            Public Property FieldName As String = ""
            Public Property FieldValue As String = ""
            Public Property FontColor As Color?
            Public Property FontStyle As FontStyle?
        End Class

        ''' <summary>
        ''' Wie groß darf eine Zeile / Spalte angezeigt werden
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum eListItemSize
            ''' <summary>
            ''' Zeile: 23 Pixel
            ''' Spalte: 75 Pixel
            ''' </summary>
            ''' <remarks></remarks>
            Small = 1

            ''' <summary>
            ''' Zeile: 29 Pixel
            ''' Spalte: 125 Pixel
            ''' </summary>
            ''' <remarks></remarks>
            Medium = 2

            ''' <summary>
            ''' Zeile: 58 Pixel
            ''' Spalte: 175 Pixel
            ''' </summary>
            ''' <remarks></remarks>
            Large = 3
        End Enum

        ''' <summary>
        ''' Welche Schriftart in der Grid verwendet werden soll
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum eListItemFont
            ''' <summary>
            ''' Microsoft Sans Serif, Größe 8,25 angezeigt werden
            ''' </summary>
            ''' <remarks></remarks>
            MicrosoftSansSerif = 1
            ''' <summary>
            ''' Segoe UI, 8,25, grau angezeigt werden
            ''' </summary>
            ''' <remarks></remarks>
            SegoeUI = 2

            ''' <summary>
            ''' Calibri, 11 in dunkelgrün angezeigt werden
            ''' </summary>
            ''' <remarks></remarks>
            Calibri = 3
        End Enum

        ''' <summary>
        ''' The data source is released first, then the internal menu, column selection and view
        ''' table are disposed. Each field is set to Nothing afterwards, and the null-conditional
        ''' calls make a repeated run do nothing further.
        ''' </summary>
        Private Sub GridEx_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

            Me.DataSource = Nothing

            _ContextMenuInt?.Dispose()
            _ContextMenuInt = Nothing

            _ColSelection?.Dispose()
            _ColSelection = Nothing


            _ViewDataTable?.Dispose()
            _ViewDataTable = Nothing

        End Sub

        ''' <summary>
        ''' Copies a saved schema into the grid's current settings. It reads Columns,
        ''' ColumnsPosition, ColumnsWidth and ColumnsCaptions from
        ''' RegistryName\ColumnSchema\&lt;schema&gt; and writes each one directly under
        ''' RegistryName, using the key name that KeyNameInt returns. It returns False without
        ''' writing anything when AppTitle, RegistryName or the schema name is blank, or when the
        ''' schema has no Columns value. If one of the other three values is absent, it is copied as
        ''' an empty string.
        ''' </summary>
        Public Function LoadColumnSchemaIntern(SchemaName As String) As Boolean
            If AppTitle.Trim = "" Then Return False
            If RegistryName.Trim = "" Then Return False
            If SchemaName.Trim = "" Then Return False

            ' When RegistryType is set, schemas are stored per type. For example, schema "Default"
            ' with type "Orders" becomes subkey "Default_Orders", and GetColumnSchemas removes
            ' that suffix again.
            If RegistryType.Trim <> "" Then SchemaName &= "_" & RegistryType

            Dim liKeys As List(Of String) = Registry.Get34uFormSettingKeys(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName)

            ' The Columns value is the marker of a usable schema; without it the current settings
            ' are left untouched.
            If liKeys.Contains("Columns") = False Then Return False

            Dim s As String

            s = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "Columns", "")
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), s)

            s = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsPosition", "")
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), s)

            s = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsWidth", "")
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), s)

            s = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsCaptions", "")
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), s)


            ' This is raised only after all four values have been written, so a handler that
            ' rebuilds the grid reads one consistent set.
            RaiseEvent RefreshGrid()
            Return True
        End Function

        ''' <summary>
        ''' Removes the schema's subkey under HKEY_CURRENT_USER in the application's FormSettings
        ''' path. It adds the same type suffix as LoadColumnSchemaIntern, so both methods address
        ''' the same subkey. It does not check that the subkey existed and does not raise
        ''' RefreshGrid, so the columns currently shown stay as they are.
        ''' </summary>
        Public Function DeleteColumnSchemaIntern(SchemaName As String) As Boolean
            If AppTitle.Trim = "" Then Return False
            If RegistryName.Trim = "" Then Return False
            If SchemaName.Trim = "" Then Return False

            If RegistryType.Trim <> "" Then SchemaName &= "_" & RegistryType

            Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\FormSettings\" & RegistryName & "\ColumnSchema", SchemaName)
            Return True
        End Function


        ''' <summary>
        ''' Lists the schema names that belong to this grid. A subkey of RegistryName\ColumnSchema
        ''' counts only if it holds a Columns value and, when RegistryType is set, ends in "_" plus
        ''' that type. The result is an empty list when AppTitle or RegistryName is blank.
        ''' </summary>
        Public Function GetColumnSchemas() As List(Of String)
            Dim liSchemas As New List(Of String)

            If AppTitle.Trim = "" Then Return liSchemas
            If RegistryName.Trim = "" Then Return liSchemas

            Dim liKeys As List(Of String)

            liKeys = Registry.Get34uFormSettingSubKeys(AppTitle, RegistryName & "\ColumnSchema")
            For Each sKey As String In liKeys
                If RegistryType.Trim <> "" AndAlso sKey.EndsWith("_" & RegistryType) = False Then
                    Continue For
                End If
                Dim liKeys1 As List(Of String) = Registry.Get34uFormSettingKeys(AppTitle, RegistryName & "\ColumnSchema\" & sKey)
                If liKeys1.Contains("Columns") = False Then Continue For
                ' Removes the type and its underscore. For example, "Default_Orders" (14
                ' characters) with type "Orders" (6) keeps the first 14 - 6 - 1 = 7 characters,
                ' giving "Default".
                If RegistryType.Trim <> "" Then sKey = sKey.Substring(0, sKey.Length - RegistryType.Length - 1)
                liSchemas.Add(sKey)
            Next

            Return liSchemas
        End Function

        ''' <summary>
        ''' Sets up the internal context menu for the place last clicked, which is one of three
        ''' cases. A header cell has a row index below 0 and a column index of 0 or more. The header
        ''' area outside any column has both indexes below 0. A data cell has a row index of 0 or
        ''' more. The method returns False when there is no menu, or when the header area outside
        ''' any column was hit and neither the column selector option nor internal column selection
        ''' is enabled; in those cases no entry is changed.
        ''' </summary>
        Private Overloads Function MenuInternVorbereiten() As Boolean
            Dim IsSpalteInsgesamt As Boolean = False
            Dim IsSpalteZufällig As Boolean = False
            Dim sFieldName As String

            Dim EinmenueintragWirdGezeigt As Boolean = True

            If _ContextMenuInt Is Nothing Then Return False

            If Me.LastContextMenuRowIndex < 0 Then IsSpalteInsgesamt = True
            ' IsSpalteZufällig can only be True when IsSpalteInsgesamt is; for a data cell both
            ' stay False.
            If IsSpalteInsgesamt And Me.LastContextMenuColIndex < 0 Then IsSpalteZufällig = True

            If IsSpalteZufällig And Me.InternContextmenuOnHeaders_ShowColumnSelector = False And IsUseInternColumnSelection = False Then
                'Wenn was auf der Spaltenaufderschrift gedrückt wurde, aber nicht auf einer bestimmte Spalten, dann passiert hier garnix
                Return False
            End If

            ' For a header cell, the hide and rename captions include the column's header text. If
            ' the index maps to no field name, EinmenueintragWirdGezeigt is cleared, which later
            ' hides both entries and their separator.
            If IsSpalteInsgesamt AndAlso IsSpalteZufällig = False Then
                sFieldName = SpaltennameAnPosition(Me.LastContextMenuColIndex)

                If sFieldName <> "" Then
                    _MenuHelfer.Eintrag(cCMenu_List_RemoveColumn).Caption = "Spalte [" & Me.GetColumnHeaderText(sFieldName, "") & "] ausblenden"
                    _MenuHelfer.Eintrag(cCMenu_List_RenameColumn).Caption = "Spalte [" & Me.GetColumnHeaderText(sFieldName, "") & "] umbenennen"
                Else
                    _MenuHelfer.Eintrag(cCMenu_List_RemoveColumn).Caption = "Spalte ausblenden"
                    _MenuHelfer.Eintrag(cCMenu_List_RenameColumn).Caption = "Spalte umbenennen"
                    EinmenueintragWirdGezeigt = False
                End If
            End If

            '####################################################
            'Spaltenkopf -> Sortierung
            _MenuHelfer.Eintrag(cCMenu_List_Sort_ASC).Visible = IsSpalteInsgesamt AndAlso IsSpalteZufällig = False
            _MenuHelfer.Eintrag(cCMenu_List_Sort_DESC).Visible = IsSpalteInsgesamt AndAlso IsSpalteZufällig = False

            ' Sorting starts from the grid-wide setting, and the per-column check can only narrow
            ' it. Data cells also carry a column index, so the check runs for them too, even
            ' though the sort entries are hidden in that case.
            Dim SortierenErlaubt As Boolean = _SortierenErlaubt
            If SortierenErlaubt = True AndAlso _LastContextMenuColIndex >= 0 Then
                Dim cSortFieldName = SpaltennameAnPosition(_LastContextMenuColIndex)
                If cSortFieldName.Trim <> "" Then
                    SortierenErlaubt = Me.SpalteSortierenErlaubt(cSortFieldName)
                End If
            End If
            _MenuHelfer.Eintrag(cCMenu_List_Sort_ASC).Enabled = SortierenErlaubt
            _MenuHelfer.Eintrag(cCMenu_List_Sort_DESC).Enabled = SortierenErlaubt

            '####################################################
            'Spaltenkopf
            _MenuHelfer.TrennerZeigen(cCMenu_List_Sort_Seperator, IsSpalteInsgesamt = True AndAlso IsSpalteZufällig = False AndAlso (Me.InternContextmenuOnHeaders_ShowRemoveColumn Or IsUseInternColumnRemove))
            _MenuHelfer.Eintrag(cCMenu_List_RemoveColumn).Visible = EinmenueintragWirdGezeigt AndAlso IsSpalteInsgesamt = True AndAlso IsSpalteZufällig = False AndAlso (Me.InternContextmenuOnHeaders_ShowRemoveColumn Or IsUseInternColumnRemove)
            _MenuHelfer.Eintrag(cCMenu_List_RenameColumn).Visible = EinmenueintragWirdGezeigt AndAlso IsSpalteInsgesamt = True AndAlso IsSpalteZufällig = False AndAlso Me.InternContextmenuOnHeaders_ShowRenameColumn
            ' This separator also appears when only the column-width option is enabled, because
            ' the width entry follows it.
            _MenuHelfer.TrennerZeigen(cCMenu_List_RemoveColumn_Seperator, EinmenueintragWirdGezeigt AndAlso IsSpalteInsgesamt = True AndAlso IsSpalteZufällig = False AndAlso (Me.InternContextmenuOnHeaders_ShowRemoveColumn Or IsUseInternColumnRemove Or Me.InternContextmenuOnHeaders_ShowRenameColumn Or Me.InternContextmenuOnHeaders_ShowSetColumnWidths))

            _MenuHelfer.Eintrag(cCMenu_List_ShowColumnSelector).Visible = (IsSpalteInsgesamt Or IsSpalteZufällig) AndAlso (Me.InternContextmenuOnHeaders_ShowColumnSelector Or IsUseInternColumnSelection)
            _MenuHelfer.Eintrag(cCMenu_List_SetColumnWidths).Visible = (IsSpalteInsgesamt Or IsSpalteZufällig) AndAlso (Me.InternContextmenuOnHeaders_ShowColumnSelector Or IsUseInternColumnSelection Or Me.InternContextmenuOnHeaders_ShowSetColumnWidths)

            '####################################################
            'Spaltenkopf -> Filter
            _MenuHelfer.Eintrag(cCMenu_List_FilterBarEnabled).Visible = False : _MenuHelfer.TrennerZeigen(cCMenu_List_FilterBarEnabled_Seperator, False)
            If (IsSpalteInsgesamt Or IsSpalteZufällig) AndAlso Me.InternContextmenuOnHeaders_ShowEnableFilterBar Then
                _MenuHelfer.Eintrag(cCMenu_List_FilterBarEnabled).Visible = True
                _MenuHelfer.HakenSetzen(cCMenu_List_FilterBarEnabled, Me.IsShowFilterBar)
                _MenuHelfer.TrennerZeigen(cCMenu_List_FilterBarEnabled_Seperator, True)
            End If

            '####################################################
            'Spalteninhalt
            _MenuHelfer.Eintrag(cCMenu_List_Items_AddToQuery).Visible = False : _MenuHelfer.Eintrag(cCMenu_List_Items_ClearQuery).Visible = False : _MenuHelfer.Eintrag(cCMenu_List_Items_ClearAllQuery).Visible = False
            _MenuHelfer.Eintrag(cCMenu_List_Items_Copy).Visible = False : _MenuHelfer.TrennerZeigen(cCMenu_List_Items_Query_Seperator, False)

            ' Copy appears only on a data cell and is enabled only when AnzahlAusgewaehlt is
            ' exactly 1.
            If IsSpalteInsgesamt = False AndAlso IsSpalteZufällig = False Then
                _MenuHelfer.Eintrag(cCMenu_List_Items_Copy).Visible = True
                _MenuHelfer.Eintrag(cCMenu_List_Items_Copy).Enabled = AnzahlAusgewaehlt = 1
            End If

            ' With the filter bar shown, both header cases offer only clearing all queries. A data
            ' cell also offers adding to the query, which is enabled only when exactly one item is
            ' selected. ClearQuery stays hidden in every branch.
            If IsShowFilterBar Then
                If IsSpalteZufällig Then
                    'Die Spalte ist zufällig und nicht Insgesamt
                    _MenuHelfer.Eintrag(cCMenu_List_Items_ClearAllQuery).Visible = True
                    _MenuHelfer.TrennerZeigen(cCMenu_List_Items_Query_Seperator, True)

                ElseIf IsSpalteInsgesamt Then
                    'Die Spalte repräsentiert aller angezeigten Spalten
                    _MenuHelfer.Eintrag(cCMenu_List_Items_ClearAllQuery).Visible = True
                    _MenuHelfer.Eintrag(cCMenu_List_Items_ClearQuery).Visible = False
                    _MenuHelfer.TrennerZeigen(cCMenu_List_Items_Query_Seperator, True)

                Else
                    'Die Spalte repräsentiert der markierten Spalte
                    _MenuHelfer.Eintrag(cCMenu_List_Items_ClearAllQuery).Visible = True
                    _MenuHelfer.Eintrag(cCMenu_List_Items_AddToQuery).Visible = True
                    _MenuHelfer.Eintrag(cCMenu_List_Items_ClearQuery).Visible = False

                    _MenuHelfer.Eintrag(cCMenu_List_Items_AddToQuery).Enabled = AnzahlAusgewaehlt = 1
                    _MenuHelfer.TrennerZeigen(cCMenu_List_Items_Query_Seperator, True)
                End If
            End If

            _MenuHelfer.Eintrag(cCMenu_List_ColumnSchema).Visible = InternContextmenuOnHeaders_ShowColumnSchema AndAlso (IsSpalteInsgesamt Or IsSpalteZufällig)

            Return True
        End Function


        ''' <summary>
        ''' Shows the Copy effect only when AllowDropDBFFiles is set and exactly one file with a
        ''' .dbf extension (in any letter case) is dragged. Otherwise Effect is left unchanged.
        ''' </summary>
        Private Sub GridEx_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs)
            If AllowDropDBFFiles Then
                Dim myFiles() As Object

                ' Assign the files to an array.   
                myFiles = e.Data.GetData(DataFormats.FileDrop)

                If myFiles Is Nothing Then Exit Sub
                If myFiles.Length <> 1 Then Exit Sub

                Dim cExt As String = IO.Path.GetExtension(myFiles(0).ToString.Trim).Trim.ToLower
                If cExt <> ".dbf" Then Exit Sub

                e.Effect = DragDropEffects.Copy
            End If
        End Sub

        ''' <summary>
        ''' Repeats the same checks as DragEnter before loading. It passes Nothing as the encoding,
        ''' so LoadDBFFile falls back to code page 1252.
        ''' </summary>
        Private Sub GridEx_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)
            If AllowDropDBFFiles Then
                Dim myFiles() As Object

                ' Assign the files to an array.   
                myFiles = e.Data.GetData(DataFormats.FileDrop)

                If myFiles Is Nothing Then Exit Sub
                If myFiles.Length <> 1 Then Exit Sub
                Dim cExt As String = IO.Path.GetExtension(myFiles(0).ToString.Trim).Trim.ToLower
                If cExt <> ".dbf" Then Exit Sub

                LoadDBFFile(myFiles(0).ToString.Trim, Nothing)
            End If
        End Sub

        ''' <summary>
        '''    Lädt die im Parameter Dateiname übergebene dbf Datei mit Hilfe der Bibliothek dBASE.NET
        ''' </summary>
        ''' <remarks></remarks>
        Public Function LoadDBFFile(FileName As String, Optional oEncoding As Text.Encoding = Nothing) As Boolean


            ' Returns False for a missing file. When no encoding is given, text is decoded with
            ' the Windows-1252 code page.
            If IO.File.Exists(FileName) = False Then Return False
            If oEncoding Is Nothing Then oEncoding = System.Text.Encoding.GetEncoding(1252)

            Dim dbf As New dBASE.NET.Dbf(oEncoding)
            dbf.Read(FileName)

            'Create datatable and column
            Dim dt = New DataTable(System.IO.Path.GetFileNameWithoutExtension(FileName))

            ' Spaltendefinition hinzufügen
            For Each field In dbf.Fields
                Dim col As DataColumn
                ' Maps each dBASE field type to a .NET column type. A Numeric field with precision
                ' 2 becomes Double, while one with precision 0 becomes Integer. Every type not
                ' listed here becomes String.
                Select Case field.Type
                    Case DbfFieldType.Integer
                        col = New DataColumn(field.Name, GetType(Integer))
                    Case DbfFieldType.Numeric
                        If field.Precision > 0 Then
                            col = New DataColumn(field.Name, GetType(Double))
                        Else
                            col = New DataColumn(field.Name, GetType(Integer))
                        End If
                    Case DbfFieldType.Double, DbfFieldType.Float
                        col = New DataColumn(field.Name, GetType(Double))
                    Case DbfFieldType.Currency
                        col = New DataColumn(field.Name, GetType(Decimal))
                    Case DbfFieldType.Logical
                        col = New DataColumn(field.Name, GetType(Boolean))
                    Case DbfFieldType.Date, DbfFieldType.DateTime
                        col = New DataColumn(field.Name, GetType(DateTime))
                    Case Else
                        col = New DataColumn(field.Name, GetType(String))
                End Select

                dt.Columns.Add(col)
            Next

            ' Datensätze hinzufügen
            For Each record In dbf.Records
                Dim NewRow As DataRow = dt.NewRow()
                For i As Integer = 0 To dbf.Fields.Count - 1
                    Dim val As Object = record.Data(i)
                    If val Is Nothing Then
                        NewRow(i) = DBNull.Value
                    Else
                        NewRow(i) = val
                    End If
                Next
                dt.Rows.Add(NewRow)
            Next

            ' DFBFileLoaded fires only when SetDataSource accepts the table, and the method's
            ' result follows that same outcome.
            If SetDataSource(dt, True, False) Then
                RaiseEvent DFBFileLoaded(FileName)
                Return True
            Else
                Return False
            End If

        End Function


        ''' <summary>
        ''' The timer is disposed on its first tick, so each timer that is started raises
        ''' SelectionChanged once. Afterwards the field is Nothing again.
        ''' </summary>
        Private Sub _TimerSelction_Tick(sender As Object, e As System.EventArgs) Handles _TimerSelction.Tick
            _TimerSelction?.Dispose()
            _TimerSelction = Nothing

            RaiseEvent SelectionChanged()
        End Sub

#Region "Delegaten"
        Public Delegate Sub CellClickEventHandler(ByVal Button As MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object)
        Public Delegate Sub CellDoubleClickEventHandler(ByVal Button As MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object)

        ''' <summary>
        ''' Handled is passed ByRef, so a handler's assignment to it is visible to the code that
        ''' raised the event.
        ''' </summary>
        Public Delegate Sub LoadColumnSchemaEventHandler(ByRef Handled As Boolean)
        Public Delegate Sub SaveColumnSchemaEventHandler(ByRef Handled As Boolean)
        Public Delegate Sub DeleteColumnSchemaEventHandler(ByRef Handled As Boolean)
        Public Delegate Sub RemoveColumnEventHandler(ByVal ColumnName As String)

        Public Delegate Sub AddTraceLogEventHandler(ByVal LogText As String)
        Public Delegate Sub DataSourceChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        Public Delegate Sub FilterBarValuesChangedEventHandler()
        Public Delegate Sub HeaderCellClickEventHandler(ByVal Button As MouseButtons, ByVal ColumnIndex As Integer)
        Public Delegate Sub RecordFiltersChangedEventHandler()
        Public Delegate Sub RefreshGridEventHandler()
        Public Delegate Sub SelectionChangedEventHandler()
        Public Delegate Sub ShowColumnSelectorEventHandler()
        Public Delegate Sub TableControlMouseMoveEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
        Public Delegate Sub ZeilenzahlGeaendertEventHandler()
#End Region

#Region "allgemeine Properties"
        Public Enum eFilterBarModus
            Simple = 1
            DropDown = 2
            Extended = 3
            WennSichtbar = 4
        End Enum

        Public Enum eBreiteAusfuellen
            ''' <summary>
            ''' Spalten werden immer auf Ihre festgelegte Breite gezoomt
            ''' </summary>
            ''' <remarks></remarks>
            Nie = 2

            ''' <summary>
            ''' Der aktuell vom Benutzer gewählte Modus wird umgesetzt.
            ''' Hierbei bedeutet true, dass die Spaltenbreiten automatisch angepasst werden, dass die Spalten die Breite des GridControl im aktuellen sichtbaren Bereich ausfüllen.
            ''' </summary>
            ''' <remarks></remarks>
            Immer = 1

            ''' <summary>
            ''' Nachdem die Breite einer Spalte verändert wurde, entspricht der resultierende Gesamtspaltenbreite den Gesamtspaltenbreite des GridControl im aktuellen sichtbaren Bereich.
            ''' </summary>
            ''' <remarks></remarks>
            BeiEinerSpalte = 0

            ''' <summary>
            ''' Nachdem die Breite einer Spalte verändert wurde, bilden die resultierenden Breiten der anderen Spalten im selben Verhältnis ihre designierten Breiten. Die resultierende Gesamtbreite jeder Spalte ist ihr Breitenanteil, der von der weniger breiten Spalte geteilt wird.
            ''' </summary>
            ''' <remarks></remarks>
            Verteilt = 3

        End Enum
        Public Enum eBildlauf
            'Um verfügbaren Platz in der Anzeige des Rasterbetrachters zu sparen, hat der Bildlauf weder horizontale noch vertikalen Bildlauf.
            Aus = 0

            'Zusätzliche Zeilen werden angezeigt, wenn die Bildlaufschnittstelle angezeigt wird.
            'Die horizontale Blätterschaltfläche wird angezeigt, wenn die Breite der KLEINE Spalte größer ist als die Breite des Rasterbetrachterviewports.
            BeiBedarf = 1

            'Die horizontale Blätterschaltfläche wird immer angezeigt, unabhängig davon, ob die definierte Breite der Spalten den Großenhöhepunkte überlappt.
            Immer = 2
        End Enum

        Public Delegate Sub ZelleFormatierenEventHandler(e As ZellFormatEventArgs)
        Public Delegate Sub ZelltextFormatierenEventHandler(e As ZelltextEventArgs)
        Public Delegate Sub ZelleBearbeitetEventHandler(e As ZelleBearbeitetEventArgs)
        Public Delegate Sub ZellEditorGesuchtEventHandler(e As ZellEditorEventArgs)
        Public Delegate Sub ZelleAnlaufbarGesuchtEventHandler(e As ZellEditorEventArgs)
        Public Delegate Sub SpaltenbreiteGesuchtEventHandler(e As SpaltenbreiteEventArgs)
        Public Delegate Sub SpalteVerschobenEventHandler(Position As Integer)
        Public Delegate Sub SchaltflaecheGeklicktEventHandler(Zeilennummer As Integer, Spaltenname As String)
        Public Delegate Sub ZeilenkopfSymbolHandler(e As ZeilenkopfSymbolEventArgs)
        Public Delegate Sub BearbeitungBeginntEventHandler(e As ZellEditorEventArgs)
        Public Delegate Sub BearbeitungBeendetEventHandler(e As ZellEditorEventArgs)
        Public Delegate Sub ContextMenuOeffnetEventHandler(ByVal sender As Object, e As CancelEventArgs)
        Public Delegate Sub SortierungGeaendertEventHandler()
        Public Delegate Sub SpaltenbreiteGeaendertEventHandler(Spaltenname As String, Breite As Integer)
        Public Delegate Sub TasteGedruecktEventHandler(e As KeyEventArgs)
        Public Delegate Sub MausTasteGedruecktEventHandler(e As MouseEventArgs)


        Public Delegate Sub DFBFileLoadedEventHandler(FileName As String)
#End Region

    End Class
End Namespace
