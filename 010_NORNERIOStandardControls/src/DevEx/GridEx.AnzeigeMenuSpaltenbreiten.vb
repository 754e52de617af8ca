' Extends the grid control with its DevExpress-backed internals: cell display text, conversion
' between view row handles, data-source row indices and visible positions, field reads through the
' view or straight from the bound DataView, construction of the grid and its view, and column
' sizing. Display text flows from the view's CustomColumnDisplayText event through a formatting
' hook and then the ZelltextFormatieren event, whose text wins. Column sizing runs best fit, caps
' widths and then hands spare width to the distribution routines. _BreitenAutomatisch is raised
' around automatic resizes, and _AusdruecklicheBreiten holds one-shot widths that are applied
' after binding. Each leaf entry of the context menu built here routes to Menu_Clicked, which
' dispatches on the item's numeric Tag to filtering, sorting, copying, column renaming and column
' schema handling.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DateiSystem
Imports NORNERIO.Standard.RessourcenFiles


Namespace DevEx

    Partial Public Class GridEx
        Implements ISupportInitialize

#Region "Ereignisse von DevExpress"

        ''' <summary>
        ''' Runs for every cell the view is about to paint or measure. Two layers can replace the
        ''' default text. First, the cell-format hook may supply a value, which is formatted with
        ''' the column's display format. Then the ZelltextFormatieren handlers may set the text
        ''' directly. Because the second layer runs last, its text overrides the first.
        ''' </summary>
        Private Sub _ViewDev_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles _ViewDev.CustomColumnDisplayText

            ' Group rows and filter-editor texts are left to DevExpress, so only real data cells
            ' are customised.
            If e.Column Is Nothing Then Return
            If e.IsForGroupRow Then Return
            If e.IsForFilter Then Return

            Dim Zeile As Integer

            ' ListSourceRowIndex is the row's position in the bound list, not its view handle. It
            ' is negative for rows that have no source row, and those are skipped.
            Zeile = e.ListSourceRowIndex
            If Zeile < 0 Then Return

            Dim FF As ZellFormatEventArgs
            Dim MF As ZelltextEventArgs

            ' The lambda captures Zeile, so hook code can read any field of the same source row
            ' through DevFeldwertAusQuelle. The read-only flag is the inverse of the column's
            ' AllowEdit.
            FF = DevZellformatHolen(e.Column.FieldName, e.Column.ColumnType, Zeile, Function(Feldname As String) DevFeldwertAusQuelle(Zeile, Feldname), Not e.Column.OptionsColumn.AllowEdit, "CustomColumnDisplayText", Color.Empty, Color.Empty, FontStyle.Regular)
            ' Only a value the hook explicitly marked as set replaces the text. A hook that
            ' returns Nothing, or leaves AnzeigewertGesetzt false, keeps the DevExpress default.
            If FF IsNot Nothing AndAlso FF.AnzeigewertGesetzt Then e.DisplayText = DevAnzeigetextAusWert(FF.Anzeigewert, e.Column)

            ' The row index is handed over as a function rather than a value, so handlers get the
            ' same index that the field-reader lambda uses.
            MF = New ZelltextEventArgs(e.Column.FieldName, e.Value, Function(Feldname As String) DevFeldwertAusQuelle(Zeile, Feldname), Function() Zeile)
            Try
                ' Handler exceptions are logged and swallowed, so a faulty subscriber cannot break
                ' painting of the grid.
                RaiseEvent ZelltextFormatieren(MF)
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZelltextFormatieren (DevExpress): " & ex.Message)
            End Try

            If MF.AnzeigetextGesetzt Then e.DisplayText = MF.Anzeigetext

        End Sub

        ''' <summary>
        ''' Ermittelt den Anzeigetext eines Spaltenwerts aus dem Wert selbst.
        ''' </summary>
        ''' <param name="Wert">Datenwert</param>
        ''' <param name="Spalte">Zugehörige Datenspalte (liefert den Anzeigeformatstring).</param>
        ''' <returns>Mit dem Anzeigeformat der Spalte formatierter Wert, sonst der Wert als Text.</returns>
        Private Shared Function DevAnzeigetextAusWert(Wert As Object, Spalte As DevExpress.XtraGrid.Columns.GridColumn) As String

            ' A null or DBNull value always shows as an empty string, whatever format the column
            ' has.
            If Wert Is Nothing OrElse Wert Is DBNull.Value Then Return ""

            Dim Format As String
            Format = ""
            ' NZ turns a missing FormatString into "", so a column without a display format falls
            ' through to plain ToString.
            If Spalte IsNot Nothing AndAlso Spalte.DisplayFormat IsNot Nothing Then Format = clsFunctions.NZ(Spalte.DisplayFormat.FormatString, "").ToString

            If Format.Trim <> "" Then
                Try
                    ' The column format is wrapped into a composite placeholder. For example,
                    ' format "N2" becomes "{0:N2}", and 1234.5 then renders with two decimals in
                    ' the current culture. An invalid format throws here, the empty Catch swallows
                    ' it, and the value falls back to ToString below.
                    Return String.Format("{0:" & Format & "}", Wert)
                Catch
                End Try
            End If

            Return Wert.ToString

        End Function

