' Handles the DevExpress grid view's events for the GridEx control and stores and restores the
' column layout: visible columns, their order and their widths. Column layout is written to the
' registry under AppTitle and RegistryName, and ApplyColumnPropertiesToGrid reapplies it inside a
' single BeginUpdate/EndUpdate block. Grid events are passed on to the owner as the control's own
' events. Flags such as _LoadingInProgress, _SelectionInProgress, _AnwenderGeste and
' _BreitenAutomatisch decide when events are suppressed and when the layout is saved. Cell and
' group-row formatting is delegated to the owner through ZelleFormatieren and ZelltextFormatieren,
' and any handler exception is logged instead of passed on. The constructor seeds every field
' before the grid is built.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Text
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Logging
Imports NORNERIO.Standard.DevEx
Imports DevExpress.XtraGrid.Views.Base
Imports System.Security.AccessControl
Imports System.Data.SqlTypes
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports OdsReaderWriter
Imports DevExpress.Utils.CommonDialogs.Internal
Imports NORNERIO.Standard.WinForms
Imports System.Drawing

Namespace DevEx

    Partial Public Class GridEx
        Inherits ctlBase
        Implements System.ComponentModel.ISupportInitialize


        '' Sortierung anwenden bei Systemänderungen
        ''' <summary>
        '''   Wendet die zwischengespeicherte Sortierung erneut auf das Devexpress-Grid an.
        ''' </summary>
        Private Sub DevSortierungAnwenden()

            ' Entries in _SortedColumns have the form "FieldName|Direction". The method only sets
            ' SortOrder on the columns listed there, so columns not in the list keep their current
            ' sort order.
            If _ViewDev Is Nothing Then Exit Sub
            If _SortedColumns.Count = 0 Then Exit Sub

            'Sortierung anwenden
            For Each SortCol As String In _SortedColumns

                ' Only entries with exactly two parts are used. An entry with a missing or extra
                ' "|" segment is skipped silently, as is a field name that DevSpalte cannot find.
                Dim parts() As String = SortCol.Split("|"c)
                If parts.Length <> 2 Then Continue For

                Dim grdCol As GridColumn = DevSpalte(parts(0))
                If grdCol Is Nothing Then Continue For

                ' The direction is trimmed and compared case-insensitively. "NAME| descending"
                ' sorts descending, while any other text, including an empty direction, sorts
                ' ascending.
                If parts(1).Trim.ToUpper = "DESCENDING" Then
                    grdCol.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                Else
                    grdCol.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                End If

            Next

        End Sub


        ''' <summary>
        ''' SortierungGeaendert is raised before DevSortierungMerken runs, so owner handlers run
        ''' before that call.
        ''' </summary>
        Private Sub ViewDev_EndSorting(sender As Object, e As EventArgs) Handles _ViewDev.EndSorting
            RaiseEvent SortierungGeaendert()
            DevSortierungMerken()
        End Sub

        ''' <summary>
        ''' Speichert die sichtbaren Spalten, ihre Reihenfolge und die Spaltenbreiten in der Registry.
        ''' </summary>
        Private Sub DevSpaltenlayoutSpeichern()

            Dim Spalte As GridColumn

            Dim LayoutSichtbar As New List(Of String)
            Dim LayoutSortiert As New StringBuilder
            Dim Breiten As Hashtable

            ' Nothing is saved without a view, while automatic widths are active, or when
            ' CanRestoreColumnProperties(True) refuses. In those states the grid widths do not
            ' reflect the user's own layout.
            If _ViewDev Is Nothing Then Exit Sub
            If _BreitenAutomatisch Then Exit Sub
            If CanRestoreColumnProperties(True) = False Then Exit Sub

            ' Wenn ein anderes Objekt gestylt wird als das eingerichtete, von seinem Inhalt komplett getrennte Objekt dann keine Aktionen vollziehen:
            If String.Equals(RegistryName.Trim, _RegistryNameGebunden.Trim, StringComparison.OrdinalIgnoreCase) = False Then Exit Sub

            ' Gespeicherte Spaltenbreiten lesen
            Breiten = StringToHashTable(Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), "").ToUpper)
            ' The stored widths are read first, so entries for columns that are hidden right now
            ' survive the rewrite. Stored "A#100|B#120" with only A visible at width 150 leaves A
            ' at 150 and B at its old 120.
            If Breiten Is Nothing Then Breiten = New Hashtable

            ' Alle Spaltenbreiten der sichtbaren Spalten neu nehmen
            For Each Spalte In _ViewDev.VisibleColumns

                Dim FeldName As String = Spalte.FieldName.Trim.ToUpper
                ' Columns without a field name cannot be named in the registry strings, so they
                ' are left out of all three lists.
                If FeldName = "" Then Continue For

                ' Sichtbarkeit
                LayoutSichtbar.Add(FeldName)
                ' Every name gets a trailing separator, so visible columns A and B are written as
                ' "A|B|".
                LayoutSortiert.Append(FeldName & "|")

                ' Breiten
                Dim BreiteAusSpalte As Integer = Spalte.Width
                ' A width below cBreiteJaNein is raised to that minimum before it is stored, so a
                ' column narrowed to almost nothing comes back at a usable width.
                If BreiteAusSpalte < cBreiteJaNein Then BreiteAusSpalte = cBreiteJaNein

                ' Hashtable.Add throws on an existing key, so the old width is removed before the
                ' new one is added.
                If Breiten.ContainsKey(FeldName) Then Breiten.Remove(FeldName)
                Breiten.Add(FeldName, BreiteAusSpalte)

            Next Spalte

            ' Liste der sichtbaren Spalten speichern
            If IsSetVisibleColumns Then Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), LayoutSortiert.ToString)

            ' Reihenfolge der Spalten
            If IsSetColumnsPosition Then Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), DevReihenfolgeUeberlagern(LayoutSichtbar))

            ' Breiten aller Spalten
            If IsSetColumnsWidth Then Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), HashtableToString(Breiten))

        End Sub


        ''' <summary>
        ''' Überlagert die sichtbaren Spalten und unsichtbaren Spalten zu einer vollständigen Liste.<br/>
        ''' Es wird eingefügt, an welcher Stelle die nicht sichtbaren Spalten stehen werden, wenn sie eingeblendet werden.
        ''' </summary>
        ''' <param name="SichtbareNamen">sichtbare Spalten in der gewünschten Reihenfolge</param>
        ''' <returns>vollständige Liste aller Spalten.</returns>
        Private Function DevReihenfolgeUeberlagern(ByVal SichtbareNamen As List(Of String)) As String

            ' Liste der Spaltenreihenfolge in der gespeicherten Form
            Dim Layout As String() = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), "").Split("|"c)
            ' AlteReihenfolge holds the previously stored order plus any newly visible names.
            ' AlteReihenfolgeSpalten and Vorgaenger are parallel lists: each hidden column
            ' together with the visible column that last came before it.
            Dim AlteReihenfolge As New List(Of String)
            Dim AlteReihenfolgeSpalten As New List(Of String)
            Dim Vorgaenger As New List(Of String)
            Dim Verschmolzen As New StringBuilder

            ' Reihenfolge in Liste laden
            Dim AlterName As String = ""
            ' The registry string ends in "|", so splitting it also yields an empty last element,
            ' which goes through DevNameAufnehmen like any other name.
            For Each AktuellerName As String In Layout
                DevNameAufnehmen(AlteReihenfolge, AktuellerName)
            Next AktuellerName

            ' Sichtbare Spalten aufnehmen, die NICHT gespeichert sind
            For Each AktuellerName As String In SichtbareNamen
                DevNameAufnehmen(AlteReihenfolge, AktuellerName)
            Next AktuellerName

            ' Unsichtbare Spalten in ihre Position einsortieren
            For Each AktuellerName As String In AlteReihenfolge
                ' Contains compares case-sensitively, so stored names must match the upper-case
                ' field names that DevSpaltenlayoutSpeichern passes in.
                If SichtbareNamen.Contains(AktuellerName) Then
                    ' AlterName starts empty, so hidden columns that come before the first visible
                    ' one get "" as predecessor and are later placed at the front.
                    AlterName = AktuellerName
                Else
                    AlteReihenfolgeSpalten.Add(AktuellerName)
                    Vorgaenger.Add(AlterName)
                End If
            Next AktuellerName

            ' Unsichtbare Spalten am Anfang einkopieren
            For i As Integer = 0 To AlteReihenfolgeSpalten.Count - 1
                ' Example: old order A,X,B,Y with visible B,A gives X the predecessor A and Y the
                ' predecessor B. No predecessor is empty, so nothing is placed at the front here.
                If Vorgaenger(i) = "" Then Verschmolzen.Append(AlteReihenfolgeSpalten(i) & "|")
            Next

            ' Spalten in gewünschter Reihenfolge einkopieren
            For Each SpaltenName As String In SichtbareNamen
                Verschmolzen.Append(SpaltenName & "|")
                ' After each visible name, the hidden columns that followed it are appended in
                ' their old order. For the example this yields "B|Y|A|X|", so X reappears next to
                ' A when it is shown again.
                For i As Integer = 0 To AlteReihenfolgeSpalten.Count - 1
                    If Vorgaenger(i) = SpaltenName Then Verschmolzen.Append(AlteReihenfolgeSpalten(i) & "|")
                Next i
            Next SpaltenName

            Return Verschmolzen.ToString

        End Function

        ''' <summary>
        ''' Wird ausgelöst, wenn der Benutzer die Breite einer Spalte ändert, z.B. durch Drag &amp; Drop.<br/>
        ''' Nur Änderungen der Spaltenbreiten sollen gemeldet werden.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub ViewDev_ColumnWidthChanged(sender As Object, e As ColumnEventArgs) Handles _ViewDev.ColumnWidthChanged

            ' The layout is saved on a user gesture before the loading and fixed-width checks
            ' below, so a user's resize is stored even while those flags would suppress the
            ' notification.
            If _AnwenderGeste Then DevSpaltenlayoutSpeichern()

            ' Keine Aktionen, solange Spalten gefüllt werden
            If _LoadingInProgress Then Exit Sub

            ' Keine Meldung, solange feste oder automatische Breiten gesetzt werden
            If _FesteBreitenLaufen Then Exit Sub
            If _BreitenAutomatisch Then Exit Sub
            ' Once the user has resized a column, the fill column is no longer known to be
            ' stretched. Clearing _AufgefuellteSpalte and _AufgefuelltUm stops that stretch from
            ' being treated as still applied.
            If e.Column Is Nothing Then Exit Sub

            ' Diese Spalte ist nicht mehr aufgefüllt
            _AufgefuellteSpalte = Nothing
            _AufgefuelltUm = 0

            ' Veränderung an den Eigentümer weitermelden
            RaiseEvent SpaltenbreiteGeaendert(e.Column.FieldName, e.Column.Width)

        End Sub

        ''' <summary>
        ''' Spaltenlayout speichern, wenn der Anwender die Spaltenstellung ändert.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub ViewDev_ColumnPositionChanged(sender As Object, e As EventArgs) Handles _ViewDev.ColumnPositionChanged

            ' Only moves made by the user are saved. Column moves made by code while restoring a
            ' layout leave the registry untouched.
            If _AnwenderGeste Then DevSpaltenlayoutSpeichern()

        End Sub

        Private Sub ApplyColumnPropertiesToGrid()
            If _ViewDev Is Nothing Then Exit Sub

            ' The scroll position is captured before the layout changes, because rebuilding
            ' columns and widths inside the update block can move the visible area.
            Dim LeftCoord As Integer = _ViewDev.LeftCoord
            Dim TopRowIndex As Integer = _ViewDev.TopRowIndex

            _ViewDev.BeginUpdate()

            ' The order matters: the column list first decides which columns exist visibly, widths
            ' are then set on those columns, and sorting comes last. Finally guarantees EndUpdate
            ' even if a step throws, so the view is never left locked.
            Try
                DevSpaltenlisteAnwenden()
                DevSpaltenbreitenAnwenden()
                DevSortierungAnwenden()
            Finally
                _ViewDev.EndUpdate()
            End Try

            ' Horizontal and vertical scroll positions are restored after EndUpdate, once the new
            ' layout is in effect.
            _ViewDev.LeftCoord = LeftCoord
            _ViewDev.TopRowIndex = TopRowIndex
        End Sub

        ''' <summary>
        ''' Aktiviert oder unterdrückt die Filterzeile  (devExpress).
        ''' </summary>
        Private Sub UpdateFilterBar()
            If _ViewDev IsNot Nothing Then
                ' Without a view the setting stays only in _IsShowFilterBar and must be applied
                ' again once a view exists.
                _ViewDev.OptionsView.ShowAutoFilterRow = _IsShowFilterBar
            End If
        End Sub


        Public ReadOnly Property IsFieldVisible(ByVal FieldName As String) As Boolean
            Get

                ' Die Daten des Formulars sollen nicht mehr gespeichert werden -> Feldliste gab es noch nie
                If Me.AppTitle = "" Then Return True
                ' Without an application title, a registry name or IsSetVisibleColumns, no column
                ' list is ever stored, so every field counts as visible.
                If Me.RegistryName = "" Then Return True
                If IsSetVisibleColumns = False Then Return True

                'Ist eine Feldreihenfolge vorhanden?
                Dim LayoutGespeichert As String = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), "").ToUpper
                Dim FeldReihenfolge() As String = LayoutGespeichert.Split("|"c)
                ' All comparisons here trim and upper-case both sides, so "name " and "NAME"
                ' match.
                If LayoutGespeichert.Trim = "" Then

                    ' Keine gespeicherten Spalteninformationen: So tun als sei die Standardreihenfolge gespeichert und die prüfen
                    If _StandardColumns.Count > 0 Then

                        For Each Wert As String In _StandardColumns
                            If Wert.Trim.ToUpper = FieldName.Trim.ToUpper Then
                                Return True
                            End If
                        Next Wert

                    Else

                        For Each col As GridColumn In _ViewDev.Columns
                            If col.FieldName.Trim.ToUpper = FieldName.Trim.ToUpper Then
                                Return True
                            End If
                        Next col
                        Return False

                    End If

                Else

                    ' Reihenfolge betrachten, doch auch Felder mitnehmen, die noch nicht als bekannt gemeldet wurden,
                    ' Weitere Felder könnten neu definiert worden sein.
                    For Each SpaltenName In FeldReihenfolge
                        ' The saved list only proves visibility. A field missing from it may still
                        ' be visible through AllwaysVisibleColumns below.
                        If SpaltenName.Trim.ToUpper = FieldName.Trim.ToUpper Then
                            Return True
                        End If
                    Next SpaltenName

                End If


                ' Immer sichtbare Spalten
                For Each Spaltenname As String In AllwaysVisibleColumns
                    If Spaltenname.Trim.ToUpper = FieldName.Trim.ToUpper Then
                        Return True
                    End If
                Next Spaltenname

                Return False
            End Get

        End Property

        ''' <summary>
        ''' Sortieren eines Spaltenobjektes und gleiches für die Kopfzeile zugänglich machen.
        ''' </summary>
        ''' <param name="ColumnName">Datenbankname der Spalte, die sortiert werden soll. Der DevExpress-Spaltenname ist gleich, oder leer, wenn Id Spalte nicht vorhanden ist</param>
        ''' <param name="Desc">Absteigendsortieren?</param>
        ''' <returns>True, wenn die Spalte sortiert wurde, False bei ungültigem Eingabewert (Spalte nicht vorhanden o.ä.)</returns>
        Public Function SortColumn(ByVal ColumnName As String,
                                   ByVal Desc As Boolean) As Boolean
            Dim PhysicalColumnName As String
            ' False is returned when there is no view or when the name mapped through
            ' Column_DataBaseFieldName has no grid column. Otherwise the sort is handed to
            ' SortierenNach.
            If _ViewDev Is Nothing Then Return False

            PhysicalColumnName = Column_DataBaseFieldName(ColumnName)
            If DevSpalte(PhysicalColumnName) Is Nothing Then Return False
            SortierenNach(PhysicalColumnName, Desc, False)
            Return True

        End Function

        Private Sub TableControl_MouseMove(sender As Object, e As MouseEventArgs) Handles _GridDev.MouseMove

            ' The event fires only after a move of more than 2 pixels on either axis, and the
            ' stored point is only updated when it fires. A drift from (10,10) to (11,12) is
            ' ignored; reaching (13,10) fires and resets the point there.
            If Math.Abs(_Mouse_X - e.X) > 2 OrElse Math.Abs(_Mouse_Y - e.Y) > 2 Then

                RaiseEvent TableControlMouseMove(Me, e)

                _Mouse_X = e.X
                _Mouse_Y = e.Y

            End If

        End Sub

        Private Function StringToHashTable(ByVal Value As String,
                                           Optional ByVal SetValueToUpper As Boolean = True) As Hashtable

            Dim Liste As New Hashtable
            ' The format is "KEY#VALUE" pairs separated by "|". Pairs without exactly one "#" are
            ' skipped, keys are always upper-cased, and a later duplicate key replaces the earlier
            ' one.
            Dim ValueParts As String() = Value.Split("|"c)
            Dim KeyValue As String()

            For Each ValuePart As String In ValueParts
                KeyValue = ValuePart.Split("#"c)
                If KeyValue.Length <> 2 Then Continue For
                If Liste.ContainsKey(KeyValue(0).ToUpper.ToString) Then Liste.Remove(KeyValue(0).ToUpper.ToString)
                ' Example: "a#10|b#x|c" gives A→"10" and B→"X" with the default, and B→"x" when
                ' SetValueToUpper is False; "c" is dropped. All values are strings.
                If SetValueToUpper Then
                    Liste.Add(KeyValue(0).ToUpper.ToString, KeyValue(1).ToUpper.ToString)
                Else
                    Liste.Add(KeyValue(0).ToUpper.ToString, KeyValue(1).ToString)
                End If
            Next ValuePart

            Return Liste

        End Function

        ''' <summary>
        ''' This is a shared default. The constructor copies it into _ListItemSize, so changing it
        ''' affects only grids created afterwards.
        ''' </summary>
        Public Shared Property VorgabeListItemSize As eListItemSize
            Get
                Return _VorgabeListItemSize
            End Get
            Set(value As eListItemSize)
                _VorgabeListItemSize = value
            End Set
        End Property

        ''' <summary>
        ''' This is a shared default, like VorgabeListItemSize. The constructor copies it into
        ''' _ListItemFont, so existing grids keep their font.
        ''' </summary>
        Public Shared Property VorgabeListItemFont As eListItemFont
            Get
                Return _VorgabeListItemFont
            End Get
            Set(value As eListItemFont)
                _VorgabeListItemFont = value
            End Set
        End Property

        ''' <summary>
        ''' Every field gets its starting value before DevExpressAufbauen builds the grid, and the
        ''' context menu is created after that.
        ''' </summary>
        Public Sub New()

            _GridDev = Nothing
            _ViewDev = Nothing
            _RestbreiteLaeuft = False
            _BreitenAutomatisch = False
            _AnwenderGeste = False
            _AufgefuellteSpalte = Nothing
            _AufgefuelltUm = 0
            _RestbreiteVorgemerkt = False
            _DevBildlisten = New Dictionary(Of String, ImageList)
            _DevEditoren = New Dictionary(Of String, RepositoryItem)
            _DevSpaltenEditor = New Dictionary(Of String, String)
            _DevEditorGesperrt = Nothing
            _DevKaestchenGesperrt = New Dictionary(Of RepositoryItem, RepositoryItem)
            _DevMemoSpalten = New List(Of String)
            _DevEditorMemo = Nothing
            _DevEditorMemoRuhe = Nothing
            _DevZellEditor = New Dictionary(Of String, String)
            _DevZellKurzinfo = New Dictionary(Of String, String)
            _DevZellBildnummer = New Dictionary(Of String, String)
            _DevZellRandLinks = New Dictionary(Of String, String)
            _DevFesteBreiten = New Dictionary(Of String, Integer)
            _DevFuellgewichte = New Dictionary(Of String, Integer)
            _DevNichtAnlaufbar = New List(Of String)
            _FokusLaeuft = False
            _TabRichtung = 0
            _ZeilenRichtung = 0
            _FuellgewichteLaufen = False
            _DevZeilenHintergrund = New Dictionary(Of Integer, Color)
            _Reg = Nothing
            _Res = Nothing
            _IsInit = False
            _LoadingInProgress = False
            _SelectionInProgress = False
            _RegistryName = ""
            _RegistryNameGebunden = ""
            _DataBaseColumns = New List(Of String)
            _StandardColumns = New List(Of String)
            _AllColumns = New List(Of String)
            _StandardColumnsIntern = New List(Of String)
            _AllColumnsIntern = New List(Of String)
            _FixedColumnWidths = New Dictionary(Of String, Integer)
            _FixedColumnWidthsType = New Dictionary(Of System.Type, Integer)
            _MinimumColumnWidths = New Dictionary(Of String, Integer)
            _MinimumColumnWidthsType = New Dictionary(Of System.Type, Integer)
            _ColumnCaptionsUser = New Dictionary(Of String, String)
            _IsShowFilterBar = False
            _SortedColumns = New List(Of String)
            ' These two values are overwritten by the shared defaults further down, so
            ' VorgabeListItemFont and VorgabeListItemSize decide the result.
            _ListItemFont = eListItemFont.MicrosoftSansSerif
            _ListItemSize = eListItemSize.Small
            _RahmenSichtbar = True
            _FusszeileSichtbar = False
            _Fusszeilentext = ""
            _IsUseAlternatingRowColor = True
            _LastErrorMessage = ""
            _ViewDataTable = Nothing
            _AllowDropDBFFiles = False
            _Mouse_X = 0
            _Mouse_Y = 0
            _CellStyles = New SortedDictionary(Of Integer, clsCellStyle)
            _IsReadOnly = False
            _MultiSelect = True
            _ShowRowHeaders = True
            _KurzinfoEingehaengt = False
            _Sperrtiefe = 0
            _BreitenNachEndUpdate = False
            ' _AusdruecklicheBreiten and _SpaltenFormate look up field names case-insensitively.
            ' The other string-keyed dictionaries use the default comparer and are case-sensitive.
            _AusdruecklicheBreiten = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            ' AutomatischeSpaltenbreiten is set through its property rather than its field, so
            ' whatever its setter does runs during construction.
            AutomatischeSpaltenbreiten = True
            _BildlaufWaagerecht = eBildlauf.BeiBedarf
            _BildlaufSenkrecht = eBildlauf.BeiBedarf
            _BreiteAusfuellen = eBreiteAusfuellen.BeiEinerSpalte
            _SpaltenFormate = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            _FesteBreitenLaufen = False
            _FesteBreitenGesetzt = New HashSet(Of GridColumn)
            _SortierenErlaubt = True
            _EingefroreneSpalten = 0
            _IsCanEditCell = False
            _GruppenkopfBeschriftung = ""
            _ZeilenkopfSymbol = Nothing
            _LastContextMenuValue = ""
            _MenuHelfer = New clsContextMenu()
            _ContextMenuInt = Nothing
            _ContextMenuDev = Nothing
            _ColSelection = Nothing
            _TimerSelction = Nothing
            FilterBarModus = eFilterBarModus.Extended
            IsUseInternColumnRemove = False
            IsUseInternColumnSelection = False
            AllowUserResizeRows = True
            _AllowUserResizeColumns = True
            _AllowUserFilterColumns = True
            AllowUserEditColumnPositions = True
            MaxRowsFilterBar = 50000
            ColumnMinWidth = 80
            IsSetVisibleColumns = True
            IsSetColumnsPosition = True
            IsSetColumnsWidth = True
            IsSetColumnsCaptions = True
            _ColumnCaptions = New Dictionary(Of String, String)
            _IsUseGridLines = True
            IsUseAutoColumnWidths = False
            IsToolTipVisible = True
            AllwaysVisibleColumns = New List(Of String)
            ExcludeColumns = New List(Of String)
            AlternatingRowColor = Color.FromArgb(255, 255, 225)
            SelectionBackColor = Color.FromArgb(192, 221, 252)
            SelectionTextColor = Color.Black
            TextColor = Color.Black
            HeaderTextColor = Color.Black
            AppTitle = ""
            RegistryType = ""
            InternContextmenuOnHeaders_ShowColumnSchema = False
            InternContextmenuOnHeaders_ShowEnableFilterBar = False
            InternContextmenuOnHeaders_ShowRemoveColumn = False
            InternContextmenuOnHeaders_ShowRenameColumn = False
            InternContextmenuOnHeaders_ShowColumnSelector = False
            InternContextmenuOnHeaders_ShowSetColumnWidths = False
            InternContextmenuOnHeaders_Enabled = False

            _ListItemSize = VorgabeListItemSize
            _ListItemFont = VorgabeListItemFont

            DevExpressAufbauen()

            ' Type-based minimum widths are reset to a fixed set: 100 for DateTime, 80 for Boolean
            ' and 240 for Guid columns. Type.GetType resolves these core types by their full
            ' names.
            MinimumColumnWidthsType_Clear()
            MinimumColumnWidthsType_Set(System.Type.GetType("System.DateTime"), 100)
            MinimumColumnWidthsType_Set(System.Type.GetType("System.Boolean"), 80)
            MinimumColumnWidthsType_Set(System.Type.GetType("System.Guid"), 240)

            CreateContextMenu()

            Me.RightToLeft = System.Windows.Forms.RightToLeft.No

        End Sub

        Private Sub _ViewDev_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles _ViewDev.FocusedRowChanged
            ' The direction is recorded even while a selection is being made by code. Only the
            ' SelectionChanged notification is suppressed during _SelectionInProgress.
            ZeilenrichtungMerken(e.PrevFocusedRowHandle, e.FocusedRowHandle)
            If _SelectionInProgress Then Exit Sub
            RaiseEvent SelectionChanged()
        End Sub

        ''' <summary>
        ''' Merkt sich die Richtung des letzten Zeilenwechsels bis zur nächsten Nachrichtenverarbeitung.
        ''' </summary>
        Private Sub ZeilenrichtungMerken(ByVal Vorher As Integer, ByVal Jetzt As Integer)

            ' Nothing is recorded while focus is being set by code, for negative handles (group
            ' and special rows), or when the row did not change.
            If _FokusLaeuft Then Exit Sub
            If Vorher < 0 OrElse Jetzt < 0 OrElse Vorher = Jetzt Then Exit Sub

            ' Only the sign is kept: moving from handle 3 to 7 gives +1 and from 7 to 3 gives −1.
            _ZeilenRichtung = Math.Sign(Jetzt - Vorher)

            If Not IsHandleCreated Then Exit Sub

            ' The reset is queued with BeginInvoke, so the direction stays readable only until the
            ' queued messages are processed. Without a window handle it stays set, and if queuing
            ' fails it is cleared at once.
            Try
                BeginInvoke(New Action(Sub() _ZeilenRichtung = 0))
            Catch ex As Exception
                _ZeilenRichtung = 0
            End Try

        End Sub

        Private Sub _ViewDev_RowCountChanged(sender As Object, e As EventArgs) Handles _ViewDev.RowCountChanged
            ' A changed row count can change whether a vertical scrollbar is shown, so the
            ' remaining width is recalculated before the owner is notified.
            DevRestbreiteNachLayout()
            RaiseEvent ZeilenzahlGeaendert()
        End Sub

        Private Sub _ViewDev_ColumnFilterChanged(sender As Object, e As EventArgs) Handles _ViewDev.ColumnFilterChanged
            ' Filters set while data is loading are not reported as user filter changes.
            If _LoadingInProgress Then Exit Sub
            RaiseEvent RecordFiltersChanged()
        End Sub

        Private Sub _ViewDev_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles _ViewDev.SelectionChanged
            If _SelectionInProgress Then Exit Sub
            RaiseEvent SelectionChanged()
        End Sub

        Private Sub _ViewDev_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles _ViewDev.CellValueChanged
            If e Is Nothing OrElse e.Column Is Nothing Then Exit Sub
            ' Negative handles (group and special rows) have no data row, so no edit is reported
            ' for them.
            If e.RowHandle < 0 Then Exit Sub
            ZelleBearbeitetAusloesen(HandleZuZeilennummer(e.RowHandle), e.Column.FieldName, e.Value)
        End Sub

        Private Sub ZelleBearbeitetAusloesen(ByVal Zeilennummer As Integer, ByVal Spaltenname As String, ByVal Wert As Object)

            ' The converted row number is checked again, so a handle that maps to no data row
            ' raises nothing.
            If Zeilennummer < 0 Then Exit Sub

            Dim Argumente As New ZelleBearbeitetEventArgs(Zeilennummer, Spaltenname, Wert)

            ' An exception in an owner handler is logged through AddTraceLog instead of passing
            ' into the grid's event processing.
            Try
                RaiseEvent ZelleBearbeitet(Argumente)
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZelleBearbeitet: " & ex.Message)
            End Try

        End Sub

        Private Sub _ViewDev_CustomDrawGroupRow(sender As Object, e As RowObjectCustomDrawEventArgs) Handles _ViewDev.CustomDrawGroupRow

            If _ViewDev Is Nothing Then Exit Sub

            Dim Info As GridGroupRowInfo = TryCast(e.Info, GridGroupRowInfo)
            If Info Is Nothing Then Exit Sub

            Dim Argumente As ZelltextEventArgs
            ' The owner receives the group's child row count and group value. If reading them
            ' fails, the grid draws its default group text.
            Try
                Argumente = New ZelltextEventArgs(_ViewDev.GetChildRowCount(e.RowHandle), _ViewDev.GetGroupRowValue(e.RowHandle))
            Catch ex As Exception
                RaiseEvent AddTraceLog("Gruppenkopf lesen: " & ex.Message)
                Exit Sub
            End Try

            Try
                RaiseEvent ZelltextFormatieren(Argumente)
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZelltextFormatieren (Gruppenkopf): " & ex.Message)
                Exit Sub
            End Try

            ' If the owner did not set a display text, the grid draws its own text. Otherwise the
            ' new text is drawn with default drawing, and Handled stops a second drawing pass.
            If Not Argumente.AnzeigetextGesetzt Then Exit Sub

            Info.GroupText = Argumente.Anzeigetext
            e.DefaultDraw()
            e.Handled = True

        End Sub

        ''' <summary>
        ''' Belegt die Formatangaben einer Zelle vor und lässt sie vom Eigentümer anpassen.
        ''' </summary>
        ''' <returns>Die Formatangaben oder Nothing, wenn der Eigentümer einen Fehler ausgelöst hat.</returns>
        Private Function DevZellformatHolen(ByVal Spaltenname As String,
                                            ByVal Spaltentyp As System.Type,
                                            ByVal Zeilennummer As Integer,
                                            ByVal WertLeser As Func(Of String, Object),
                                            ByVal Schreibgeschuetzt As Boolean,
                                            ByVal Herkunft As String,
                                            ByVal Vordergrund As Color,
                                            ByVal Hintergrund As Color,
                                            ByVal Schriftschnitt As FontStyle) As ZellFormatEventArgs

            ' The row number is passed as a closure, and WertLeser lets the handler read other
            ' fields of the same row by name.
            Dim Argumente As New ZellFormatEventArgs(Spaltenname, Spaltentyp, False, WertLeser, Function() Zeilennummer)

            Dim HintergrundAnzeige As Color = Hintergrund
            Dim ZeilenFarbe As Color = ZeilenHintergrund(Zeilennummer)
            ' A row background from ZeilenHintergrund overrides the appearance background unless
            ' it is Color.Empty.
            If ZeilenFarbe <> Color.Empty Then HintergrundAnzeige = ZeilenFarbe

            ' The pre-filled values include the cell's image number and tooltip from
            ' _DevZellKurzinfo, so a handler only needs to change what differs.
            Argumente.Vorbelegen(Vordergrund, HintergrundAnzeige, Schriftschnitt, "", ZellBildnummer(Zeilennummer, Spaltenname), Nothing, False, Schreibgeschuetzt, System.Windows.Forms.HorizontalAlignment.Left, ZellangabeLesen(_DevZellKurzinfo, Zeilennummer, Spaltenname))

            Try
                RaiseEvent ZelleFormatieren(Argumente)
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZelleFormatieren (" & Herkunft & "): " & ex.Message)
                ' Nothing signals a failed handler, and every caller then leaves the cell as it
                ' is. Herkunft only labels the log entry.
                Return Nothing
            End Try

            Return Argumente

        End Function

        Private Shared Function AusrichtungDevExpress(ByVal Wert As System.Windows.Forms.HorizontalAlignment) As DevExpress.Utils.HorzAlignment

            ' Center maps to Center and Right to Far. Left, and any other value, falls through to
            ' Near.
            Select Case Wert
                Case System.Windows.Forms.HorizontalAlignment.Center
                    Return DevExpress.Utils.HorzAlignment.Center
                Case System.Windows.Forms.HorizontalAlignment.Right
                    Return DevExpress.Utils.HorzAlignment.Far
            End Select

            Return DevExpress.Utils.HorzAlignment.Near

        End Function

        Private Sub _ViewDev_ShowingEditor(sender As Object, e As CancelEventArgs) Handles _ViewDev.ShowingEditor

            If _ViewDev Is Nothing Then Exit Sub
            If _ViewDev.FocusedColumn Is Nothing Then Exit Sub

            Dim Zeilenhandle As Integer = _ViewDev.FocusedRowHandle
            If Zeilenhandle < 0 Then Exit Sub

            Dim Spalte As GridColumn = _ViewDev.FocusedColumn
            ' No appearance exists at this point, so empty colors and the regular font style are
            ' passed. The read-only default comes from the column's AllowEdit.
            Dim Zellformat As ZellFormatEventArgs = DevZellformatHolen(Spalte.FieldName, Spalte.ColumnType, HandleZuZeilennummer(Zeilenhandle),
                                                                       Function(Feldname As String) _ViewDev.GetRowCellValue(Zeilenhandle, Feldname),
                                                                       Not Spalte.OptionsColumn.AllowEdit, "ShowingEditor",
                                                                       Color.Empty, Color.Empty, FontStyle.Regular)
            If Zellformat Is Nothing Then Exit Sub

            ' The editor is cancelled only when the owner explicitly marks the cell read-only.
            ' Clearing the flag cannot open editing on a column whose AllowEdit is False, because
            ' this code only ever cancels.
            If Zellformat.SchreibgeschuetztGesetzt AndAlso Zellformat.Schreibgeschuetzt Then e.Cancel = True

        End Sub

        ''' <summary>
        ''' This runs for every painted cell, so the owner's ZelleFormatieren handler is called on
        ''' each repaint.
        ''' </summary>
        Private Sub _ViewDev_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles _ViewDev.RowCellStyle

            If e.RowHandle < 0 Then Exit Sub
            If e.Column Is Nothing Then Exit Sub

            Dim Zeilennummer As Integer = HandleZuZeilennummer(e.RowHandle)
            Dim Zellformat As ZellFormatEventArgs = DevZellformatHolen(e.Column.FieldName, e.Column.ColumnType, Zeilennummer,
                                                                       Function(Feldname As String) _ViewDev.GetRowCellValue(e.RowHandle, Feldname),
                                                                       Not e.Column.OptionsColumn.AllowEdit, "RowCellStyle",
                                                                       e.Appearance.ForeColor, e.Appearance.BackColor,
                                                                       If(e.Appearance.Font Is Nothing, FontStyle.Regular, e.Appearance.Font.Style))
            If Zellformat Is Nothing Then Exit Sub

            If Zellformat.FormatGesetzt Then
                Dim BisherigesFormat As String = ""
                ' The format is stored per column and compared ordinally, so repeated paints with
                ' an unchanged format queue nothing. A change is applied later through BeginInvoke
                ' instead of inside the paint event.
                If Not _SpaltenFormate.TryGetValue(e.Column.FieldName, BisherigesFormat) OrElse Not String.Equals(BisherigesFormat, Zellformat.Format, StringComparison.Ordinal) Then
                    _SpaltenFormate(e.Column.FieldName) = Zellformat.Format
                    If IsHandleCreated AndAlso Not IsDisposed Then BeginInvoke(New MethodInvoker(AddressOf DevSpaltendarstellungAnwenden))
                End If
            End If

            ' Only values the handler explicitly set are copied into the appearance. Everything
            ' else keeps the grid's default styling.
            If Zellformat.TextfarbeGesetzt Then e.Appearance.ForeColor = Zellformat.Textfarbe
            If Zellformat.HintergrundGesetzt Then e.Appearance.BackColor = Zellformat.Hintergrund
            ' The font is fetched from the cache, so the same base font and style reuse one Font
            ' object instead of creating one per painted cell.
            If Zellformat.SchriftschnittGesetzt AndAlso e.Appearance.Font IsNot Nothing Then e.Appearance.Font = DevSchriftHolen(e.Appearance.Font, Zellformat.Schriftschnitt)
            If Zellformat.AusrichtungGesetzt Then e.Appearance.TextOptions.HAlignment = AusrichtungDevExpress(Zellformat.Ausrichtung)
            If Zellformat.UmbrechenGesetzt Then e.Appearance.TextOptions.WordWrap = If(Zellformat.Umbrechen, DevExpress.Utils.WordWrap.Wrap, DevExpress.Utils.WordWrap.NoWrap)

        End Sub

        ''' <summary>
        ''' Keys pair a base Font with a style. Tuple equality compares the components with Equals.
        ''' </summary>
        Private ReadOnly _DevSchriftCache As New Dictionary(Of Tuple(Of Font, FontStyle), Font)

        ''' <summary>
        ''' Liefert eine Schrift mit dem gewünschten Schnitt und verwendet sie für gleiche Anfragen wieder.
        ''' </summary>
        Private Function DevSchriftHolen(ByVal Basis As Font, ByVal Schnitt As FontStyle) As Font
            Dim Schluessel As Tuple(Of Font, FontStyle) = Tuple.Create(Basis, Schnitt)
            Dim Schrift As Font = Nothing
            ' A Font is created only on the first request for a combination, and every later
            ' request returns that same instance.
            If Not _DevSchriftCache.TryGetValue(Schluessel, Schrift) Then
                Schrift = New Font(Basis, Schnitt)
                _DevSchriftCache.Add(Schluessel, Schrift)
            End If
            Return Schrift
        End Function


    End Class

End Namespace
