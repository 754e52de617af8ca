' Applies the list's visual settings to the DevExpress GridView held in _ViewDev: font,
' alternating rows, grid lines, editing mode, frozen columns, and the visible set, order and
' widths of columns restored from registry settings. DevSpaltenEinrichten is the main entry; it
' sets exclusions and captions, then calls the other apply steps in a fixed order, with fixed
' widths and width mode set before fill weights so weighted columns split whatever width the other
' columns leave. The flags _FesteBreitenLaufen and _FuellgewichteLaufen stop a nested call from
' restarting a width pass that is already running. Field names are compared trimmed and
' case-insensitively, and name lists are stored trimmed and uppercased.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports NORNERIO.Standard.RessourcenFiles.clsFunctions
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils

Namespace DevEx
    Partial Public Class GridEx
        Inherits ctlBase
        Implements ISupportInitialize

#Region "DevExpress-Teil der neuen GridEx"

#Region "Events"
        ''' <summary>
        ''' Marks every footer cell as handled without drawing anything, so the grid skips its
        ''' default painting of footer cells.
        ''' </summary>
        Private Sub _ViewDev_CustomDrawFooterCell(sender As Object, e As DevExpress.XtraGrid.Views.Grid.FooterCellCustomDrawEventArgs) Handles _ViewDev.CustomDrawFooterCell
            e.Handled = True
        End Sub

#End Region