#End Region

#Region "Wert anzeigen"

        ''' <summary>
        ''' Reads a cell by view row handle, which follows the view's current sorting and filtering.
        ''' The caller's field name is first mapped to the database field name, and an unknown field
        ''' is logged and yields Nothing instead of throwing.
        ''' </summary>
        Private Function DevFeldwert(Handle As Integer, Feldname As String) As Object

            If _ViewDev Is Nothing Then Return Nothing
            If Handle < 0 Then Return Nothing

            Dim FeldnameDB As String
            FeldnameDB = Column_DataBaseFieldName(Feldname)

            If DevSpalte(FeldnameDB) Is Nothing Then
                RaiseEvent AddTraceLog("Die Datenquelle des Grids kennt das Feld """ & Feldname & """ nicht.")
                Return Nothing
            End If

            Return _ViewDev.GetRowCellValue(Handle, FeldnameDB)

        End Function

        ''' <summary>
        ''' Reads a cell by data-source row index directly from the bound DataView, bypassing the
        ''' grid view. This is the reader used from the display-text event, where only
        ''' ListSourceRowIndex is known. Out-of-range indices and unknown columns return Nothing.
        ''' </summary>
        Private Function DevFeldwertAusQuelle(Zeilennummer As Integer, Feldname As String) As Object

            Dim Sicht As DataView

            Sicht = DevGebundeneSicht()
            If Sicht Is Nothing Then Return Nothing
            ' Valid indices run from 0 to Count-1. For example, with 10 rows in the view, index 10
            ' is rejected here.
            If Zeilennummer < 0 OrElse Not Zeilennummer < Sicht.Count Then Return Nothing

            Dim FeldnameDB As String
            FeldnameDB = Column_DataBaseFieldName(Feldname)
            If Sicht.Table Is Nothing OrElse Not Sicht.Table.Columns.Contains(FeldnameDB) Then Return Nothing

            Return Sicht.Item(Zeilennummer).Item(FeldnameDB)

        End Function

