Imports System.ComponentModel
Imports System.ComponentModel.Design

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid


Namespace DevEx


    Partial Public Class GridEx
        Implements ISupportInitialize


#Region "Gruppieren"

        '''<summary>Gruppiert nach einer Spalte; Aufruf im Koopf wie gewohnt, Wert am Zeilenrand erscheint als Gruppenkopf.</summary>
        Public Sub GruppierenNach(
      Spaltenname As String, Optional Absteigend As Boolean = False,
      Optional Zusaetzlich As Boolean = False)


            ' The column is looked up by its database field name; unknown columns are ignored
            ' silently.
            Dim felddb = Column_DataBaseFieldName(Spaltenname)
            If Not Column_Contains(felddb) Then Exit Sub
            If _ViewDev Is Nothing Then Exit Sub

            Dim devSpalte = Me.DevSpalte(felddb)
            If devSpalte Is Nothing Then Exit Sub

            ' Without Zusaetzlich, any earlier grouping is dropped before this column is added.
            If Not Zusaetzlich Then _ViewDev.ClearGrouping()

            ' GroupCount puts the new column after the existing group levels. With two groups
            ' present it gets index 2. After ClearGrouping the count is 0, so the column becomes
            ' the only level.
            devSpalte.GroupIndex = _ViewDev.GroupCount
            If Absteigend Then
                devSpalte.SortOrder = ColumnSortOrder.Descending
            Else
                devSpalte.SortOrder = ColumnSortOrder.Ascending

            End If


            ' New groups are shown expanded, so grouping never hides rows.
            _ViewDev.ExpandAllGroups()

        End Sub

        '''<summary>Hebt die Gruppierung wieder auf.</summary>
        Public Sub GruppierungAufheben()

            If _ViewDev Is Nothing Then Exit Sub

            _ViewDev.ClearGrouping()

        End Sub

        '''<summary>Liefert, ob die Tabelle nach dieser Spalte gruppiert wird.</summary>
        Public ReadOnly Property IstGruppiertNach(Spaltenname As String) As Boolean

            Get

                Dim felddb = Column_DataBaseFieldName(Spaltenname)
                Dim devSpalte = Me.DevSpalte(felddb)
                If devSpalte Is Nothing Then Return False

                ' GroupIndex is -1 for a column that is not grouped.
                Return devSpalte.GroupIndex >= 0

            End Get
        End Property


        '''<summary>Lässt alle Gruppenknoten aufklappen.</summary>
        Public Sub GruppenAufklappen()
            If _ViewDev Is Nothing Then Exit Sub
            _ViewDev.ExpandAllGroups()
        End Sub

        '''<summary>Lässt alle Gruppenknoten zuklappen.</summary>
        Public Sub GruppenZuklappen()
            If _ViewDev Is Nothing Then Exit Sub
            _ViewDev.CollapseAllGroups()
        End Sub

        '''<summary>Bestimmt, wie die Gruppenköpfe aussehen. In der Vorlage werden entweder "{Spalte}" oder "{Wert}" (beide als Wort in geschweiften Klammern) durch entsprechende Inhalte ersetzt.</summary>
        Public Property GruppenkopfBeschriftung As String
            Get
                Return _GruppenkopfBeschriftung

            End Get
            Set(Wert As String)
                ' The template is stored even while no view exists; it is only pushed to the view
                ' when one is present.
                _GruppenkopfBeschriftung = clsFunctions.NZ(Wert, "").ToString

                If _ViewDev Is Nothing Then Exit Property
                _ViewDev.GroupFormat = GruppenkopfVorlageDevExpress(_GruppenkopfBeschriftung)

            End Set
        End Property

        Private Shared Function GruppenkopfVorlageDevExpress(Vorlage As String) As String
            ' An empty template shows only the group value, without the column caption.
            If Vorlage.Trim() = "" Then Return "{1}"

            ' "{Spalte}" maps to the DevExpress column placeholder and "{Wert}" to the value
            ' placeholder. For example, "Kunde: {Wert}" becomes "Kunde: {1}".
            Return Vorlage.Replace("{Spalte}", "{0}").Replace("{Wert}", "{1}")


        End Function
#End Region