#Region "Erscheinungsbild anwenden"
        ''' <summary>
        ''' Applies the list font, then makes the footer use the row font. Unless loading is in
        ''' progress, it also reapplies column presentation and calls DevRestbreiteVerteilen(False),
        ''' because a different font changes the widths the columns need.
        ''' </summary>
        Private Sub DevSchriftAnwenden()

            'Grundschrift anwenden
            If (_ViewDev Is Nothing) Then Exit Sub
            clsFunctions.SetGridViewFont(_ViewDev, ListItemSize, ListItemFont)

            _ViewDev.Appearance.FooterPanel.Font = _ViewDev.Appearance.Row.Font
            ' In DevExpress an appearance font takes effect only when UseFont is set.
            _ViewDev.Appearance.FooterPanel.Options.UseFont = True

            ' Recalculates the view layout so later height and width calculations see the new row
            ' metrics.
            _ViewDev.LayoutChanged()

            ' While _LoadingInProgress is set, only the font is applied and the column steps are
            ' skipped.
            If _LoadingInProgress = True Then Exit Sub
            DevSpaltendarstellungAnwenden()
            DevRestbreiteVerteilen(False)
        End Sub
        Private Sub DevZebraAnwenden()
            If (_ViewDev Is Nothing) Then Exit Sub
            ' Compares before assigning so an unchanged setting is not written again.
            If _ViewDev.OptionsView.EnableAppearanceOddRow = _IsUseAlternatingRowColor Then Exit Sub
            _ViewDev.OptionsView.EnableAppearanceOddRow = _IsUseAlternatingRowColor
        End Sub
        Private Sub DevGitterlinienAnwenden()
            If (_ViewDev Is Nothing) Then Exit Sub
            ' Horizontal and vertical lines are always switched together from the one Boolean.
            Dim gl As DefaultBoolean = If(_IsUseGridLines, DefaultBoolean.True, DefaultBoolean.False)
            If _ViewDev.OptionsView.ShowHorizontalLines <> gl Then _ViewDev.OptionsView.ShowHorizontalLines = gl
            If _ViewDev.OptionsView.ShowVerticalLines <> gl Then _ViewDev.OptionsView.ShowVerticalLines = gl
        End Sub

        ''' <summary>
        ''' Order matters: formats first, then fixed widths (which may trigger fill weights), then
        ''' editors.
        ''' </summary>
        Private Sub DevSpaltendarstellungAnwenden()
            DevSpaltenformateAnwenden()
            DevFesteBreitenAnwenden()
            DevEditorenAnwenden()
        End Sub
        ''' <summary>
        ''' Columns that DevFesteBreite reports a positive width for are locked with FixedWidth and
        ''' a MinWidth of that width; the others get their flags reset. _FesteBreitenGesetzt
        ''' remembers which columns have already received their fixed width.
        ''' </summary>
        Private Sub DevFesteBreitenAnwenden()
            If (_ViewDev Is Nothing) Then Exit Sub
            ' Guard against re-entry while a pass is running.
            If _FesteBreitenLaufen = True Then Exit Sub
            Dim hatGeaendert As Boolean = False
            Try
                _FesteBreitenLaufen = True
                For Each oColumn As GridColumn In _ViewDev.Columns

                    Dim i As Integer = DevFesteBreite(oColumn.FieldName)
                    If i <= 0 Then
                        If oColumn.OptionsColumn.AllowSize = False Then oColumn.OptionsColumn.AllowSize = True
                        If oColumn.OptionsColumn.FixedWidth = True Then oColumn.OptionsColumn.FixedWidth = False
                        ' Forgetting the column means that, if it later gets a fixed width, that
                        ' width is applied exactly rather than only as a lower bound.
                        _FesteBreitenGesetzt.Remove(oColumn)
                        Continue For
                    End If
                    If oColumn.OptionsColumn.AllowSize = False Then oColumn.OptionsColumn.AllowSize = True
                    If oColumn.OptionsColumn.FixedWidth = False Then oColumn.OptionsColumn.FixedWidth = True
                    If oColumn.MinWidth <> i Then oColumn.MinWidth = i

                    ' Add succeeds only the first time a column is seen, which forces the width
                    ' exactly. After that the width is only raised when it is too narrow. Example:
                    ' fixed width 80 and a width of 120 on the first pass gives 80; a later width
                    ' of 120 stays; a later width of 60 becomes 80.
                    If _FesteBreitenGesetzt.Add(oColumn) = True Then
                        If oColumn.Width <> i Then
                            oColumn.Width = i
                            hatGeaendert = True
                        End If
                    Else
                        If oColumn.Width < i Then
                            oColumn.Width = i
                            hatGeaendert = True
                        End If
                    End If
                Next
            Finally
                ' Reset in Finally so an exception cannot leave the guard stuck and block all
                ' later passes.
                _FesteBreitenLaufen = False
            End Try
            ' A changed fixed width changes the space left for weighted columns, so the weights
            ' are redistributed.
            If hatGeaendert = True Then DevFuellgewichteAnwenden()
        End Sub
        ''' <summary>
        ''' Returns the fill weight for a field, or 0 meaning "not weighted". The lookup key is
        ''' trimmed and uppercased, so it only matches keys stored in that form.
        ''' </summary>
        Private Function DevFuellgewicht(Feldname As String) As Integer
            If _DevFuellgewichte.Count = 0 Then Return 0
            If String.IsNullOrEmpty(Feldname) Then Return 0
            Dim gewicht As Integer = 0
            If _DevFuellgewichte.TryGetValue(Feldname.Trim().ToUpper(), gewicht) = True Then Return gewicht
            Return 0
        End Function
        ''' <summary>
        ''' Switches off ColumnAutoWidth because explicit widths are set, then distributes the
        ''' usable width. Runs at most three passes and stops early once two passes see the same
        ''' usable width, since that width is recomputed each pass and can change after columns are
        ''' resized.
        ''' </summary>
        Private Sub DevFuellgewichteAnwenden()
            If _ViewDev Is Nothing Then Exit Sub
            If _DevFuellgewichte.Count = 0 Then Exit Sub
            If _FuellgewichteLaufen = True Then Exit Sub
            Try
                _FuellgewichteLaufen = True
                If _ViewDev.OptionsView.ColumnAutoWidth = True Then _ViewDev.OptionsView.ColumnAutoWidth = False
                Dim letzteBreite As Integer = 0
                For amtStrich As Integer = 1 To 3
                    Dim aktuelleBreite As Integer = NutzbareBreite()
                    ' With no usable width nothing is distributed; Finally still clears the guard.
                    If aktuelleBreite <= 0 Then Exit Sub
                    If aktuelleBreite = letzteBreite Then Exit For
                    letzteBreite = aktuelleBreite
                    GewichteVerteilen(letzteBreite)
                Next
            Finally
                _FuellgewichteLaufen = False
            End Try
        End Sub
        ''' <summary>
        ''' Estimates the pixel height needed to show AnzahlZeilen rows without vertical scrolling.
        ''' It takes the row height (minimum row height, else the first row's height, at least 1),
        ''' times the row count, or the current visible row height if that is larger. It then adds
        ''' header rows, the auto filter row, the footer and the frame. Example: 10 rows of 20 give
        ''' 200; one header row of 22 gives 222; a 2-pixel frame gives 224. Returns 0 when there is
        ''' no grid view info.
        ''' </summary>
        Public ReadOnly Property BenoetigteHoehe As Integer
            Get
                If (_ViewDev Is Nothing) Then Return 0
                Dim vi As GridViewInfo = TryCast(_ViewDev.GetViewInfo(), GridViewInfo)
                If (vi Is Nothing) Then Return 0

                Dim zeilenHoehe As Integer = vi.ActualDataRowMinRowHeight
                If zeilenHoehe <= 0 AndAlso vi.RowsInfo IsNot Nothing AndAlso vi.RowsInfo.Count > 0 Then
                    zeilenHoehe = vi.RowsInfo(0).Bounds.Height
                End If

                Dim bh As Integer = AnzahlZeilen * Math.Max(1, zeilenHoehe)
                If vi.VisibleRowsHeight > bh Then bh = vi.VisibleRowsHeight

                If _ViewDev.OptionsView.ShowColumnHeaders Then bh += vi.ColumnRowHeight * Math.Max(1, vi.ColumnPanelRowCount)
                If _ViewDev.OptionsView.ShowAutoFilterRow Then bh += vi.ColumnRowHeight
                If _ViewDev.OptionsView.ShowFooter AndAlso vi.ViewRects IsNot Nothing Then bh += vi.ViewRects.Footer.Height

                bh += Math.Max(0, vi.Bounds.Height - vi.ClientBounds.Height)

                Return bh
            End Get
        End Property
        ''' <summary>
        ''' Width available for columns: ClientSize.Width less two pixels, less the vertical
        ''' scrollbar when one is expected, less the row indicator. Example: a client width of 500
        ''' with a scrollbar 17 wide and no indicator gives 481.
        ''' </summary>
        Private Function NutzbareBreite() As Integer
            If (_ViewDev Is Nothing) OrElse (_GridDev Is Nothing) Then Return 0

            Dim nb As Integer = ClientSize.Width - 2
            If nb <= 0 Then Return 0

            Dim braucheVScroll As Boolean
            If _ViewDev.VertScrollVisibility = ScrollVisibility.Always Then
                braucheVScroll = True
            ElseIf _ViewDev.VertScrollVisibility = ScrollVisibility.Never Then
                braucheVScroll = False
            Else
                ' In automatic scroll mode, a scrollbar is predicted by comparing the estimated
                ' needed height with the client height.
                Dim bh As Integer = BenoetigteHoehe
                braucheVScroll = (bh > 0 AndAlso bh > ClientSize.Height)
            End If
            If braucheVScroll = True Then nb -= SystemInformation.VerticalScrollBarWidth

            If _ViewDev.OptionsView.ShowIndicator Then nb -= _ViewDev.IndicatorWidth

            Return nb
        End Function
        ''' <summary>
        ''' Exposes the same width calculation that the fill weights use.
        ''' </summary>
        Public ReadOnly Property SpaltenBreiteVerfuegbar As Integer
            Get
                Return NutzbareBreite()
            End Get
        End Property
        ''' <summary>
        ''' Visible columns with a weight share the available width less the current widths of all
        ''' other visible columns. Each pass divides the remaining space by weight among uncapped
        ''' columns; the first column whose share falls below its minimum is capped at that minimum
        ''' and leaves the sharing. The loop bound allows one pass more than there are weighted
        ''' columns, because each pass caps at most one. Example: 300 free, A weight 1 with minimum
        ''' 120, B weight 2: A gets 100 &lt; 120 and is capped, then B gets the remaining 180.
        ''' </summary>
        Private Sub GewichteVerteilen(Verfuegbar As Integer)
            Dim liste As New List(Of GridColumn)
            Dim gecapte As New Dictionary(Of String, Integer)
            Dim fixe As Integer = 0
            For Each oColumn As GridColumn In DevSichtbareSpalten()
                If DevFuellgewicht(oColumn.FieldName) > 0 Then
                    liste.Add(oColumn)
                Else
                    fixe += oColumn.Width
                End If
            Next
            If liste.Count = 0 Then Exit Sub

            Dim frei As Integer = Verfuegbar - fixe

            For durchlauf As Integer = 0 To liste.Count
                Dim gewichtSumme As Integer = 0
                For Each column As GridColumn In liste
                    If gecapte.ContainsKey(column.FieldName) Then Continue For
                    gewichtSumme += DevFuellgewicht(column.FieldName)
                Next
                ' Every column is capped, so nothing is left to share.
                If gewichtSumme <= 0 Then Exit For
                Dim freiRest As Integer = frei
                For Each pair As KeyValuePair(Of String, Integer) In gecapte
                    freiRest -= pair.Value
                Next
                Dim capGetroffen As Boolean = False
                For Each column As GridColumn In liste
                    If gecapte.ContainsKey(column.FieldName) Then Continue For
                    ' Converts to Double before dividing so the share is not rounded by integer
                    ' division; Floor keeps the sum of shares within the free space.
                    Dim roh As Integer = CInt(Math.Floor(CDbl(freiRest * DevFuellgewicht(column.FieldName)) / CDbl(gewichtSumme)))
                    Dim min As Integer = MindestbreiteFuerGewicht(column.FieldName)
                    If roh < min Then
                        gecapte.Add(column.FieldName, min)
                        capGetroffen = True
                        Exit For
                    End If
                Next
                ' No column fell below its minimum, so the shares are stable.
                If capGetroffen = False Then Exit For
            Next

            Dim verbleibendeGewichte As Integer = 0
            For Each column As GridColumn In liste
                If gecapte.ContainsKey(column.FieldName) Then Continue For
                verbleibendeGewichte += DevFuellgewicht(column.FieldName)
            Next
            Dim freiFuerVerbleibende As Integer = frei
            For Each pair As KeyValuePair(Of String, Integer) In gecapte
                freiFuerVerbleibende -= pair.Value
            Next
            Dim breiteVerteilt As Integer = 0
            Dim letzterVerbleibenderIndex As Integer = -1
            ' Finds the last uncapped column, which receives the pixels that flooring leaves over.
            For i As Integer = liste.Count - 1 To 0 Step -1
                If gecapte.ContainsKey(liste(i).FieldName) Then Continue For
                letzterVerbleibenderIndex = i
                Exit For
            Next
            For i As Integer = 0 To liste.Count - 1
                Dim feldname As String = liste(i).FieldName
                Dim neueBreite As Integer
                If gecapte.ContainsKey(feldname) Then
                    neueBreite = gecapte(feldname)
                ElseIf i = letzterVerbleibenderIndex Then
                    ' Example: 100 free over three equal weights gives 33, 33 and then 100 − 66 =
                    ' 34, so no pixel is lost.
                    neueBreite = freiFuerVerbleibende - breiteVerteilt
                    ' When there is too little space, the remainder is raised to the minimum, and
                    ' the total can then exceed the available width.
                    If neueBreite < MindestbreiteFuerGewicht(feldname) Then neueBreite = MindestbreiteFuerGewicht(feldname)
                Else
                    ' Math.Max keeps the divisor at least 1.
                    neueBreite = CInt(Math.Floor(CDbl(freiFuerVerbleibende * DevFuellgewicht(feldname)) / CDbl(Math.Max(1, verbleibendeGewichte))))
                    breiteVerteilt += neueBreite
                End If
                ' The grid's own minimum stays at 20; the weighted minimum is enforced by this
                ' calculation instead.
                If liste(i).MinWidth <> 20 Then liste(i).MinWidth = 20
                If liste(i).Width <> neueBreite Then liste(i).Width = neueBreite
            Next
        End Sub

        ''' <summary>
        ''' Looks up a minimum for a weighted column in _MinimumColumnWidths, matching trimmed names
        ''' case-insensitively; the first match wins and the result is never below 20.
        ''' </summary>
        Private Function MindestbreiteFuerGewicht(Feldname As String) As Integer
            If String.IsNullOrEmpty(Feldname) Then Return 20
            For Each kvp As KeyValuePair(Of String, Integer) In _MinimumColumnWidths
                If String.Equals(kvp.Key.Trim(), Feldname.Trim(), StringComparison.OrdinalIgnoreCase) Then
                    If kvp.Value > 20 Then Return kvp.Value
                    Return 20
                End If
            Next
            Return 20
        End Function
        ''' <summary>
        ''' ColumnAutoWidth is on only in the Verteilt mode. Columns with a fixed width or a fill
        ''' weight are skipped because their MinWidth is managed by the methods above. Other columns
        ''' get DevMindestbreite in auto mode and otherwise 20.
        ''' </summary>
        Private Sub DevBreitenmodusAnwenden()
            If _ViewDev Is Nothing Then Exit Sub
            Dim autoWert As Boolean = (Me.BreiteAusfuellen = GridEx.eBreiteAusfuellen.Verteilt)
            _ViewDev.OptionsView.ColumnAutoWidth = autoWert
            For Each oColumn As GridColumn In _ViewDev.Columns

                '********** fixe breite - übernommen, sonst nichts machen
                If (DevFesteBreite(oColumn.FieldName)) > 0 Then Continue For

                '********** gewichtete Spalte - übernommen, sonst nichts machen
                If (DevFuellgewicht(oColumn.FieldName)) > 0 Then Continue For

                Dim min As Integer = 20
                If autoWert = True Then min = DevMindestbreite(oColumn.FieldName)
                If oColumn.MinWidth <> min Then oColumn.MinWidth = min

            Next
        End Sub
        ''' <summary>
        ''' Returns a separate list in display order, so changing column properties inside a loop
        ''' does not alter the collection being iterated.
        ''' </summary>
        Private Function DevSichtbareSpalten() As List(Of GridColumn)
            Dim res As New List(Of GridColumn)
            If (_ViewDev Is Nothing) Then Return res
            For Each oColumn As GridColumn In _ViewDev.VisibleColumns
                res.Add(oColumn)
            Next
            Return res
        End Function
        ''' <summary>
        ''' Visible columns in display order, followed by hidden columns in collection order, each
        ''' once.
        ''' </summary>
        Private Function DevSpaltenNachPosition() As List(Of GridColumn)
            Dim res As New List(Of GridColumn)
            If (_ViewDev Is Nothing) Then Return res
            For Each oColumn As GridColumn In _ViewDev.VisibleColumns
                res.Add(oColumn)
            Next
            For Each oColumn As GridColumn In _ViewDev.Columns
                If (res.Contains(oColumn) = True) Then Continue For
                res.Add(oColumn)
            Next
            Return res
        End Function
        ''' <summary>
        ''' Returns the DataType of the source table column, or Nothing if there is no table or no
        ''' such column.
        ''' </summary>
        Private Function DevSpaltentyp(Feldname As String) As Type
            Dim dt As DataTable = DevQuelltabelle()
            If dt Is Nothing Then Return Nothing
            If Not dt.Columns.Contains(Feldname) Then Return Nothing
            Return dt.Columns(Feldname).DataType
        End Function
        ''' <summary>
        ''' Hides excluded columns and applies configured captions, then runs the remaining apply
        ''' steps. Fill weights follow the width mode, so weighted columns end up with
        ''' ColumnAutoWidth off.
        ''' </summary>
        Private Sub DevSpaltenEinrichten()

            If (_ViewDev Is Nothing) Then Exit Sub
            Dim oColumn As GridColumn

            For Each oColumn In _ViewDev.Columns

                '******** diese Spalte ausschließen
                For Each colName As String In ExcludeColumns
                    If String.Equals(colName.Trim(), oColumn.FieldName.Trim(), StringComparison.OrdinalIgnoreCase) Then
                        oColumn.Visible = False
                        Exit For
                    End If
                Next

                For Each kvp As KeyValuePair(Of String, String) In ColumnCaptions
                    If String.Equals(kvp.Key.Trim(), oColumn.FieldName.Trim(), StringComparison.OrdinalIgnoreCase) Then
                        If (kvp.Value Is Nothing) OrElse (kvp.Value.Trim() = "") Then
                            ' A blank configured caption becomes a single space so the header
                            ' stays visibly empty.
                            oColumn.Caption = " "
                        Else
                            oColumn.Caption = kvp.Value
                        End If
                        Exit For
                    End If
                Next

            Next

            DevSpaltendarstellungAnwenden()
            DevSortierverbotAnwenden()
            DevFilterverbotAnwenden()
            DevAnlaufverbotAnwenden()
            ZeilenkopfAnpassen()
            DevBreitenmodusAnwenden()
            DevFuellgewichteAnwenden()
            DevBearbeitungAnwenden()

            EingefroreneSpaltenAnwenden()

            _ViewDev.OptionsSelection.MultiSelect = MultiSelect
            _ViewDev.HorzScrollVisibility = Bildlauf_Nach_DevExpress(_BildlaufWaagerecht)
            _ViewDev.VertScrollVisibility = Bildlauf_Nach_DevExpress(_BildlaufSenkrecht)

            DevRahmenAnwenden()
            _ViewDev.OptionsCustomization.AllowColumnResizing = Me.AllowUserResizeColumns
            _ViewDev.OptionsCustomization.AllowColumnMoving = Me.AllowUserEditColumnPositions

        End Sub
        Private Sub DevBearbeitungAnwenden()
            If (_ViewDev Is Nothing) Then Exit Sub
            ' Cells can be edited only when the grid is not read-only and cell editing is allowed.
            ' The focused-cell highlight and the row focus rectangle follow the same rule.
            Dim editable As Boolean = (_IsReadOnly = False AndAlso _IsCanEditCell = True)
            _ViewDev.OptionsBehavior.Editable = editable
            If editable = True Then _ViewDev.OptionsBehavior.EditorShowMode = EditorShowMode.MouseUp
            _ViewDev.OptionsSelection.EnableAppearanceFocusedCell = editable
            _ViewDev.FocusRectStyle = If(editable = True, DrawFocusRectStyle.RowFocus, DrawFocusRectStyle.None)
            DevMemospaltenAnwenden()
        End Sub
        ''' <summary>
        ''' Pins the first _EingefroreneSpalten visible columns to the left and unpins the rest.
        ''' Example: a value of 2 pins the first two; 0 or less pins none.
        ''' </summary>
        Private Sub EingefroreneSpaltenAnwenden()
            If (_ViewDev Is Nothing) Then Exit Sub
            Dim imBereich As Integer = 0

            For Each oColumn As GridColumn In DevSichtbareSpalten()
                Dim unbedingt As FixedStyle = FixedStyle.None
                If imBereich < _EingefroreneSpalten Then unbedingt = FixedStyle.Left
                If oColumn.Fixed <> unbedingt Then oColumn.Fixed = unbedingt
                imBereich += 1
            Next
        End Sub
        Private Function DevSpalte(Feldname As String) As GridColumn
            If (_ViewDev Is Nothing) Then Return Nothing
            If (Feldname Is Nothing) Then Return Nothing
            ' The name is first mapped through Column_DataBaseFieldName, then matched trimmed and
            ' case-insensitively; the first matching column wins.
            Dim refFeldname As String = Column_DataBaseFieldName(Feldname.Trim())
            For Each oColumn As GridColumn In _ViewDev.Columns
                If String.Equals(oColumn.FieldName.Trim(), refFeldname.Trim(), StringComparison.OrdinalIgnoreCase) = True Then Return oColumn
            Next
            Return Nothing
        End Function
        Private Function DevSpalteAnPosition(Position As Integer) As GridColumn
            If (_ViewDev Is Nothing) Then Return Nothing
            ' The position counts visible columns only; out-of-range positions return Nothing.
            If Position < 0 OrElse Position >= _ViewDev.VisibleColumns.Count Then Return Nothing
            Return _ViewDev.VisibleColumns(Position)
        End Function

        ''' <summary>
        ''' Chooses the visible column set from the registry list; if none of those names resolve to
        ''' a column, from _StandardColumns; failing that, from all columns. AllwaysVisibleColumns
        ''' are always added. Unlisted columns are hidden, listed ones shown, and exclusions
        ''' enforced last before the order is applied.
        ''' </summary>
        Private Sub DevSpaltenlisteAnwenden()
            Dim feldnamen As New List(Of String)
            If (_ViewDev Is Nothing) Then Exit Sub

            If IsSetVisibleColumns = False AndAlso IsSetColumnsPosition = False Then Exit Sub
            ' Both values are needed to address the stored settings.
            If AppTitle.Trim() = "" OrElse RegistryName.Trim() = "" Then Exit Sub

            Dim setz As String = SpaltenlisteAusRegistry("")
            Dim teile() As String
            If setz.Trim() <> "" Then
                ' The stored list is pipe-separated.
                teile = setz.Split("|"c)
                Dim amtStrich As Integer = 0
                Do While amtStrich < teile.Length
                    Dim feldName As String = teile(amtStrich)
                    DevNameAufnehmen(feldnamen, feldName)
                    amtStrich += 1
                Loop
            End If

            If DevAnzahlVorhandener(feldnamen) = 0 Then
                feldnamen.Clear()
                For Each feldName As String In _StandardColumns
                    DevNameAufnehmen(feldnamen, feldName)
                Next
            End If
            If DevAnzahlVorhandener(feldnamen) = 0 Then
                feldnamen.Clear()
                For Each oColumn As GridColumn In _ViewDev.Columns
                    DevNameAufnehmen(feldnamen, oColumn.FieldName)
                Next
            End If

            For Each s As String In AllwaysVisibleColumns
                DevNameAufnehmen(feldnamen, s)
            Next

            For Each oColumn As GridColumn In _ViewDev.Columns
                ' The list holds trimmed uppercase names, so the field name is normalised the same
                ' way before the check.
                If feldnamen.Contains(oColumn.FieldName.Trim().ToUpper()) = True Then Continue For
                If oColumn.Visible = True Then oColumn.Visible = False
            Next
            For Each feldName As String In feldnamen
                Dim oColumn As GridColumn = DevSpalte(feldName)
                If oColumn Is Nothing Then Continue For

                '********** diese Spalte ausschließen
                If IsExcludeColumn(oColumn.FieldName) = True Then Continue For

                If oColumn.Visible <> True Then oColumn.Visible = True
            Next

            ' A final sweep, so an excluded column stays hidden even if something above made it
            ' visible.
            For Each oColumn As GridColumn In _ViewDev.Columns
                If IsExcludeColumn(oColumn.FieldName) = True AndAlso oColumn.Visible = True Then oColumn.Visible = False
            Next
            DevSpaltenreihenfolgeAnwenden()
        End Sub
        ''' <summary>
        ''' Reads the stored pipe-separated order, appends visible columns it does not mention,
        ''' assigns consecutive VisibleIndex values to the visible ones, and saves the merged list
        ''' back. Example: stored "B|A" with visible A, B, C gives B=0, A=1, C=2 and saves "B|A|C|".
        ''' </summary>
        Private Sub DevSpaltenreihenfolgeAnwenden()
            Dim feldnamen As New List(Of String)
            Dim puffer As New System.Text.StringBuilder

            If (_ViewDev Is Nothing) Then Exit Sub
            If IsSetColumnsPosition = False Then Exit Sub
            If CanRestoreColumnProperties(False) = False Then Exit Sub

            'Spalten-Positionen auslesen
            Dim neu As String = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), "")
            Dim teile() As String = neu.Split("|"c)
            Dim amtStrich As Integer = 0
            Do While amtStrich < teile.Length
                Dim feldName As String = teile(amtStrich)
                DevNameAufnehmen(feldnamen, feldName)
                amtStrich += 1
            Loop

            For Each oColumn As GridColumn In _ViewDev.VisibleColumns
                DevNameAufnehmen(feldnamen, oColumn.FieldName)
            Next

            Dim insertPos As Integer = 0
            For Each feldName As String In feldnamen
                ' Every name is saved, including names with no matching or visible column, so
                ' stored positions survive while a column is hidden.
                puffer.Append(feldName + "|")
                Dim oColumn As GridColumn = DevSpalte(feldName)
                If oColumn Is Nothing Then Continue For
                ' Hidden columns do not consume a position.
                If oColumn.Visible = False Then Continue For
                If oColumn.VisibleIndex <> insertPos Then oColumn.VisibleIndex = insertPos
                insertPos += 1
            Next

            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), puffer.ToString())
        End Sub
        ''' <summary>
        ''' Counts the names that resolve to an existing column.
        ''' </summary>
        Private Function DevAnzahlVorhandener(Liste As List(Of String)) As Integer
            Dim res As Integer = 0
            For Each feldName As String In Liste
                If DevSpalte(feldName) Is Nothing Then Continue For
                res += 1
            Next
            Return res
        End Function
        ''' <summary>
        ''' Adds a name trimmed and uppercased; null, empty and duplicate names are ignored.
        ''' </summary>
        Private Sub DevNameAufnehmen(ByRef Liste As List(Of String), Feldname As String)
            If Feldname Is Nothing Then Exit Sub
            Dim feld As String = Feldname.Trim().ToUpper()
            If feld = "" Then Exit Sub
            If Liste.Contains(feld) = True Then Exit Sub
            Liste.Add(feld)
        End Sub
        ''' <summary>
        ''' Restores stored widths. Entries with a width that does not parse or no matching column
        ''' are skipped. A fixed-width column is at least its fixed width; others are at least
        ''' DevMindestbreite and cBreiteJaNein. Afterwards the widths are read back and fixed widths
        ''' and fill weights are reapplied.
        ''' </summary>
        Private Sub DevSpaltenbreitenAnwenden()
            If (_ViewDev Is Nothing) Then Exit Sub
            If IsSetColumnsWidth = False Then Exit Sub
            Dim ss As String = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), "").ToUpper()
            If ss.Trim() = "" Then Exit Sub

            Dim ht As Hashtable = StringToHashTable(ss, True)
            If (ht Is Nothing) Then Exit Sub
            For Each key As String In ht.Keys
                Dim breite As Integer
                If Integer.TryParse(clsFunctions.NZ(ht(key), "").ToString().Trim(), breite) = False Then Continue For

                Dim oC As GridColumn = DevSpalte(key)
                If oC Is Nothing Then Continue For

                Dim fest As Integer = DevFesteBreite(oC.FieldName)
                If fest > 0 Then
                    If breite < fest Then breite = fest
                Else
                    Dim min As Integer = DevMindestbreite(key)
                    If breite < min Then breite = min
                    If breite < cBreiteJaNein Then breite = cBreiteJaNein
                End If

                If oC.Width <> breite Then oC.Width = breite
            Next

            DevSpaltenbreitenErfragen()

            'Fest- und Füllgewichte anwenden
            DevSpaltendarstellungAnwenden()

        End Sub
        ''' <summary>
        ''' Rebuilds _SortedColumns from the view's sort list as "Field|Ascending" or
        ''' "Field|Descending", keeping sort priority order; skipped while loading.
        ''' </summary>
        Private Sub DevSortierungMerken()
            If _ViewDev Is Nothing Then Exit Sub
            If _LoadingInProgress = True Then Exit Sub
            _SortedColumns.Clear()
            For Each oColumn As GridColumn In _ViewDev.SortedColumns
                Dim richtung As ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending
                If oColumn.SortOrder = DevExpress.Data.ColumnSortOrder.Descending Then richtung = ComponentModel.ListSortDirection.Descending
                _SortedColumns.Add(oColumn.FieldName + "|" + richtung.ToString())
            Next
        End Sub

#End Region

#End Region

    End Class
End Namespace