#End Region

        ''' <summary>
        ''' Returns the handle of the Nummer-th selected row, or -1 when there is no view, the
        ''' position is out of range, or the entry is a negative (group) handle. Callers therefore
        ''' only ever get data-row handles or -1.
        ''' </summary>
        Private Function DevAusgewaehlterGriff(Nummer As Integer) As Integer

            If _ViewDev Is Nothing Then Return -1
            If Nummer < 0 Then Return -1

            Dim A() As Integer
            A = _ViewDev.GetSelectedRows
            If A Is Nothing OrElse Not Nummer < A.Length Then Return -1
            If A(Nummer) < 0 Then Return -1

            Return A(Nummer)

        End Function

        ''' <summary>
        ''' Maps a view handle to its data-source row index. Returns -1 for a missing view or a
        ''' negative handle, so group rows never map to a source row.
        ''' </summary>
        Private Function HandleZuZeilennummer(Handle As Integer) As Integer

            If _ViewDev Is Nothing Then Return -1
            If Handle < 0 Then Return -1

            Return _ViewDev.GetDataSourceRowIndex(Handle)

        End Function

        ''' <summary>
        ''' The inverse mapping uses Integer.MinValue, not -1, as its failure value, because -1 can
        ''' itself be a valid group-row handle. Callers must test for Integer.MinValue.
        ''' </summary>
        Private Function ZeilennummerZuHandle(Zeilennummer As Integer) As Integer

            If _ViewDev Is Nothing Then Return Integer.MinValue
            If Zeilennummer < 0 Then Return Integer.MinValue

            Return _ViewDev.GetRowHandle(Zeilennummer)

        End Function

        ''' <summary>
        ''' Converts a position counted over visible data rows only (group rows excluded) into a row
        ''' handle. Integer.MinValue means no such row.
        ''' </summary>
        Private Function DevGriffAusGefilterter(GefilterteNummer As Integer) As Integer

            If _ViewDev Is Nothing Then Return Integer.MinValue
            If GefilterteNummer < 0 Then Return Integer.MinValue

            ' ohne Gruppierung entspricht die gefilterte Nummer direkt dem sichtbaren Zeilenindex
            If _ViewDev.GroupCount = 0 Then
                ' Without grouping, the visible data rows are numbered 0 to DataRowCount-1, so any
                ' larger position has no row.
                If GefilterteNummer >= _ViewDev.DataRowCount Then Return Integer.MinValue
                Return _ViewDev.GetVisibleRowHandle(GefilterteNummer)
            End If

            ' bei Gruppierung gibt die Datenrow-Anzahl nicht die Anzahl der sichtbaren Zeilen
            ' an, so dass die sichtbaren Zeilen abgezählt werden müssen
            Dim Griff As Integer
            Dim Zaehler As Integer
            Dim Nummer As Integer
            Nummer = 0
            Zaehler = 0
            ' Walks the visible rows until GetVisibleRowHandle returns the invalid handle past the
            ' end. For example, with visible handles -1, 5, 3, -2, 7, position 2 skips both group
            ' rows and returns 7.
            Do
                Griff = _ViewDev.GetVisibleRowHandle(Zaehler)
                If Griff = Integer.MinValue Then Exit Do
                ' eine Griffnummer kleiner 0 ist eine Gruppenzeile
                If Griff >= 0 Then
                    If Nummer = GefilterteNummer Then Return Griff
                    Nummer += 1
                End If
                Zaehler += 1
            Loop

            Return Integer.MinValue

        End Function

        ''' <summary>
        ''' Counts how many rows, starting at the top visible row, are shown in the grid's client
        ''' area. Counting stops at the first row that is fully hidden or past the end. A missing
        ''' view counts as 0.
        ''' </summary>
        Private Function DevZeilenImBild() As Integer

            If _ViewDev Is Nothing Then Return 0

            Dim Nummer As Integer
            Dim Zaehler As Integer
            Dim Griff As Integer

            Nummer = 0
            Zaehler = _ViewDev.TopRowIndex
            Do
                Griff = _ViewDev.GetVisibleRowHandle(Zaehler)
                If Griff = Integer.MinValue Then Exit Do
                ' Partially visible rows count as shown. Only the Hidden state ends the count.
                If _ViewDev.IsRowVisible(Griff) = DevExpress.XtraGrid.Views.Grid.RowVisibleState.Hidden Then Exit Do
                Nummer += 1
                Zaehler += 1
            Loop

            Return Nummer

        End Function

        ''' <summary>
        ''' Records the field names of all view columns. The list is cleared first, so without a
        ''' view it stays empty instead of keeping stale names.
        ''' </summary>
        Private Sub DevSpaltenSchnappschuss()

            _DataBaseColumns.Clear()

            If _ViewDev Is Nothing Then Return

            For Each Spalte As DevExpress.XtraGrid.Columns.GridColumn In _ViewDev.Columns
                _DataBaseColumns.Add(Spalte.FieldName)
            Next

        End Sub

        ''' <summary>
        ''' Finds the DataView behind the grid for index-based reads. A bound DataTable yields its
        ''' DefaultView. A BindingSource yields its List, which is a DataView when it wraps a table.
        ''' Any other data source gives Nothing.
        ''' </summary>
        Private Function DevGebundeneSicht() As System.Data.DataView

            If _GridDev Is Nothing Then Return Nothing

            Dim S As System.Data.DataView
            Dim T As System.Data.DataTable
            Dim B As System.Windows.Forms.BindingSource

            S = TryCast(_GridDev.DataSource, DataView)
            If S IsNot Nothing Then Return S

            T = TryCast(_GridDev.DataSource, DataTable)
            If T IsNot Nothing Then Return T.DefaultView

            B = TryCast(_GridDev.DataSource, BindingSource)
            If B IsNot Nothing Then Return TryCast(B.List, DataView)

            Return Nothing

        End Function

        ''' <summary>
        ''' Ermittelt die Datentabelle, die an die DevEx-View gebunden ist
        ''' </summary>
        ''' <returns>Quelltabelle</returns>
        ''' <remarks>Wenn eine Sicht als Datenquelle gebunden ist, wird die
        ''' Tabelle zurückgegeben, die in der Sicht enthalten ist.</remarks>
        Private Function DevQuelltabelle() As System.Data.DataTable

            ' Resolves the DataTable behind the grid. The check order mirrors DevGebundeneSicht,
            ' but a BindingSource only counts when its DataSource is itself a DataTable. A
            ' BindingSource over a DataView therefore returns Nothing here.
            If _GridDev Is Nothing Then Return Nothing

            Dim T As System.Data.DataTable
            Dim S As System.Data.DataView
            Dim B As System.Windows.Forms.BindingSource

            T = TryCast(_GridDev.DataSource, DataTable)
            If T IsNot Nothing Then Return T

            S = TryCast(_GridDev.DataSource, DataView)
            If S IsNot Nothing Then Return S.Table

            B = TryCast(_GridDev.DataSource, BindingSource)
            If B IsNot Nothing Then
                T = TryCast(B.DataSource, DataTable)
                If T IsNot Nothing Then Return T
            End If

            Return Nothing

        End Function

        ''' <summary>
        ''' Builds the grid control and its single main view in code. BeginInit on both objects
        ''' suspends their initialisation until all links and options are in place. EndInit is then
        ''' called in reverse order, view before grid, which closes the pairs like nested brackets.
        ''' </summary>
        Private Sub DevExpressAufbauen()

            _GridDev = New DevExpress.XtraGrid.GridControl
            _ViewDev = New DevExpress.XtraGrid.Views.Grid.GridView

            ' diese Eigenschaften werden in dieser Reihenfolge gesetzt
            CType(_GridDev, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(_ViewDev, System.ComponentModel.ISupportInitialize).BeginInit()
            ' MainView, the view collection and the view's GridControl back-reference are all set,
            ' so the grid and its view refer to each other in both directions.
            _GridDev.MainView = _ViewDev
            _GridDev.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {_ViewDev})
            _ViewDev.GridControl = _GridDev

            _GridDev.Dock = DockStyle.Fill
            _GridDev.TabIndex = 0
            _GridDev.UseDirectXPaint = DevExpress.Utils.DefaultBoolean.False

            With _ViewDev
                .OptionsView.ShowGroupPanel = False     ' keine Gruppen
                .OptionsView.ShowIndicator = False ' keine grauen Zeilenindikatoren am linken Rand
                .OptionsView.ColumnAutoWidth = False    ' Spalten werden nicht automatisch auf die Breite des Grids gezogen
                .OptionsBehavior.Editable = False       ' fängt Fehler von unerwartetem Editieren ab
                .OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways ' Editor-Schaltflächen immer anzeigen
                .OptionsSelection.MultiSelect = False   ' keine Mehrfachselektionen erlauben
                .OptionsSelection.EnableAppearanceFocusedCell = False   ' die fokussierte Zelle nicht gesondert hervorheben
                .FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None  ' kein Fokusrahmen
                .OptionsMenu.EnableColumnMenu = False   ' kein Spalten-,
                .OptionsMenu.EnableFooterMenu = False   ' und kein Footermenue anzeigen
            End With

            DevRahmenAnwenden()

            ' Adding the grid to this control's Controls collection is what puts it on screen.
            ' Dock Fill makes it take the whole client area.
            Me.Controls.Add(_GridDev)

            CType(_ViewDev, System.ComponentModel.ISupportInitialize).EndInit()
            CType(_GridDev, System.ComponentModel.ISupportInitialize).EndInit()

            ' nach dem Hinzufügen zur Control-Hierarchie erneut anwenden
            DevRahmenAnwenden()
            ' Font, zebra striping and grid lines are applied only after EndInit, so that they are
            ' not reset by the end of initialisation.
            DevSchriftAnwenden()
            DevZebraAnwenden()
            DevGitterlinienAnwenden()

        End Sub

