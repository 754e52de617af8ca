' Extends the DevExpress-based grid control with column-schema saving, column filters, mouse
' handling, custom cell drawing and editing hooks, all working on _GridDev and its view _ViewDev.
' A right-button MouseDown records the hit row, column and value in the _LastContextMenu fields,
' and MouseUp reads them to choose between the internal header menu and ContextMenuDev. Cell
' drawing and editor opening ask the host through events (ZelleFormatieren, BearbeitungBeginnt,
' ZellEditorGesucht, ZelleAnlaufbarGesucht), and exceptions from these handlers are logged through
' AddTraceLog rather than passed on. ProcessCmdKey stores the Tab direction in _TabRichtung, which
' FocusedColumnChanged consumes to step over locked cells. _RestbreiteLaeuft and _FokusLaeuft
' guard against re-entry while widths or focus are being changed.
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.frmInputItem
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevEx
    Partial Public Class GridEx
        Inherits ctlBase
        Implements ISupportInitialize

#Region "Declarations"

        ' interne Kontrollvariablen

#End Region '########################################################################

#Region "Grundschnittstelle"
        ''' <summary>
        ''' Saves the current column layout under a name the user chooses. NoDialog starts False; if
        ''' it is True after SaveColumnSchema, no dialog is shown and nothing is saved here.
        ''' </summary>
        Public Sub ColumnSchemaSave()
            Dim SchemaName As String
            Dim NoDialog As Boolean

            RaiseEvent SaveColumnSchema(NoDialog)
            If NoDialog Then Exit Sub

            ' The input box lists the existing schema names as suggestions, but IsDropDownList is
            ' False, so the user may also type a new name.
            Using myInputBox = New frmInputItem
                With myInputBox
                    .Title = AppTitle
                    .HeaderText = "Spaltenkonfigurationen speichern"
                    .Caption = "Bitte geben Sie eine Bezeichnung für die Spaltenkonfiguration an."
                End With
                With myInputBox
                    .IsDropDownList = False
                    .ClearItems()
                    For Each Col In GetColumnSchemas()
                        .AddItem(Col, Nothing)
                    Next
                    .Value = ""
                End With
                If myInputBox.ShowDialog(Me) = DialogResult.OK Then
                    SchemaName = myInputBox.Value
                    ' A name that is empty or only whitespace ends the method without saving. Any
                    ' other name, including one picked from the list, goes to
                    ' SaveColumnSchemaIntern as entered.
                    If SchemaName.Trim = "" Then Exit Sub
                    SaveColumnSchemaIntern(SchemaName)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' hiermit kann ein Wert vorgelegt werden, der als Filter auf die Spalte angewendet wird.
        ''' </summary>
        Public Sub SetFilterBarValue(ColumnName As String, Value As String)
            Dim Col As GridColumn

            ' Unknown column names are ignored, and in that case FilterBarValuesChanged is not
            ' raised.
            Col = DevSpalte(ColumnName)
            If Col Is Nothing Then Exit Sub
            ' Replaces any filter already on this column with a single equality test of FieldName
            ' against Value.
            Col.FilterInfo = New ColumnFilterInfo(New BinaryOperator(Col.FieldName, Value, BinaryOperatorType.Equal))
            RaiseEvent FilterBarValuesChanged()
        End Sub

        Public Sub RemoveFilterBarValue(ColumnName As String)
            Dim Col As GridColumn

            Col = DevSpalte(ColumnName)
            If Col IsNot Nothing Then Col.ClearFilter()
            ' Unlike SetFilterBarValue, the event is raised even when the column name was not
            ' found.
            RaiseEvent FilterBarValuesChanged()
        End Sub

        Public Sub ClearFilterBarValues()
            ' Removes the filters of all columns at once. The event fires even when there is no
            ' view.
            If _ViewDev IsNot Nothing Then _ViewDev.ClearColumnsFilter()
            RaiseEvent FilterBarValuesChanged()
        End Sub

        ''' <summary>
        ''' frei definier- und aussetzbarer Filter der ganzen Liste.
        ''' </summary>
        Public Property FilterZeile As String
            Get
                ' Without a view the filter reads as an empty string, and setting it does nothing.
                If _ViewDev Is Nothing Then Return ""
                Return _ViewDev.ActiveFilterString
            End Get
            Set(value As String)
                If _ViewDev Is Nothing Then Exit Property
                Try
                    _ViewDev.ActiveFilterString = value
                Catch ex As Exception
                    ' A filter string the view rejects raises an exception here; it is logged
                    ' instead of reaching the caller.
                    RaiseEvent AddTraceLog("FilterZeile: " & ex.Message)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The popup shown on right-click over data rows or empty grid area (see GridDev_MouseUp).
        ''' The header area uses the internal menu instead.
        ''' </summary>
        Public Property ContextMenuDev() As DXPopupMenu
            Get
                Return _ContextMenuDev
            End Get
            Set(value As DXPopupMenu)
                _ContextMenuDev = value
            End Set
        End Property

        ''' <summary>
        ''' Records where a right-click landed so that GridDev_MouseUp and menu handlers can act on
        ''' it. Row index encoding: -1 means the column header panel, -99 means outside any data
        ''' row, and otherwise it is the row number from HandleZuZeilennummer.
        ''' </summary>
        Private Sub GridDev_MouseDown(sender As Object, e As MouseEventArgs) Handles _GridDev.MouseDown
            Dim GridHitinfo As GridHitInfo
            Dim rawValue As Object

            ' Marks a left click as a user gesture; GridDev_MouseUp clears the flag again.
            If e.Button = MouseButtons.Left Then _AnwenderGeste = True
            RaiseEvent MausTasteGedrueckt(e)

            If e.Button <> MouseButtons.Right Then Exit Sub
            If _ViewDev Is Nothing Then Exit Sub
            GridHitinfo = _ViewDev.CalcHitInfo(e.Location)


            ' In the header panel only the column is recorded; there is no row and no value.
            If GridHitinfo.InColumnPanel Then
                ' RowIndex
                _LastContextMenuRowIndex = -1
                ' ColumnIndex
                If GridHitinfo.Column Is Nothing Then
                    _LastContextMenuColIndex = -1
                Else
                    _LastContextMenuColIndex = GridHitinfo.Column.VisibleIndex
                End If
                ' Value
                _LastContextMenuValue = Nothing
            Else
                ' Group rows and other special rows carry negative handles, so they are treated
                ' like empty space (-99).
                If Not GridHitinfo.InRow OrElse GridHitinfo.RowHandle < 0 Then
                    ' RowIndex
                    _LastContextMenuRowIndex = -99
                    ' ColumnIndex
                    _LastContextMenuColIndex = -1
                    ' Value
                    _LastContextMenuValue = Nothing
                Else
                    ' RowIndex
                    _LastContextMenuRowIndex = HandleZuZeilennummer(GridHitinfo.RowHandle)
                    ' ColumnIndex
                    If GridHitinfo.Column Is Nothing Then
                        _LastContextMenuColIndex = -1
                    Else
                        _LastContextMenuColIndex = GridHitinfo.Column.VisibleIndex
                    End If
                    ' Value
                    If Not _ViewDev.IsRowSelected(GridHitinfo.RowHandle) Then
                        _ViewDev.ClearSelection()
                        _ViewDev.FocusedRowHandle = GridHitinfo.RowHandle
                        _ViewDev.SelectRow(GridHitinfo.RowHandle)
                    End If
                    If GridHitinfo.Column Is Nothing Then
                        _LastContextMenuValue = Nothing
                    Else
                        rawValue = _ViewDev.GetRowCellValue(GridHitinfo.RowHandle, GridHitinfo.Column)
                        ' Guid columns store their value through FormatGUID_Std; other columns
                        ' store ToString. NZ turns a null cell into "" first, so the stored value
                        ' is never Nothing here.
                        If DevSpaltentyp(GridHitinfo.Column.FieldName) Is GetType(System.Guid) Then
                            _LastContextMenuValue = clsFunctions.FormatGUID_Std(clsFunctions.NZ(rawValue, "").ToString)
                        Else
                            _LastContextMenuValue = clsFunctions.NZ(rawValue, "").ToString
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Fill weights are reapplied on resize and when the control becomes visible. While hidden,
        ''' nothing is done.
        ''' </summary>
        Private Sub GridEx_Groesse(sender As Object, e As EventArgs) Handles Me.Resize, Me.VisibleChanged
            If Not Visible Then Exit Sub
            DevFuellgewichteAnwenden()
        End Sub

        Private Sub GridDev_Resize(sender As Object, e As EventArgs) Handles _GridDev.Resize
            ' Changing column widths can resize the grid again; the flag stops that nested call
            ' from redistributing widths a second time.
            If _RestbreiteLaeuft Then Exit Sub

            Try
                _RestbreiteLaeuft = True
                DevSpaltenbreitenErfragen()
                DevFuellgewichteAnwenden()
                DevRestbreiteVerteilen(False)
            Finally
                ' The flag is reset in Finally, so an exception cannot leave resizing blocked for
                ' good.
                _RestbreiteLaeuft = False
            End Try

            ' Runs outside the guard, once per outer resize, after the widths have been
            ' distributed.
            DevRestbreiteNachLayout()
        End Sub

        ''' <summary>
        ''' Draws an image from the column's ImageList and/or a colored stripe at the cell's left
        ''' edge. When neither applies, the handler leaves e.Handled False, so DevExpress draws the
        ''' cell as usual.
        ''' </summary>
        Private Sub _ViewDev_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles _ViewDev.CustomDrawCell
            Dim nr As Integer
            Dim img As ImageList

            ' nur die eigentlichen Zellen malen
            If e.RowHandle < 0 Then Exit Sub
            ' Only real data cells with a column are custom drawn; negative handles are group or
            ' special rows.
            If e.Column Is Nothing Then Exit Sub

            ' Schauen, ob es überhaupt Bilder gibt
            If _DevBildlisten.Count = 0 AndAlso
               _DevZellRandLinks.Count = 0 Then Exit Sub

            ' Pruefen, ob Zelle sichtbar ist
            If e.Bounds.Width <= 0 OrElse e.Bounds.Height <= 0 Then Exit Sub

            ' Hat die Spalte ein (tatsächlich gefülltes) Bild?
            img = Nothing
            ' Image lists are keyed by the trimmed upper-case field name, so the lookup ignores
            ' case and surrounding spaces.
            If ((Not _DevBildlisten Is Nothing) AndAlso
                (_DevBildlisten.ContainsKey(e.Column.FieldName.Trim.ToUpper))) Then
                img = _DevBildlisten(e.Column.FieldName.Trim.ToUpper)
            End If
            ' Per-cell settings (border, image number, short info) are looked up by row number,
            ' not by view handle.
            nr = HandleZuZeilennummer(e.RowHandle)

            Dim FarbeLinks As System.Drawing.Color = ZellRandLinks(nr, e.Column.FieldName)

            ' Without an image list there is nothing to draw beyond the optional border, so the
            ' cell is either left to the default or drawn by default with the stripe on top.
            If img Is Nothing Then
                If FarbeLinks = System.Drawing.Color.Empty Then
                    ' default-Zeichnung, da keine Bildliste eingesetzt
                    Exit Sub
                Else
                    e.DefaultDraw()
                    RandLinksZeichnen(e, FarbeLinks)
                    ' Handled stops DevExpress from drawing the cell a second time over the
                    ' stripe.
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' wenn wir jetzt hier sind, dann haben wir eine Bildliste und damit Bilder
            Dim zf As ZellFormatEventArgs
            ' The handler gets functions rather than values: one reads any field of this row from
            ' the data source, the other returns the row number. This lets formatting depend on
            ' other columns.
            zf = New ZellFormatEventArgs(e.Column.FieldName, e.Column.ColumnType, False, Function(ByVal X As String) As Object
                                                                                            Return DevFeldwertAusQuelle(nr, X)
                                                                                        End Function, Function() As Integer
                                                                                                          Return nr
                                                                                                      End Function)
            ' Prefilled from the current appearance and the stored cell settings; read-only is
            ' derived from the column's AllowEdit.
            zf.Vorbelegen(e.Appearance.ForeColor,
                                  e.Appearance.BackColor,
                                  If(e.Appearance.Font Is Nothing, FontStyle.Regular, e.Appearance.Font.Style),
                                  "",
                                  ZellBildnummer(nr, e.Column.FieldName),
                                  Nothing,
                                  False,
                                  Not e.Column.OptionsColumn.AllowEdit,
                                  HorizontalAlignment.Left,
                                  ZellangabeLesen(_DevZellKurzinfo, nr, e.Column.FieldName))
            Try
                RaiseEvent ZelleFormatieren(zf)
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZelleFormatieren (CustomDrawCell): " & ex.Message)
                ' When the handler throws, the method exits with Handled still False, so the cell
                ' gets default drawing.
                Exit Sub
            End Try

            Dim nrImg As Integer
            Dim displayText As String
            Dim noDisplayText As Boolean
            Dim decideImageOnly As Boolean
            Dim imageOnly As Boolean
            Dim imgSize As Size
            Dim drawRect As Rectangle
            Dim drawBounds As Rectangle
            Dim textLeft As Integer

            nrImg = zf.Bildnummer
            ' An image number past the end of the list becomes -1, and negative numbers also mean
            ' no image.
            If (nrImg >= img.Images.Count) Then nrImg = -1
            ' Byte-array columns never show text, only the image.
            decideImageOnly = (e.Column.ColumnType Is GetType(Byte()))
            displayText = e.DisplayText
            ' The handler can replace the text shown in the cell; a null replacement becomes "".
            If zf.AnzeigewertGesetzt Then displayText = clsFunctions.NZ(zf.Anzeigewert, "").ToString
            noDisplayText = decideImageOnly OrElse String.IsNullOrEmpty(displayText)
            imageOnly = decideImageOnly
            ' An empty cell in a narrow fixed-width column counts as image-only, so its image is
            ' centered. The limit is the larger of cBreiteSymbolspalte and the column's own symbol
            ' width.
            If Not imageOnly AndAlso noDisplayText AndAlso Not e.Column Is Nothing Then
                Dim w As Integer = DevFesteBreite(e.Column.FieldName)
                imageOnly = w > 0 AndAlso w <= Math.Max(cBreiteSymbolspalte, DevSymbolbreite(e.Column.FieldName))
            End If

            ' With text, no image and no border, the default drawing is enough.
            If nrImg < 0 AndAlso FarbeLinks = System.Drawing.Color.Empty AndAlso Not noDisplayText Then Exit Sub  ' das ist dann default

            ' Clipping keeps the image and text inside this cell; Finally restores the previous
            ' clip even if drawing fails.
            Dim layer = e.Cache.SaveAndSetClip(e.Bounds, True)   ' Clipping für Malen ohne Kollisionen
            Try
                ' bisherigen Hintergrund löschen
                e.Appearance.DrawBackground(e.Cache, e.Bounds)

                textLeft = 0

                If nrImg >= 0 Then
                    ' The image is limited to the cell size; DrawImage then scales it into that
                    ' rectangle.
                    imgSize = New Size(Math.Min(img.ImageSize.Width, e.Bounds.Width),
                                  Math.Min(img.ImageSize.Height, e.Bounds.Height))

                    drawBounds = e.Bounds
                    drawRect = e.Bounds
                    drawRect.Height = imgSize.Height
                    ' Centers vertically. A 16-pixel image in a 21-pixel cell gives (21-16)/2 =
                    ' 2.5, and CInt rounds that to even, so 2.
                    drawRect.Y += Math.Max(0, CInt((drawBounds.Height - drawRect.Height) / 2))
                    ' Images normally sit 2 pixels from the left edge. Image-only cells are
                    ' centered horizontally instead.
                    drawRect.X = e.Bounds.Left + 2
                    If imageOnly Then
                        drawRect.X = e.Bounds.Left + Math.Max(0, CInt((drawBounds.Width - imgSize.Width) / 2))
                    End If
                    If imgSize.Width > 0 AndAlso imgSize.Height > 0 Then e.Cache.DrawImage(img.Images(nrImg), New Rectangle(drawRect.Left, drawRect.Y, imgSize.Width, imgSize.Height))
                    ' Text begins after the image plus 2 pixels of margin and a 4-pixel gap; with
                    ' a 16-pixel image that is 22 pixels in.
                    textLeft = imgSize.Width + 2 + 4
                End If

                If Not noDisplayText Then
                    ' The width is clamped at 0, so a narrow cell simply shows no text.
                    Dim r As Rectangle = New Rectangle(e.Bounds.Left + textLeft, e.Bounds.Top, Math.Max(0, e.Bounds.Width - textLeft), e.Bounds.Height)
                    If r.Width > 0 AndAlso r.Height > 0 Then  ' sichtbar?
                        e.Appearance.DrawString(e.Cache, displayText, r)
                    End If
                End If

                ' The stripe is drawn last so it stays visible over the image and text.
                If FarbeLinks <> System.Drawing.Color.Empty Then RandLinksZeichnen(e, FarbeLinks)
            Finally
                e.Cache.RestoreClipRelease(layer)
            End Try

            e.Handled = True
        End Sub

        ''' <summary>
        ''' Fills a stripe up to 3 pixels wide at the left edge, narrower when the cell itself is
        ''' narrower. The brush is disposed after use.
        ''' </summary>
        Private Shared Sub RandLinksZeichnen(ByVal e As RowCellCustomDrawEventArgs, Farbe As System.Drawing.Color)
            Dim w As Integer = Math.Min(3, e.Bounds.Width)
            If w <= 0 Then Exit Sub

            Using brush As New System.Drawing.SolidBrush(Farbe)
                e.Cache.FillRectangle(brush, New System.Drawing.Rectangle(e.Bounds.Left, e.Bounds.Top, w, e.Bounds.Height))
            End Using
        End Sub

        ''' <summary>
        ''' Reports double-clicks on data rows with any mouse button. Off-column clicks give column
        ''' index -1 and value Nothing.
        ''' </summary>
        Private Sub GridDev_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles _GridDev.MouseDoubleClick
            Dim GridHitinfo As GridHitInfo
            Dim ColIdx As Integer = -1
            Dim ColVal As Object = Nothing


            If _ViewDev Is Nothing Then Exit Sub
            GridHitinfo = _ViewDev.CalcHitInfo(e.Location)
            If Not GridHitinfo.InRow OrElse GridHitinfo.RowHandle < 0 Then Exit Sub

            If Not (GridHitinfo.Column Is Nothing) Then
                ColIdx = GridHitinfo.Column.VisibleIndex
                ' Unlike MouseDown, the raw cell value is passed on, not a formatted string.
                ColVal = _ViewDev.GetRowCellValue(GridHitinfo.RowHandle, GridHitinfo.Column)
            End If

            RaiseEvent CellDoubleClick(e.Button, HandleZuZeilennummer(GridHitinfo.RowHandle), ColIdx, ColVal)
        End Sub

        Private Sub GridDev_MouseUp(sender As Object, e As MouseEventArgs) Handles _GridDev.MouseUp
            If e.Button = MouseButtons.Left Then
                If _AnwenderGeste Then
                    If IsHandleCreated Then
                        ' The reset is posted to the message queue, so code that runs later in
                        ' handling this same click still sees the gesture flag set.
                        BeginInvoke(New Action(Sub()
                                                   _AnwenderGeste = False
                                               End Sub))
                    Else
                        _AnwenderGeste = False
                    End If
                End If
            End If

            If e.Button <> MouseButtons.Right Then Exit Sub

            If _GridDev Is Nothing Then Exit Sub

            ' Uses the row index recorded by MouseDown: -1 (header panel) opens the internal menu,
            ' while -99 and real rows open ContextMenuDev.
            If _LastContextMenuRowIndex < 0 AndAlso _LastContextMenuRowIndex <> -99 Then
                If _ContextMenuInt Is Nothing Then Exit Sub

                If InternContextmenuOnHeaders_Enabled OrElse
                   IsUseInternColumnRemove OrElse
                   IsUseInternColumnSelection Then
                    ' The internal menu is shown only if one of the header features is enabled and
                    ' MenuInternVorbereiten reports it is ready.
                    If MenuInternVorbereiten() Then
                        _ContextMenuInt.ShowPopup(_GridDev, e.Location)
                    End If
                End If
            Else
                If _ContextMenuDev Is Nothing Then Exit Sub

                Dim Cancel As New System.ComponentModel.CancelEventArgs
                ' Handlers can set Cancel to suppress the menu for this click.
                RaiseEvent ContextMenuOeffnet(Me, Cancel)
                If Cancel.Cancel Then Exit Sub

                _ContextMenuDev.ShowPopup(_GridDev, e.Location)
            End If
        End Sub

        ''' <summary>
        ''' Lets the host forbid editing a cell, first through BearbeitungBeginnt and then through
        ''' ZellEditorGesucht. A cell stays editable unless a handler both set the read-only flag
        ''' and set it True.
        ''' </summary>
        Private Sub ViewDev_ShowingEditor(sender As Object, e As CancelEventArgs) Handles _ViewDev.ShowingEditor
            If _ViewDev Is Nothing Then Exit Sub
            If _ViewDev.FocusedColumn Is Nothing Then Exit Sub
            If _ViewDev.FocusedRowHandle < 0 Then Exit Sub

            ' welche Editoreinstellung hat die Zelle? (gilt nur bei anwenderseitiger Einzeilenbearbeitung, ein kompletter Update über Grid
            ' funktioniert ohnehin nicht und wäre auch nicht so gewollt)
            Dim ea As ZellEditorEventArgs
            Try
                ea = New ZellEditorEventArgs(HandleZuZeilennummer(_ViewDev.FocusedRowHandle),
                                             _ViewDev.FocusedColumn.FieldName,
                                             _ViewDev.GetDataRow(_ViewDev.FocusedRowHandle))
                RaiseEvent BearbeitungBeginnt(ea)
            Catch ex As Exception
                RaiseEvent AddTraceLog("BearbeitungBeginnt (ShowingEditor): " & ex.Message)
                ' When BearbeitungBeginnt throws, e.Cancel stays unchanged and ZellEditorGesucht
                ' is not asked.
                Exit Sub
            End Try

            If ea.SchreibgeschuetztGesetzt AndAlso ea.Schreibgeschuetzt Then
                e.Cancel = True
            End If

            If Not e.Cancel AndAlso ZelleGesperrtLautEditorsuche() Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' A second, separate read-only query for the focused cell. Exceptions and missing focus
        ''' both count as "not locked".
        ''' </summary>
        Private Function ZelleGesperrtLautEditorsuche() As Boolean
            If _ViewDev Is Nothing Then Return False
            If _ViewDev.FocusedColumn Is Nothing Then Return False
            If _ViewDev.FocusedRowHandle < 0 Then Return False

            Try
                Dim ea As New ZellEditorEventArgs(HandleZuZeilennummer(_ViewDev.FocusedRowHandle), _ViewDev.FocusedColumn.FieldName, _ViewDev.GetDataRow(_ViewDev.FocusedRowHandle))
                RaiseEvent ZellEditorGesucht(ea)

                Return ea.SchreibgeschuetztGesetzt AndAlso ea.Schreibgeschuetzt
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZellEditorGesucht (ShowingEditor): " & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The key is never consumed here; it only leaves notes for later handlers before normal
        ''' processing continues.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            ' Strg+Umschalt+Tab: rückwärts auf das letzte Element des Layouts springen
            If keyData = (Keys.Tab Or Keys.Shift Or Keys.Control) Then BeginInvoke(New Action(AddressOf RueckwaertsAufLetztesElement))

            ' Tab-Richtung merken
            If (keyData And Keys.KeyCode) = Keys.Tab Then
                ' Tab gives +1 and Shift+Tab gives -1 (Ctrl+Shift+Tab too); any other key resets
                ' the direction to 0.
                _TabRichtung = If((keyData And Keys.Shift) = Keys.Shift, -1, +1)
            Else
                _TabRichtung = 0
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ''' <summary>
        ''' Runs posted, after Ctrl+Shift+Tab has moved focus. If focus is still inside the grid, it
        ''' does nothing.
        ''' </summary>
        Private Sub RueckwaertsAufLetztesElement()
            If IsDisposed OrElse ContainsFocus Then Exit Sub

            Dim f As Form = FindForm()
            If f Is Nothing Then Exit Sub

            ' Fokusierten Control rausfinden, dazu durch die ContainerControls nach innen gehen
            Dim ctrl As Control = f.ActiveControl
            ' Walks down nested ContainerControls to the control that actually has focus.
            While TypeOf ctrl Is ContainerControl AndAlso DirectCast(ctrl, ContainerControl).ActiveControl IsNot Nothing
                ctrl = DirectCast(ctrl, ContainerControl).ActiveControl
            End While

            ' Eingabefeld ergibt sich aus dem Parent des aktiven Controls, steckt es nicht in einem LayoutControl, dann nichts tun!
            Dim lc As DevExpress.XtraLayout.LayoutControl = TryCast(ctrl?.Parent, DevExpress.XtraLayout.LayoutControl)
            If lc Is Nothing Then Exit Sub

            ' rückwärts getabbt von oben landet man auf dem untersten Element
            lc.SelectNextControl(Nothing, False, True, True, False)
        End Sub

        ''' <summary>
        ''' Opens the editor on each newly focused editable column and lets FokusWeiterreichen skip
        ''' locked cells reached by Tab. Only reacts while the grid has focus and a data row is
        ''' focused.
        ''' </summary>
        Private Sub ViewDev_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles _ViewDev.FocusedColumnChanged
            If _ViewDev Is Nothing OrElse _GridDev Is Nothing Then Exit Sub
            If _ViewDev.FocusedRowHandle < 0 Then Exit Sub
            If e.FocusedColumn Is Nothing Then Exit Sub
            If Not _GridDev.ContainsFocus Then Exit Sub

            ' Tab
            Dim tb As Integer = _TabRichtung
            ' The direction is cleared right away, so a later column change by mouse is not taken
            ' for a Tab step.
            _TabRichtung = 0

            ' gesperrte Zellen per Tabulator übergehen
            If FokusWeiterreichen(e.PrevFocusedColumn, e.FocusedColumn, tb) Then Exit Sub

            ' Editor nur bei editierbarer Spalte öffnen
            If Not _ViewDev.OptionsBehavior.Editable Then Exit Sub
            If Not e.FocusedColumn.OptionsColumn.AllowEdit Then Exit Sub
            _ViewDev.ShowEditor()
        End Sub

        ''' <summary>
        ''' Returns True only if it moved the focus. Search order: onward in the same row, then the
        ''' following (or preceding) visible rows starting from their first (or last) column, then
        ''' backward within the same row.
        ''' </summary>
        Private Function FokusWeiterreichen(Vorher As GridColumn, Jetzt As GridColumn, TabRichtung As Integer) As Boolean
            Dim Spalten As List(Of GridColumn)
            Dim Position As Integer
            Dim Handle As Integer
            Dim hTarget As GridColumn
            Dim Richtung As Integer
            Dim rowTarget As Integer

            If _FokusLaeuft Then
                ' a) der Fokus wird gerade gesetzt
                Return False
            ElseIf TabRichtung = 0 Then
                ' b) Kein Tab ==> keine Option
                Return False
            ElseIf Not TabUeberspringtSpalten Then
                ' c) Anwenderentscheidung
                Return False
            Else
                ' d) Es hat etwas gesperrt, dass wir anfahren müssen oder auch nicht
                Handle = _ViewDev.FocusedRowHandle
                ' A cell that is neither in a skipped column nor read-only per
                ' ZelleAnlaufbarGesucht keeps the focus.
                If Not SpalteUeberspringen(Jetzt) AndAlso
                   Not ZelleUeberspringen(Jetzt, Handle) Then Return False
                Spalten = DevSichtbareSpalten()
                Position = Spalten.IndexOf(Jetzt)
                If Position < 0 Then Return False

                Richtung = Laufrichtung(Vorher, Jetzt, TabRichtung)
                rowTarget = Handle

                ' Example with five visible columns and Tab landing on locked position 2:
                ' positions 3 and 4 are tried here. If nothing is found, the later rows are tried,
                ' and finally positions 1 and 0 of this row.
                hTarget = SpalteSuchen(Spalten, Handle, Position + Richtung, Richtung)
                If hTarget Is Nothing Then
                    ' falls existent: Zeile wechseln und in den (sichtbaren) Spalten von oben oder unten anfangen zu suchen
                    Dim vi As Integer = _ViewDev.GetVisibleIndex(Handle)
                    If vi >= 0 Then
                        Dim vrh As Integer
                        Dim i As Integer = vi + Richtung
                        ' Visible indexes run from 0 to RowCount-1; negative handles (group rows)
                        ' are passed over.
                        While i >= 0 AndAlso i < _ViewDev.RowCount
                            vrh = _ViewDev.GetVisibleRowHandle(i)
                            If vrh >= 0 Then
                                hTarget = SpalteSuchen(Spalten, vrh, If(Richtung > 0, 0, Spalten.Count - 1), Richtung)
                                If hTarget IsNot Nothing Then
                                    rowTarget = vrh
                                    Exit While
                                End If
                            End If
                            i += Richtung
                        End While
                    End If
                End If
                ' Last resort: search back from the locked cell in the opposite direction within
                ' the same row.
                If hTarget Is Nothing Then hTarget = SpalteSuchen(Spalten, Handle, Position - Richtung, 0 - Richtung)
                If hTarget Is Nothing Then Return False

                Try
                    ' The guard makes the nested FocusedColumnChanged calls return immediately
                    ' from FokusWeiterreichen.
                    _FokusLaeuft = True
                    If rowTarget <> _ViewDev.FocusedRowHandle Then _ViewDev.FocusedRowHandle = rowTarget
                    _ViewDev.FocusedColumn = hTarget
                Finally
                    _FokusLaeuft = False
                End Try

                Return True
            End If
        End Function

        ''' <summary>
        ''' Non-zero integers count as True. A Tab direction wins, then _ZeilenRichtung; otherwise a
        ''' move to a lower visible index means -1.
        ''' </summary>
        Private Function Laufrichtung(Vorher As GridColumn, Jetzt As GridColumn, TabRichtung As Integer) As Integer
            If TabRichtung Then Return TabRichtung
            If _ZeilenRichtung Then Return _ZeilenRichtung
            If Not Vorher Is Nothing AndAlso Not Jetzt Is Nothing AndAlso Vorher.VisibleIndex > Jetzt.VisibleIndex Then
                Return -1
            Else
                Return +1
            End If
        End Function

        ''' <summary>
        ''' Scans from Ab toward the end that matches Richtung. If Ab is outside the list, the For
        ''' loop runs zero times and Nothing is returned.
        ''' </summary>
        Private Function SpalteSuchen(Spalten As List(Of GridColumn), Zeilengriff As Integer, Ab As Integer, Richtung As Integer) As GridColumn
            For i As Integer = Ab To If(Richtung < 0, 0, Spalten.Count - 1) Step Richtung
                If Spalten(i).OptionsColumn.AllowFocus AndAlso
                   Not SpalteUeberspringen(Spalten(i)) AndAlso
                   Not ZelleUeberspringen(Spalten(i), Zeilengriff) Then Return Spalten(i)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Asks the host whether the cell should be passed over. A missing column or a negative
        ''' handle is never skipped, and exceptions count as "not skipped".
        ''' </summary>
        Private Function ZelleUeberspringen(Spalte As GridColumn, Zeilengriff As Integer) As Boolean
            If Spalte Is Nothing Then Return False
            If _ViewDev Is Nothing OrElse Zeilengriff < 0 Then Return False
            Try
                Dim ea As New ZellEditorEventArgs(HandleZuZeilennummer(Zeilengriff), Spalte.FieldName, _ViewDev.GetDataRow(Zeilengriff))
                RaiseEvent ZelleAnlaufbarGesucht(ea)
                Return ea.SchreibgeschuetztGesetzt AndAlso ea.Schreibgeschuetzt
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZelleAnlaufbarGesucht (FocusedColumnChanged): " & ex.Message)
                Return False
            End Try
        End Function

        Private Sub ViewDev_ShownEditor(sender As Object, e As EventArgs) Handles _ViewDev.ShownEditor
            If _ViewDev Is Nothing Then Exit Sub

            If TypeOf _ViewDev.ActiveEditor Is TextEdit Then
                ' Posted, so the text is selected after the editor has finished opening.
                BeginInvoke(New Action(Sub()
                                           InhaltMarkieren()
                                       End Sub))
            End If
        End Sub

        Private Sub InhaltMarkieren()
            ' Checked again because the editor may have closed before the posted call runs.
            If _ViewDev Is Nothing Then Exit Sub

            Dim te As TextEdit = TryCast(_ViewDev.ActiveEditor, TextEdit)
            If te Is Nothing Then Exit Sub
            te.SelectAll()
        End Sub

        ''' <summary>
        ''' Tells the host editing of the focused cell ended; handler exceptions are only logged.
        ''' </summary>
        Private Sub ViewDev_HiddenEditor(sender As Object, e As EventArgs) Handles _ViewDev.HiddenEditor
            If _ViewDev Is Nothing Then Exit Sub
            If _ViewDev.FocusedColumn Is Nothing Then Exit Sub
            If _ViewDev.FocusedRowHandle < 0 Then Exit Sub

            Try
                Dim ea As ZellEditorEventArgs
                ea = New ZellEditorEventArgs(HandleZuZeilennummer(_ViewDev.FocusedRowHandle),
                                                         _ViewDev.FocusedColumn.FieldName,
                                                         _ViewDev.GetDataRow(_ViewDev.FocusedRowHandle))
                RaiseEvent BearbeitungBeendet(ea)
            Catch ex As Exception
                RaiseEvent AddTraceLog("BearbeitungBeendet (HiddenEditor): " & ex.Message)
            End Try
        End Sub

#End Region '########################################################################

    End Class
End Namespace