#Region "Spalten - Darstellung als Auswahlliste oder Schaltfläche"

        '''<summary>Legt einen Editor für eine Spalte als Auswahlliste an. Der Name ist zu dessen Verwendung beim Erstellen einer Spalte zu verwenden.</summary>
        Public Sub AuswahllisteAnlegen(Name As String, ParamArray Eintraege() As String)
            If Name Is Nothing OrElse Name.Trim() = "" Then Exit Sub

            ' Auswahllisten-Editor: schreibt im Unterschied zum Wert-Editor eine Textdarstellung
            Dim feld = New RepositoryItemComboBox
            With feld
                ' HideTextEditor allows picking from the list only; free text cannot be typed.
                .TextEditStyle = TextEditStyles.HideTextEditor
                .AutoHeight = False

                If Not Eintraege Is Nothing Then
                    For Each item As String In Eintraege
                        ' Nothing entries are skipped; empty strings are still added as items.
                        If item Is Nothing Then Continue For

                        .Items.Add(item)
                    Next
                End If
            End With

            EditorAblegen(Name, feld)
        End Sub

        '''<summary>Legt einen Editor für eine Spalte als Auswahlliste an. Die Daten dazu stehen in einer beliebigen Tabelle, z.B. in einer DataTable. Der Name ist zu dessen Verwendung beim Erstellen einer Spalte zu verwenden.</summary>
        Public Sub AuswahllisteAnlegen(Name As String, Quelle As System.Data.DataTable,
                                       Anzeigefeld As String, Wertfeld As String,
                                       Optional LeerEintrag As String = "", Optional LeerWert As Object = Nothing)
            If Name Is Nothing OrElse Name.Trim() = "" Then Exit Sub

            'in eigentliche Quelle kein leeres Element einsetzen (sonst muss es wieder entfernt werden)
            Dim feld = New RepositoryItemLookUpEdit
            Dim lookuptabelle As System.Data.DataTable
            With feld
                .TextEditStyle = TextEditStyles.HideTextEditor
                .AutoHeight = False
                .DisplayMember = Anzeigefeld    ' wird in Combobox anstelle des Programmwertes angezeigt
                .ValueMember = Wertfeld         ' ist Programmwert, der aus der Combobox entnommen wird
                .ShowHeader = False
                .ShowFooter = False
                .SearchMode = SearchMode.AutoComplete
                .BestFitMode = BestFitMode.BestFitResizePopup   ' diese Einstellung besagt, dass die Spaltenbreite in der Dropdown-Auswahl automatisch an den Inhalt angepasst werden
            End With
            lookuptabelle = Quelle
            ' An empty entry is only added when a text for it is given and a source exists. Quelle
            ' is copied so the caller's table never gets the extra row.
            If LeerEintrag.Trim() <> "" AndAlso Not Quelle Is Nothing Then
                ' leeren Eintrag hinzufügen
                lookuptabelle = Quelle.Copy()

                ' der Wert des LeerEintrags muss zum Typ der Wertespalte passen,
                ' sonst wird die ganze Wertespalte (und damit auch der Programmwert am Eingabefeld)
                ' als Text behandelt und die zugehörige Datenzeile liefert keinen Anzeigewert
                If LeerWert IsNot Nothing AndAlso lookuptabelle.Columns.Contains(Wertfeld) Then
                    Dim wertspalte = lookuptabelle.Columns(Wertfeld)
                    If wertspalte.DataType IsNot GetType(String) _
                    AndAlso Not WertPasstZurSpalte(LeerWert, wertspalte.DataType) Then
                        lookuptabelle = WertspalteAlsText(lookuptabelle, Wertfeld)
                    End If
                End If

                Dim zeile = lookuptabelle.NewRow()
                If lookuptabelle.Columns.Contains(Anzeigefeld) Then _
         zeile(Anzeigefeld) = LeerEintrag
                If lookuptabelle.Columns.Contains(Wertfeld) Then _
         zeile(Wertfeld) = If(LeerWert, DBNull.Value)

                ' Position 0 puts the empty entry at the top of the list.
                lookuptabelle.Rows.InsertAt(zeile, 0)
            End If

            ' The data source is assigned only after the empty row has been added to the copy, so
            ' the editor sees the final table.
            feld.DataSource = lookuptabelle     ' jetzt erst definieren, sonst macht der DevExpress irgendwas
            With feld.Columns
                ' Only the display field is shown in the popup. The value field is still returned
                ' as the cell value through ValueMember.
                .Clear()    ' die automatisch erstellte fehlerhafte Spalte wieder entfernen

                .Add(New LookUpColumnInfo(Anzeigefeld))
            End With

            EditorAblegen(Name, feld)

        End Sub

        Private Shared Function WertPasstZurSpalte(
                Wert As Object, Spaltentyp As Type) As Boolean
            ' Nothing and DBNull always fit, because the new row can hold DBNull in any column
            ' type.
            If Wert Is Nothing OrElse TypeOf Wert Is DBNull Then Return True
            If Spaltentyp.IsInstanceOfType(Wert) Then Return True

            Try
                ' The invariant culture makes "1.5" convert the same on every machine. Any
                ' conversion error counts as "does not fit".
                Convert.ChangeType(Wert, Spaltentyp, System.Globalization.CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

        Private Shared Function WertspalteAlsText(
                Quelle As System.Data.DataTable, Wertfeld As String) As System.Data.DataTable
            ' Only column names, types and row values are carried over; keys and other column
            ' settings of the source are not.
            Dim ziel As New System.Data.DataTable(Quelle.TableName)

            ' alle Spalten kopieren; die Wert-Spalte bekommt den Werte-Typ String
            For Each spalte As System.Data.DataColumn In Quelle.Columns
                ziel.Columns.Add(spalte.ColumnName,
         If(spalte.ColumnName = Wertfeld, GetType(String), spalte.DataType))
            Next

            ' Zeilen übertragen, den Wert in der Wert-Spalte in einen String umwandeln
            For Each zeile As System.Data.DataRow In Quelle.Rows
                Dim neueZeile = ziel.NewRow()

                For Each spalte As System.Data.DataColumn In Quelle.Columns
                    Dim wert = zeile(spalte)

                    ' DBNull stays DBNull; all other values become invariant-culture text.
                    If spalte.ColumnName = Wertfeld AndAlso Not TypeOf wert Is DBNull Then
                        neueZeile(spalte.ColumnName) = Convert.ToString(wert, System.Globalization.CultureInfo.InvariantCulture)
                    Else
                        neueZeile(spalte.ColumnName) = wert
                    End If
                Next

                ziel.Rows.Add(neueZeile)
            Next

            Return ziel
        End Function

        '''<summary>Legt einen Editor für eine Spalte als Schaltfläche an. Name dient der Verwendung beim Erstellen einer Spalte, Bild ist das Bild auf der Schaltfläche (optional), Beschriftung ist eine ggf. angegebene Beschriftung der Schaltfläche (optional).</summary>
        Public Sub SchaltflaecheneditorAnlegen(Name As String, Optional Beschriftung As String = "", Optional Bild As Image = Nothing)
            If Name Is Nothing OrElse Name.Trim() = "" Then Exit Sub

            Dim feld = New RepositoryItemButtonEdit
            With feld
                .AutoHeight = False
                ' The cell text cannot be edited; the cell only serves as a button.
                .TextEditStyle = TextEditStyles.DisableTextEditor
                With .Buttons
                    .Clear()
                    Dim s As New EditorButton(ButtonPredefines.Glyph)
                    s.Caption = Beschriftung
                    If Not Bild Is Nothing Then s.ImageOptions.Image = Bild
                    .Add(s)
                End With
            End With
            AddHandler feld.ButtonClick, AddressOf DevSchaltflaeche_Geklickt

            EditorAblegen(Name, feld)

        End Sub

        Private Sub DevSchaltflaeche_Geklickt(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
            ' The repository item is shared by every cell of the column, so row and column are
            ' taken from the focus, not from the sender.
            If _ViewDev Is Nothing OrElse _ViewDev.FocusedColumn Is Nothing Then Exit Sub

            ' Passes the row number and the database field name of the focused cell to the
            ' handler.
            RaiseEvent SchaltflaecheGeklickt(HandleZuZeilennummer(_ViewDev.FocusedRowHandle),
                                             _ViewDev.FocusedColumn.FieldName)

        End Sub

        '''<summary>Legt einen Editor für eine Spalte als Kästchen an. Name dient der Verwendung beim Erstellen einer Spalte, WertAn gibt den Wert, der dargestellt wird, wenn das Kästchen angekreuzt ist (optional, das Default ist der Boolsche Wert Wahr), Wert Aus gibt den Wert, der dargestellt wird, wenn das Kästchen nicht angekreuzt ist (optional, das Default ist der Boolsche Wert Falsch), WertUnbestimmt gibt den Wert, der dargestellt wird, wenn das zugehörige Kästchen unbestimmt ist - entweder, weil es durch Klick auf neuen Wert gesetzt wurde oder weil der Wert des Datensatzes nullt ist.</summary>
        Public Sub KaestcheneditorAnlegen(Name As String, Optional WertAn As Object = Nothing, Optional WertAus As Object = Nothing, Optional WertUnbestimmt As Object = Nothing)
            If Name Is Nothing OrElse Name.Trim() = "" Then Exit Sub

            Dim feld = New RepositoryItemCheckEdit
            With feld
                .AutoHeight = False
                .ValueChecked = If(WertAn, True)
                .ValueUnchecked = If(WertAus, False)
                .ValueGrayed = If(WertUnbestimmt, DBNull.Value)
                ' The indeterminate state is only reachable by clicking when WertUnbestimmt is
                ' given. ValueGrayed is still DBNull, so null data shows as indeterminate.
                .AllowGrayed = Not WertUnbestimmt Is Nothing
            End With

            EditorAblegen(Name, feld)
        End Sub

        '''<summary>Schliesst die Bearbeitung einer Zelle ab, indem der Inhalt in den Datentopf übernommen wird. Liefert Wahr, wenn eine Bearbeitung aktiv war. Sinnvoll, wenn ein Schaltflächeneditor vorliegt.</summary>
        Public Function BearbeitungAbschliessen() As Boolean
            If _ViewDev Is Nothing Then Return False
            If _ViewDev.ActiveEditor Is Nothing Then Return False

            ' CloseEditor writes the editor text into the row first; UpdateCurrentRow then commits
            ' that row to the data source. Swapping the two would commit the old value.
            _ViewDev.CloseEditor()
            _ViewDev.UpdateCurrentRow()
            Return True

        End Function

        '''<summary>Bricht die Bearbeitung einer Zelle ab, in dem die Bearbeitung ohne Übertragung des Inhalts in den Datentopf geschlossen wird. Liefert Wahr, wenn eine Bearbeitung aktiv war.</summary>
        Public Function BearbeitungAbbrechen() As Boolean
            If _ViewDev Is Nothing Then Return False
            If _ViewDev.ActiveEditor Is Nothing Then Return False

            _ViewDev.HideEditor()
            Return True

        End Function

        '''<summary>Liefert den Feldnamen der aktuell ausgewählten Spalte, oder einen Leertext, wenn keine ausgewählt ist.</summary>
        Public ReadOnly Property AktuelleSpalte As String
            Get
                If _ViewDev Is Nothing Then Return ""
                If _ViewDev.FocusedColumn Is Nothing Then Return ""

                Return _ViewDev.FocusedColumn.FieldName
            End Get
        End Property

        Private Sub EditorAblegen(Name As String, Editor As RepositoryItem)
            ' Editor names are trimmed and upper-cased, so lookups ignore case and surrounding
            ' blanks.
            Dim name_ As String = Name.Trim.ToUpper


            ' Registering a name again replaces the old editor and disposes it.
            If _DevEditoren.ContainsKey(name_) Then
                Dim alter_editor = _DevEditoren(name_)
                _DevEditoren.Remove(name_)
                ' Columns using the old editor are switched to the new one.
                If _ViewDev IsNot Nothing Then
                    For Each col As GridColumn In _ViewDev.Columns
                        If col.ColumnEdit Is alter_editor Then col.ColumnEdit = Editor
                    Next
                End If
                If _GridDev IsNot Nothing AndAlso
                    _GridDev.RepositoryItems.Contains(alter_editor) Then _GridDev.RepositoryItems.Remove(alter_editor)
                alter_editor.Dispose()
            End If
            _DevEditoren.Add(name_, Editor)
            ' Without a GridControl the editor is only kept in the dictionary and not added to
            ' RepositoryItems.
            If _GridDev IsNot Nothing Then _GridDev.RepositoryItems.Add(Editor)
        End Sub

        '''<summary>Entfernt alle Editoren vollständig.</summary>
        Public Sub EditorenLeeren()
            If _ViewDev IsNot Nothing Then
                ' Columns are detached first so that no column keeps a reference to an editor that
                ' is disposed below.
                For Each col As GridColumn In _ViewDev.Columns
                    col.ColumnEdit = Nothing
                Next
            End If

            For Each e As RepositoryItem In _DevEditoren.Values
                If _GridDev IsNot Nothing AndAlso _GridDev.RepositoryItems.Contains(e) Then _GridDev.RepositoryItems.Remove(e)
                e.Dispose()
            Next

            For Each e As RepositoryItem In _DevKaestchenGesperrt.Values
                If _GridDev IsNot Nothing AndAlso _GridDev.RepositoryItems.Contains(e) Then _GridDev.RepositoryItems.Remove(e)
                e.Dispose()
            Next
            _DevEditoren.Clear()
            _DevKaestchenGesperrt.Clear()
            ' Clearing the column-to-editor map also stops DevEditorenAnwenden from reassigning
            ' editors later.
            _DevSpaltenEditor.Clear()

        End Sub


        '''<summary>Liefert/setzt, ob die Spalte bearbeitbar ist. Das geht nur, wenn die Tabelle nicht nur lesbar ist, die Zelle als bearbeitbar markiert ist und natürlich der Benutzer Schreibrechte haben. Für Kästchen bleibt die Kästchenbedeutung bearbeitbar, alle anderen Inhalte sind schreibgeschützt.</summary>
        Public Property SpalteBearbeitbar(Spaltenname As String) As Boolean
            Get
                Dim devSpalte = Me.DevSpalte(Spaltenname)
                If devSpalte Is Nothing Then Return False
                Return devSpalte.OptionsColumn.AllowEdit
            End Get

            Set(value As Boolean)
                Dim devSpalte = Me.DevSpalte(Spaltenname)
                If devSpalte Is Nothing Then Exit Property

                ' AllowEdit and ReadOnly are always set together, so a column is either fully
                ' editable or fully locked.
                devSpalte.OptionsColumn.AllowEdit = value
                devSpalte.OptionsColumn.ReadOnly = Not value
            End Set
        End Property

        '''<summary>Spaltet alle Spalten so, dass sie nicht den Bearbeitungsmodus annehmen können. Diese Einschränkung ist auch überschreibbar, indem die Eigenschaft "Spalte...bearbeitbar" auf Wahr gesetzt wird.</summary>
        Public Sub AlleSpaltenSperren()
            If _ViewDev Is Nothing Then Exit Sub

            ' Only columns present in the view now are locked; columns added later keep their own
            ' settings.
            For Each col As GridColumn In _ViewDev.Columns
                col.OptionsColumn.AllowEdit = False
                col.OptionsColumn.ReadOnly = True


            Next

        End Sub

        '''<summary>Liefert/setzt den Editor einer Spalte anhand des Namens, nur bei unbekannter Spaltenname sind Leerwert und Fehler möglich.</summary>
        Public Property SpalteEditor(Spaltenname As String) As String
            Get
                Dim name_ As String = Column_DataBaseFieldName(Spaltenname).Trim.ToUpper

                If _DevSpaltenEditor.ContainsKey(name_) Then
                    Return _DevSpaltenEditor(name_)
                Else
                    Return ""
                End If
            End Get

            Set(value As String)
                Dim name_ As String = Column_DataBaseFieldName(Spaltenname).Trim.ToUpper
                If name_ = "" Then Exit Property

                ' The mapping is kept even when the column does not exist yet, so
                ' DevEditorenAnwenden can assign it later. An empty value removes the mapping.
                If _DevSpaltenEditor.ContainsKey(name_) Then _DevSpaltenEditor.Remove(name_)
                If Not value Is Nothing AndAlso value.Trim <> "" Then _DevSpaltenEditor.Add(name_, value.Trim)

                Dim devSpalte = Me.DevSpalte(Spaltenname)
                If devSpalte Is Nothing Then Exit Property
                ' An empty or unknown editor name yields Nothing, which resets the column to the
                ' default editor.
                devSpalte.ColumnEdit = DevEditor(value)

            End Set
        End Property

        '''<summary>Meldet, ob ein Editor mit diesem Namen angelegt ist.</summary>
        Public Function EditorVorhanden(Name As String) As Boolean
            If Name Is Nothing OrElse Name.Trim() = "" Then Return False

            Return _DevEditoren.ContainsKey(Name.Trim.ToUpper)
        End Function

        Private Function DevEditor(Name As String) As RepositoryItem
            If Name Is Nothing OrElse Name.Trim() = "" Then Return Nothing

            Dim name_ As String = Name.Trim.ToUpper

            If _DevEditoren.ContainsKey(name_) Then
                Return _DevEditoren(name_)
            Else
                Return Nothing
            End If

        End Function

        Private Sub DevEditorenAnwenden()
            If _ViewDev Is Nothing Then Exit Sub
            If _DevSpaltenEditor.Count = 0 Then Exit Sub

            For Each kvp In _DevSpaltenEditor
                Dim devSpalte = Me.DevSpalte(kvp.Key)
                If devSpalte Is Nothing Then Continue For
                ' An editor name that is no longer registered resets the column to the default
                ' editor.
                devSpalte.ColumnEdit = DevEditor(kvp.Value)
            Next
        End Sub

        '''<summary>Liefert/setzt die Bildliste einer Text/Zahl-Spalte, in der an der Zelle dann ein kleines Icon erscheinen kann, um einen Zustand zu symbolisieren. Ob und wann ein Bild erscheint, wird durch den Inhalt der Zelle bestimmt.</summary>
        Public Property SpalteBildliste(Spaltenname As String) As ImageList
            Get
                Dim name_ As String = Column_DataBaseFieldName(Spaltenname).Trim.ToUpper

                If _DevBildlisten.ContainsKey(name_) Then
                    Return _DevBildlisten(name_)
                Else
                    Return Nothing
                End If
            End Get

            Set(value As ImageList)
                Dim name_ As String = Column_DataBaseFieldName(Spaltenname).Trim.ToUpper

                If _DevBildlisten.ContainsKey(name_) Then _DevBildlisten.Remove(name_)
                If Not value Is Nothing Then _DevBildlisten.Add(name_, value)

                ' Column widths are reapplied after every change, including removal of the image
                ' list.
                DevFesteBreitenAnwenden()
            End Set
        End Property

        '''<summary>Kennzeichnet die Spalte als memo-Spalte. Die Zellen solcher Spalten spielen sich wie schreibgeschützte Text-Spalten ab, jedoch können sie angeklickt werden. Sie haben dann einen Knopf rechts, der die Inhalte anzeigt. Die Eigenschaft kann hier gesetzt oder aufgehoben werden.</summary>
        Public Sub SpalteAlsMemo(Spaltenname As String, Optional Aufklappbar As Boolean = True)
            Dim name_ As String = Column_DataBaseFieldName(Spaltenname).Trim.ToUpper
            If name_ = "" Then Exit Sub

            If Aufklappbar Then
                ' Contains keeps the list free of duplicates; removing a name that is not in the
                ' list does nothing.
                If Not _DevMemoSpalten.Contains(name_) Then _DevMemoSpalten.Add(name_)
            Else
                _DevMemoSpalten.Remove(name_)
            End If

            DevBearbeitungAnwenden()
        End Sub

        '''<summary>Entfernt alle memo-Spalten.</summary>
        Public Sub MemoSpaltenLeeren()
            If _DevMemoSpalten.Count = 0 Then Exit Sub

            _DevMemoSpalten.Clear()


            DevBearbeitungAnwenden()
        End Sub

        Private Function DevEditorMemo() As RepositoryItemMemoExEdit
            ' A single memo editor is created once and shared by all memo columns.
            If _DevEditorMemo IsNot Nothing Then Return _DevEditorMemo

            _DevEditorMemo = New RepositoryItemMemoExEdit
            With _DevEditorMemo
                .AutoHeight = False
                ' The editor is read-only but may still drop down, so the text can be viewed but
                ' not changed.
                .ReadOnly = True
                .AllowDropDownWhenReadOnly = DefaultBoolean.True
                ' Memo cells are not drawn with the greyed read-only look.
                .UseReadOnlyAppearance = False
                .ShowIcon = False
                .PopupSizeable = True
                .ScrollBars = ScrollBars.Vertical
            End With

            If _GridDev IsNot Nothing Then _GridDev.RepositoryItems.Add(_DevEditorMemo)

            Return _DevEditorMemo
        End Function

        Private Sub DevMemospaltenAnwenden()
            If _ViewDev Is Nothing Then Exit Sub
            If _DevMemoSpalten.Count = 0 Then Exit Sub

            Dim editierbar = Not _IsReadOnly AndAlso _IsCanEditCell
            ' A read-only view is switched to editable so that the memo popup can open at all. In
            ' exchange, every non-memo column below is locked one by one. If editierbar is true,
            ' non-memo columns are left as they are.
            If Not editierbar Then _ViewDev.OptionsBehavior.Editable = True
            For Each col As GridColumn In _ViewDev.Columns
                Dim istMemo = _DevMemoSpalten.Contains(col.FieldName.Trim.ToUpper)

                If istMemo Then
                    col.ColumnEdit = DevEditorMemo()
                    col.OptionsColumn.AllowEdit = True
                    col.OptionsColumn.ReadOnly = False
                ElseIf Not editierbar Then
                    col.OptionsColumn.AllowEdit = False
                    col.OptionsColumn.ReadOnly = True
                End If
            Next

        End Sub
#End Region

#Region "Eigenschaften - Einzelpunkte in Memo"

        '''<summary>Liefert/setzt den Namen des Editors für die aktuelle Zeile und Spalte.</summary>
        Public Property ZellEditor(Zeilennummer As Integer, Spaltenname As String) As String
            Get
                Return ZellangabeLesen(_DevZellEditor, Zeilennummer, Spaltenname)
            End Get

            Set(Wert As String)
                ZellangabeSetzen(_DevZellEditor, Zeilennummer, Spaltenname, Wert)
            End Set
        End Property

        '''<summary>Liefert/setzt die Kurzinfo für die aktuelle Zeile und Spalte.</summary>
        Public Property ZellKurzinfo(Zeilennummer As Integer, Spaltenname As String) As String
            Get
                Return ZellangabeLesen(_DevZellKurzinfo, Zeilennummer, Spaltenname)
            End Get

            Set(Wert As String)
                ZellangabeSetzen(_DevZellKurzinfo, Zeilennummer, Spaltenname, Wert)
            End Set
        End Property

        '''<summary>Liefert/setzt die Nummer des Icons für die aktuelle Zeile und Spalte.</summary>
        Public Property ZellBildnummer(Zeilennummer As Integer, Spaltenname As String) As Integer
            Get
                Dim wert As String = ZellangabeLesen(_DevZellBildnummer, Zeilennummer, Spaltenname)
                ' -1 means no icon, both when nothing is stored and when the text is not a number.
                If wert = "" Then Return -1

                Dim bildnummer As Integer
                If Not Integer.TryParse(wert, bildnummer) Then Return -1

                Return bildnummer

            End Get

            Set(Wert As Integer)
                ' Any negative number clears the icon entry.
                If Wert < 0 Then
                    ZellangabeSetzen(_DevZellBildnummer, Zeilennummer, Spaltenname, "")
                Else
                    ZellangabeSetzen(_DevZellBildnummer, Zeilennummer, Spaltenname, Wert.ToString())
                End If

            End Set
        End Property

        '''<summary>Liefert/setzt die Farbe der Kurzsteg-Linie links der aktuellen Zelle. Es ist auch möglich, diesen Kurzsteg auf verschieden Farben in verschiedenen Spalten zu setzen, im beschriebenen Zwischenraum befindet sich dann eine Dreiecksecke.</summary>
        Public Property ZellRandLinks(Zeilennummer As Integer, Spaltenname As String) As Color
            Get
                Dim wert As String = ZellangabeLesen(_DevZellRandLinks, Zeilennummer, Spaltenname)
                If wert = "" Then Return Color.Empty

                Dim farbe As Integer
                If Not Integer.TryParse(wert, farbe) Then Return Color.Empty

                ' FromArgb returns an unnamed colour. A value set as Color.Red reads back with the
                ' same ARGB but does not compare equal to Color.Red with "=".
                Return Color.FromArgb(farbe)
            End Get

            Set(Wert As Color)
                If Wert = Color.Empty Then
                    ZellangabeSetzen(_DevZellRandLinks, Zeilennummer, Spaltenname, "")
                Else
                    ' Stored as the signed ARGB integer, e.g. opaque red becomes "-65536".
                    ' Color.Empty deletes the entry instead.
                    ZellangabeSetzen(_DevZellRandLinks, Zeilennummer, Spaltenname, Wert.ToArgb().ToString())
                End If

            End Set
        End Property

        Public Property ZeilenHintergrund(Zeilennummer As Integer) As Color
            Get
                If Zeilennummer < 0 Then Return Color.Empty
                If Not _DevZeilenHintergrund.ContainsKey(Zeilennummer) Then Return Color.Empty

                Return _DevZeilenHintergrund(Zeilennummer)
            End Get

            Set(Wert As Color)
                If Zeilennummer < 0 Then Exit Property

                If _DevZeilenHintergrund.ContainsKey(Zeilennummer) Then _DevZeilenHintergrund.Remove(Zeilennummer)
                ' Color.Empty deletes the row colour instead of storing it.
                If Wert <> Color.Empty Then _DevZeilenHintergrund.Add(Zeilennummer, Wert)

            End Set
        End Property

        Public Sub ZellzustaendeLeeren()
            _DevZellEditor.Clear()
            _DevZellKurzinfo.Clear()
            _DevZellBildnummer.Clear()
            _DevZellRandLinks.Clear()
            _DevZeilenHintergrund.Clear()
        End Sub

        Private Function Zellschluessel(Zeilennummer As Integer, Spaltenname As String) As String
            ' Key format is "row|FIELD". For example, row 3 and field "Preis" give "3|PREIS". The
            ' key uses the row number, so stored values stay with the number, not with the data
            ' row.
            Return Zeilennummer.ToString() & "|" & Column_DataBaseFieldName(Spaltenname).Trim().ToUpper()
        End Function

        Private Function ZellangabeLesen(Sammlung As Dictionary(Of String, String),
                                         Zeilennummer As Integer, Spaltenname As String) As String
            ' Negative row numbers are ignored on both read and write.
            If Zeilennummer < 0 Then Return ""

            Dim schluessel = Zellschluessel(Zeilennummer, Spaltenname)
            If Not Sammlung.ContainsKey(schluessel) Then Return ""

            Return Sammlung(schluessel)
        End Function

        Private Sub ZellangabeSetzen(Sammlung As Dictionary(Of String, String),
                                     Zeilennummer As Integer, Spaltenname As String, Wert As String)
            If Zeilennummer < 0 Then Exit Sub

            Dim schluessel = Zellschluessel(Zeilennummer, Spaltenname)

            If Sammlung.ContainsKey(schluessel) Then Sammlung.Remove(schluessel)
            ' Writing Nothing or "" removes the entry, so only non-empty values are ever stored.
            If Not Wert Is Nothing AndAlso Wert <> "" Then Sammlung.Add(schluessel, Wert)

        End Sub

#End Region

#Region "Eintragshilfen - mit Kommatastatur getarnter Punkt, Default-Texte - nur in Memo-Bearbeitung"

        '''<summary>Definiert eine Spalte als Text-Editor. Bei Bedarf kann die Höchstlänge vorgegeben werden (optional, 0 oder negativer Wert heisst undeklariert).</summary>
        Public Sub TexteditorAnlegen(Name As String, Optional Hoechstlaenge As Integer = 0)
            If Name Is Nothing OrElse Name.Trim() = "" Then Exit Sub

            Dim feld = New RepositoryItemTextEdit
            With feld
                .AutoHeight = False
                ' Zero or a negative value leaves the default maximum length.
                If Hoechstlaenge > 0 Then .MaxLength = Hoechstlaenge
            End With

            EditorAblegen(Name, feld)

        End Sub

        '''<summary>Definiert einen Spalteneditor als Zahleneditor.  Bei Bedarf kann die Anzahl nachgestellter Ziffern vorgegeben werden, für den Fall, dass der Nutzer einen Punkt tippt (optional, das Default ist 0 und bedeutet, es wird keine Dezimalstelle zugelassen).</summary>
        Public Sub ZahleneditorAnlegen(Name As String, Optional Nachkommastellen As Integer = 0)
            If Name Is Nothing OrElse Name.Trim() = "" Then Exit Sub

            Dim feld = New RepositoryItemTextEdit
            With feld
                .AutoHeight = False
                .Mask.MaskType = MaskType.Numeric
                If Nachkommastellen > 0 Then
                    ' "n" followed by the digit count allows that many decimals; for example, 2
                    ' gives "n2".
                    .Mask.EditMask = "n" & Nachkommastellen.ToString() 'n2 = Geldbetrag (2 decimals) 
                Else
                    ' With no decimals an integer mask is used, and the key handler below blocks
                    ' both separators.
                    .Mask.EditMask = "d"
                    AddHandler .KeyPress, AddressOf Ganzzahleditor_KeyPress
                End If
                ' Display formatting comes from the column, not from the edit mask.
                .Mask.UseMaskAsDisplayFormat = False
            End With

            EditorAblegen(Name, feld)

        End Sub

        Private Sub Ganzzahleditor_KeyPress(sender As Object, e As KeyPressEventArgs)
            ' Both comma and point are blocked, whatever the current culture's decimal separator
            ' is.
            If Not (e.KeyChar = "," OrElse e.KeyChar = ".") Then
                Exit Sub
            End If

            Dim baseEdit = TryCast(sender, DevExpress.XtraEditors.BaseEdit)
            If baseEdit Is Nothing Then Exit Sub

            ' The key is swallowed and a hint is shown on the editor instead.
            e.Handled = True
            baseEdit.ErrorText = ErlaubteZeichen.Hinweis(e.KeyChar, "0123456789-")
        End Sub


#End Region

    End Class

End Namespace