#Region "Aufräumen"

        ''' <summary>
        ''' The selection timer is stopped before it is disposed, so no further Tick can reach this
        ''' control during teardown. Setting the field to Nothing marks it as released.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                If _TimerSelction IsNot Nothing Then
                    _TimerSelction.Stop()
                    _TimerSelction.Dispose()
                    _TimerSelction = Nothing
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Kontextmenü"

        ''' <summary>
        ''' Builds a fresh popup menu each time it is called. Entries appear in the order of these
        ''' calls, and separators and the schema submenu are placed between the groups in that same
        ''' order.
        ''' </summary>
        Private Sub CreateContextMenu()

            ' nur das Verzeichnis leeren, DXPopupMenu bemängelt sonst, dass Einträge noch einem Elternmenü angehören
            _MenuHelfer.Verzeichnis_Leeren()

            ' A new DXPopupMenu is created instead of reusing the old one, because the helper's
            ' directory was only emptied and not the previous menu.
            _ContextMenuInt = New DevExpress.Utils.Menu.DXPopupMenu(Nothing)

            _MenuHelfer.HakenAnlegen(_ContextMenuInt, cCMenu_List_FilterBarEnabled, "Filterzeile anzeigen", Ressources.GetImage(eIcons16.Filter), "Filterzeile anzeigen", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(cCMenu_List_FilterBarEnabled_Seperator)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_Items_AddToQuery, "Auswahlbasierter Filter", Ressources.GetImage(eIcons16.FilterBySelection), "Auswahlbasierter Filter", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_Items_ClearQuery, "Spaltenfilter entfernen", Ressources.GetImage(eIcons16.FilterDelete), "Spaltenfilter entfernen", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_Items_ClearAllQuery, "Alle Filter entfernen", Ressources.GetImage(eIcons16.FilterDelete), "Alle Filter entfernen", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(cCMenu_List_Items_Query_Seperator)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_Items_Copy, "Kopieren", Ressources.GetImage(eIcons16.Copy), "Kopieren", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_Sort_ASC, "Aufsteigend sortieren", Ressources.GetImage(eIcons16.SortASC), "Aufsteigend sortieren", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_Sort_DESC, "Absteigend sortieren", Ressources.GetImage(eIcons16.SortDESC), "Absteigend sortieren", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(cCMenu_List_Sort_Seperator)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_RenameColumn, "Spalte umbenennen", Nothing, "Spalte umbenennen", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_RemoveColumn, "Spalte ausblenden", Nothing, "Spalte ausblenden", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(cCMenu_List_RemoveColumn_Seperator)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_ShowColumnSelector, "Spaltenkonfiguration", Ressources.GetImage(eIcons16.Table_Column_Edit), "Spaltenauswahl anpassen", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(_ContextMenuInt, cCMenu_List_SetColumnWidths, "Spaltenbreiten anpassen", Ressources.GetImage(eIcons16.Table_Width), "Spaltenbreiten anpassen", AddressOf Menu_Clicked)
            Dim SubMenu As DevExpress.Utils.Menu.DXSubMenuItem
            SubMenu = _MenuHelfer.UntermenuAnlegen(_ContextMenuInt, cCMenu_List_ColumnSchema, "Benutzerschemas", Nothing)
            ' The three schema entries hang under the submenu, not under the top-level menu, so
            ' they are reached through "Benutzerschemas".
            _MenuHelfer.EintragAnlegen(SubMenu, cCMenu_List_ColumnSchemaLoad, "Spaltenkonfiguration laden", Ressources.GetImage(eIcons16.FileOpen), "Spaltenkonfiguration laden", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(SubMenu, cCMenu_List_ColumnSchemaSave, "Spaltenkonfiguration speichern", Ressources.GetImage(eIcons16.Save), "Spaltenkonfiguration speichern", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(SubMenu, cCMenu_List_ColumnSchemaDelete, "Spaltenkonfiguration löschen", Ressources.GetImage(eIcons16.Delete), "Spaltenkonfiguration löschen", AddressOf Menu_Clicked)

        End Sub

#End Region

#Region "Spaltenbreiten"

        ''' <summary>
        ''' Explicit user-requested resize. Unlike SpaltenbreitenAutomatischAnpassen, it ignores an
        ''' already saved user layout and does not raise _BreitenAutomatisch. The result is then
        ''' stored as the new column layout.
        ''' </summary>
        Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, Optional BeginUpdate As Boolean = True)

            If _ViewDev Is Nothing Then Return

            DevSpaltenbreitenNachInhalt(MaxColumnWidth)
            DevSpaltenlayoutSpeichern()

        End Sub

        ''' <summary>
        ''' Passt die Spaltenbreiten anhand ihrer Daten an.
        ''' </summary>
        Private Sub BreitenNachBindungAnpassen()

            ' Runs after data binding. It is skipped when automatic widths are off, when there are
            ' no columns, or when the fill mode is Verteilt, since that mode distributes widths
            ' itself.
            If Not AutomatischeSpaltenbreiten Then Return
            If _ViewDev Is Nothing OrElse _ViewDev.Columns.Count = 0 Then Return
            If BreiteAusfuellen = eBreiteAusfuellen.Verteilt Then Return

            ' Spaltenbreiten setzen
            Dim MaxBestFitRows As Integer
            MaxBestFitRows = _ViewDev.OptionsView.BestFitMaxRowCount
            ' BestFitMaxRowCount limits how many rows BestFitColumns measures. The limit is
            ' lowered to cAutomatischMaxZeilen for this pass only, and the Finally block restores
            ' the caller's value even if sizing throws.
            _ViewDev.OptionsView.BestFitMaxRowCount = cAutomatischMaxZeilen
            Try

                ' Best fit uses a 400-pixel cap here. It may return without resizing when a user
                ' layout has already been saved.
                SpaltenbreitenAutomatischAnpassen(400)

                ' Widths set explicitly beforehand override the best-fit result for their columns.
                ' Keys with no matching column are ignored.
                For Each KV In _AusdruecklicheBreiten
                    Dim Spalte As DevExpress.XtraGrid.Columns.GridColumn
                    Spalte = DevSpalte(KV.Key)
                    If Spalte IsNot Nothing AndAlso Spalte.Width <> KV.Value Then Spalte.Width = KV.Value
                Next

            Finally
                ' Explicit widths are one-shot: they are cleared in Finally, so the next binding
                ' starts with none.
                _AusdruecklicheBreiten.Clear()
                _ViewDev.OptionsView.BestFitMaxRowCount = MaxBestFitRows
            End Try

            ' Freiraum auf alle Spalten verteilen
            DevFuellgewichteAnwenden()

        End Sub


        ''' <summary>
        ''' Die Spaltenbreite wird automatisch nach Inhalt angepasst
        ''' </summary>
        ''' <param name="MaxColumnWidth">Obergrenze der Spaltenbreite in Pixeln.</param>
        Public Sub SpaltenbreitenAutomatischAnpassen(MaxColumnWidth As Integer)
            ' Automatic best fit. _BreitenAutomatisch is raised for the duration of the resize,
            ' and the Finally block resets it even when sizing fails.
            If _ViewDev Is Nothing Then Return

            ' Wenn der Anwender das Layout bereits angepasst hat, nicht noch einmal Breiten anpassen
            If DevAnwenderlayoutGespeichert() Then Return
            _BreitenAutomatisch = True
            Try
                DevSpaltenbreitenNachInhalt(MaxColumnWidth)
            Finally
                _BreitenAutomatisch = False
            End Try

        End Sub

        ''' <summary>
        ''' Requires a non-null _ViewDev, which both callers check. Measures the visible columns,
        ''' caps them, then spreads the remaining width. The fill state in _AufgefuellteSpalte and
        ''' _AufgefuelltUm is reset first, so a column widened by an earlier distribution is not
        ''' counted as widened again.
        ''' </summary>
        Private Sub DevSpaltenbreitenNachInhalt(MaxColumnWidth As Integer)

            Dim Spalte As DevExpress.XtraGrid.Columns.GridColumn
            _AufgefuellteSpalte = Nothing
            _AufgefuelltUm = 0

            ' das Grid hat keine Zeilen
            If _ViewDev.RowCount = 0 Then
                For Each Spalte In DevSichtbareSpalten()
                    Spalte.Width = Spalte.MinWidth
                Next
            End If

            ' Sichtbare Spalten optimieren
            _ViewDev.BestFitColumns()

            ' die Spaltenbreite darf MaxColumnWidth Pixel nicht übertreffen
            If MaxColumnWidth > 0 Then
                For Each Spalte In DevSichtbareSpalten()
                    If Spalte.Width > MaxColumnWidth Then Spalte.Width = MaxColumnWidth
                Next
            End If

            ' den Freiraum verteilen
            DevRestbreiteVerteilen(True)

        End Sub

        ''' <summary>
        ''' Verbreitert die sichtbaren Spalten so weit, dass ihre Spaltenköpfe vollständig lesbar sind.
        ''' </summary>
        ''' <remarks>
        ''' Sind Füllgewichte gesetzt, werden stattdessen die Mindestbreiten der gewichteten Spalten angepasst.
        ''' </remarks>
        Public Sub SpaltenkoepfeLesbarMachen()

            Dim Spalte As DevExpress.XtraGrid.Columns.GridColumn
            Dim MaxColumnWidth As Integer

            If _ViewDev Is Nothing OrElse _GridDev Is Nothing Then Return

            ' wenn der Anwender das Layout bereits angepasst hat, die Breiten nicht verändern
            If BreiteAusfuellen <> eBreiteAusfuellen.Verteilt Then
                If DevAnwenderlayoutGespeichert() Then Return
            End If

            ' With fill weights present, only columns that have a positive weight are touched.
            ' Their minimum width is raised to the header width, and the weights are then
            ' reapplied so the distribution respects the new minimums.
            If _DevFuellgewichte.Count > 0 Then
                For Each Spalte In DevSichtbareSpalten()
                    If Not DevFuellgewicht(Spalte.FieldName) > 0 Then Continue For
                    MaxColumnWidth = DevKopfbreite(Spalte)
                    If MindestbreiteFuerGewicht(Spalte.FieldName) < MaxColumnWidth Then MinimumColumnWidths_Set(Spalte.FieldName, MaxColumnWidth)
                Next
                DevFuellgewichteAnwenden()

            Else
                _BreitenAutomatisch = True
                _ViewDev.BeginUpdate()
                Try
                    For Each Spalte In DevSichtbareSpalten()
                        ' MaxColumnWidth is reused here as the width the header text needs, not as
                        ' an upper limit.
                        MaxColumnWidth = DevKopfbreite(Spalte)
                        If BreiteAusfuellen = eBreiteAusfuellen.Verteilt Then
                            If (Spalte.MinWidth < MaxColumnWidth) Then Spalte.MinWidth = MaxColumnWidth
                        Else
                            ' Widths only grow, never shrink. For example, with a header needing
                            ' 85 pixels, a 60-pixel column becomes 85 wide, and a 120-pixel column
                            ' stays as it is.
                            If (Spalte.Width < MaxColumnWidth) Then Spalte.Width = MaxColumnWidth
                        End If
                    Next
                Finally
                    _ViewDev.EndUpdate()
                    _BreitenAutomatisch = False
                End Try

                ' Spare width is redistributed only when fixed widths were changed above. In
                ' Verteilt mode only minimums changed, and that mode handles the distribution
                ' itself.
                If BreiteAusfuellen <> eBreiteAusfuellen.Verteilt Then DevRestbreiteVerteilen(False)
            End If

        End Sub

        ''' <summary>
        ''' Overload that ignores the row-range arguments and performs the full resize with layout
        ''' saving.
        ''' </summary>
        Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, top_rowIndex As Integer, bottom_rowindex As Integer)

            SetColumnWidthsResizeToFit(MaxColumnWidth, True)

        End Sub

#End Region

#Region "Menü anzeigen Clicked"

        ''' <summary>
        ''' Dispatches a context-menu click by the clicked item's Tag. Senders that are not
        ''' DXMenuItem, and tags that are not numeric, are ignored.
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs)

            Dim Tag As Object = Nothing
            Dim MyMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
            If MyMenuItem IsNot Nothing Then Tag = MyMenuItem.Tag
            If Not clsGlobalFunctions.IsNumber(Tag) Then Return

            Select Case CInt(Tag)

                Case 10006 ' Spaltenauswahl
                    ' Column selection either uses the built-in dialog or leaves the whole job to
                    ' event subscribers, depending on IsUseInternColumnSelection.
                    If IsUseInternColumnSelection Then
                        ShowColumnSelectorIntern()
                    Else
                        RaiseEvent ShowColumnSelector()
                    End If

                Case 10019 ' Spaltenbreiten anpassen
                    ' The menu-triggered resize uses a 600-pixel cap, while the automatic pass
                    ' after binding uses 400.
                    SetColumnWidthsResizeToFit(600, True)

                Case 10004 ' Spalte ausblenden
                    Dim Spaltenname As String
                    ' Column-related actions resolve the column from the position recorded when
                    ' the context menu was opened, not from the current focus.
                    Spaltenname = SpaltennameAnPosition(LastContextMenuColIndex)
                    If IsUseInternColumnRemove Then
                        RemoveColumnIntern(Spaltenname)
                    Else
                        RaiseEvent RemoveColumn(Spaltenname)
                    End If

                Case 10020 ' Spalte umbenennen
                    Dim Spaltenname As String
                    Spaltenname = SpaltennameAnPosition(LastContextMenuColIndex)
                    RenameColumn(Spaltenname)

                Case 10001 ' aufsteigend sortieren
                    Dim Spaltenname As String
                    Spaltenname = SpaltennameAnPosition(LastContextMenuColIndex)
                    ' The second SortColumn argument means descending: the ascending entry passes
                    ' False and the descending entry passes True.
                    SortColumn(Spaltenname, False)

                Case 10002 ' absteigend sortieren
                    Dim Spaltenname As String
                    Spaltenname = SpaltennameAnPosition(LastContextMenuColIndex)
                    SortColumn(Spaltenname, True)

                Case 10008 ' Filterzeile anzeigen
                    IsShowFilterBar = Not IsShowFilterBar

                Case 10011 ' Kopieren
                    Clipboard.Clear()
                    ' The clipboard is cleared first, so it always ends up holding exactly this
                    ' text. A missing cell value is copied as an empty string.
                    Clipboard.SetData(DataFormats.StringFormat, If(_LastContextMenuValue, ""))

                Case 10010 ' auswahlbasierter Filter
                    Dim Spaltenname As String
                    Spaltenname = SpaltennameAnPosition(_LastContextMenuColIndex)
                    SetFilterBarValue(Spaltenname, _LastContextMenuValue)

                Case 10013 ' alle Filter entfernen
                    ClearFilterBarValues()

                Case 10012 ' Spaltenfilter entfernen
                    Dim Spaltenname As String = SpaltennameAnPosition(_LastContextMenuColIndex)
                    RemoveFilterBarValue(Spaltenname)

                Case 10018 ' Spaltenkonfiguration löschen
                    ColumnSchemaDelete()

                Case 10017 ' Spaltenkonfiguration laden
                    ColumnSchemaLoad()

                Case 10016 ' Spaltenkonfiguration speichern
                    ColumnSchemaSave()

            End Select
        End Sub

        ''' <summary>
        ''' Lets the user enter a new caption for a column and stores it in the settings under
        ''' AppTitle and RegistryName. Returns False without doing anything when either name is
        ''' blank or the dialog is not confirmed, and True once the caption has been saved.
        ''' </summary>
        Public Function RenameColumn(ColumnName As String) As Boolean

            Dim Val As String
            Dim Inhalt As String
            Dim Neu As Boolean
            Dim T As Hashtable
            Dim Spalte As DevExpress.XtraGrid.Columns.GridColumn

            Neu = False
            If AppTitle.Trim = "" Then Return False
            If RegistryName.Trim = "" Then Return False

            Using Fenster As New frmInput
                With Fenster
                    .Title = AppTitle
                    .HeaderText = "Listenspalte umbenennen"
                    .Caption = "Bitte geben Sie eine Bezeichnung für die Listenspalte an."
                    .IsShowCaption = True
                    .Value = GetColumnHeaderText(ColumnName, "")
                End With
                If Fenster.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False

                Inhalt = CStr(Fenster.Value)
            End Using

            ' Captions are kept as one serialised string under the "ColumnsCaptions" key. It is
            ' read, changed as a Hashtable, and written back whole.
            Val = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), "")

            T = StringToHashTable(Val, False)

            ' Wenn die Spalte bereits existiert, ihren bisherigen Text ersetzen oder löschen
            For Each KeyName As String In T.Keys
                ' Keys are matched trimmed and case-insensitively, so "Name " and "NAME" count as
                ' the same column. An empty input removes the stored caption instead of saving a
                ' blank one.
                If KeyName.Trim.ToUpper = ColumnName.Trim.ToUpper() Then
                    If Not Inhalt.Trim = "" Then
                        T(KeyName) = Inhalt.Trim
                        Neu = True
                    Else
                        T.Remove(KeyName)
                        Neu = True
                    End If
                    ' The loop is left right after the change, so the Hashtable is not enumerated
                    ' again after it has been modified.
                    Exit For
                End If
            Next

            ' wenn die Spalte noch nicht existiert hat, sie mit ihrem neuen Text anlegen
            If Not Neu Then T.Add(ColumnName.Trim.ToUpper, Inhalt.Trim)

            Val = HashtableToString(T)

            ' Zielinhalt neu eintragen
            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), Val)
            ' The in-memory caption cache is reloaded from the settings just written, so it
            ' matches the stored state before the caption is shown.
            SetColumnCaptionsUser()

            ' Spaltentext übertragen
            Spalte = DevSpalte(ColumnName)
            If Spalte IsNot Nothing Then Spalte.Caption = Inhalt.Trim

            Return True

        End Function

        ''' <summary>
        ''' Refreshes _ColumnCaptionsUser from the stored "ColumnsCaptions" string, normalising keys
        ''' to trimmed uppercase. With blank AppTitle or RegistryName the cache is left unchanged.
        ''' </summary>
        Private Sub SetColumnCaptionsUser()

            Dim STG As String
            Dim T As Hashtable

            If AppTitle.Trim = "" Then Return
            If RegistryName.Trim = "" Then Return

            ' Inhalt aus Registry holen
            STG = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), "")

            ' Konvertieren
            T = StringToHashTable(STG, False)

            _ColumnCaptionsUser.Clear()
            For Each Item As String In T.Keys
                _ColumnCaptionsUser.Add(Item.Trim.ToUpper, CStr(T(Item)))
            Next

        End Sub

        ''' <summary>
        ''' Subscribers to DeleteColumnSchema get the first chance to handle deletion. Setting
        ''' Handled to True suppresses the built-in selection dialog.
        ''' </summary>
        Public Sub ColumnSchemaDelete()

            Dim Handled As Boolean
            Dim Schemas As List(Of String)

            Handled = False
            RaiseEvent DeleteColumnSchema(Handled)
            If Handled Then Return

            Schemas = GetColumnSchemas()
            ' With no stored schemas, a warning is shown instead of an empty selection list.
            If Schemas.Count = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, _
                                           "Keine Spaltenkonfigurationen vorhanden", _
                                           "Es wurden bisher keine Spaltenkonfigurationen gespeichert.", _
                                           AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End If

            Using Fenster As New frmInputItem
                With Fenster
                    .Title = AppTitle
                    .HeaderText = "Spaltenkonfigurationen löschen"
                    .Caption = "Bitte wählen Sie eine Spaltenkonfiguration aus."
                End With
                With Fenster
                    .IsDropDownList = True
                    .ClearItems()
                    ' A placeholder entry is added first and preselected, so the dialog opens
                    ' without a schema chosen.
                    .AddItem("- keine Auswahl -", Nothing)
                    For Each Schema As String In GetColumnSchemas()
                        .AddItem(Schema, Nothing)
                    Next
                    .Value = "- keine Auswahl -"
                End With
                ' Cancelling the dialog deletes nothing. Only a confirmed choice reaches
                ' DeleteColumnSchemaIntern.
                If Fenster.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return

                DeleteColumnSchemaIntern(Fenster.Value)
            End Using

        End Sub

        ''' <summary>
        ''' Mirrors ColumnSchemaDelete: LoadColumnSchema subscribers can take over loading,
        ''' otherwise the user picks a stored schema from the list.
        ''' </summary>
        Public Sub ColumnSchemaLoad()

            Dim Handled As Boolean
            Dim Schemas As List(Of String)

            Handled = False
            RaiseEvent LoadColumnSchema(Handled)
            If Handled Then Return

            Schemas = GetColumnSchemas()
            If Schemas.Count = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Keine Spaltenkonfigurationen vorhanden",
                                           "Es wurden bisher keine Spaltenkonfigurationen gespeichert.",
                                           AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End If

            Using Fenster As New frmInputItem
                With Fenster
                    .Title = AppTitle
                    .HeaderText = "Spaltenkonfigurationen laden"
                    .Caption = "Bitte wählen Sie eine Spaltenkonfiguration aus."
                End With
                With Fenster
                    .IsDropDownList = True
                    .ClearItems()
                    .AddItem("- keine Auswahl -", Nothing)
                    For Each Schema As String In GetColumnSchemas()
                        .AddItem(Schema, Nothing)
                    Next
                    .Value = "- keine Auswahl -"
                End With
                ' Cancelling leaves the current column layout unchanged. Only a confirmed choice
                ' is passed to LoadColumnSchemaIntern.
                If Fenster.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return

                LoadColumnSchemaIntern(Fenster.Value)
            End Using

        End Sub

#End Region

    End Class

End Namespace
