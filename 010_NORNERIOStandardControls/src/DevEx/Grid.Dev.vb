' Partial class of the GridEx control that wraps a DevExpress grid control (_GridDev) and its grid
' view (_ViewDev) over a DataTable/DataView source. Row numbers in the public API are positions in
' the bound view, and HandleZuZeilennummer / ZeilennummerZuHandle translate them to and from
' DevExpress row handles. Group rows have negative handles and are skipped throughout. Most
' property setters store the value in a backing field and then call a Dev…Anwenden method that
' pushes it to the view, so settings made before the view exists are kept and applied later. Value
' readers join cell texts from selected or visible rows with a separator, optionally wrapped in
' single quotes. Column lists are saved to and loaded from clsRegistry under AppTitle and
' RegistryName.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.RessourcenFiles.clsFarben
Imports NORNERIO.Standard.RessourcenFiles.clsRessourcen
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Svg
Imports DevExpress.Utils.Taskbar
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.Utils.Win
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Drawing
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.WinExplorer
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid

Namespace DevEx

    Partial Public Class GridEx
        Inherits ctlBase
        Implements ISupportInitialize


#Region "Privates Deklarationen"

        ''' <summary>
        ''' Creates the editor only once and caches it in _DevEditorMemoRuhe, so every call returns
        ''' the same instance. It is read-only but keeps the normal appearance
        ''' (UseReadOnlyAppearance = False), so cells using it do not look greyed out.
        ''' </summary>
        Private Function DevEditorMemoRuhe() As RepositoryItemTextEdit
            If _DevEditorMemoRuhe IsNot Nothing Then
                Return _DevEditorMemoRuhe
            End If
            _DevEditorMemoRuhe = New RepositoryItemTextEdit
            With _DevEditorMemoRuhe
                .AutoHeight = False
                .ReadOnly = True
                .UseReadOnlyAppearance = False
            End With
            ' The null-conditional call skips registration when no grid exists yet. The editor is
            ' still cached, so a later call returns it without adding it to RepositoryItems.
            _GridDev?.RepositoryItems.Add(_DevEditorMemoRuhe)
            Return _DevEditorMemoRuhe
        End Function

#End Region

#Region "Privates Methoden"

        ''' <summary>
        ''' Decides whether a memo cell needs an arrow marking hidden text. Nothing, DBNull and
        ''' whitespace-only values return False before any text is measured.
        ''' </summary>
        Private Function DevMemoPfeilZeigen(Handle As Integer, Spalte As GridColumn) As Boolean

            Dim WertDB As Object

            If Spalte Is Nothing Then Return False

            WertDB = _ViewDev.GetRowCellValue(Handle, Spalte)
            If WertDB Is Nothing OrElse IsDBNull(WertDB) Then
                Return False
            End If

            Dim Wert = WertDB.ToString
            If Wert.Trim = "" Then
                Return False
            End If

            ' The actual visibility test, which checks for line breaks and measured width, is
            ' delegated to DevMemoAbgeschnitten.
            Return DevMemoAbgeschnitten(Wert, Spalte)

        End Function

        Private Function DevMemoAbgeschnitten(Text As String, Spalte As GridColumn) As Boolean

            Dim Font As Font
            Dim Breite As Integer
            Dim BreiteText As Integer

            ' Prüfung, ob Text enthält, der nicht angezeigt wird

            If Text.Trim.Contains(Microsoft.VisualBasic.Chr(10)) OrElse Text.Trim.Contains(Microsoft.VisualBasic.Chr(13)) Then Return True

            ' Measures with the view's row font, so the result matches what is drawn. Text
            ' containing a line feed or carriage return counts as cut off before any measuring is
            ' done.
            Font = _ViewDev.Appearance.Row.GetFont

            ' Keeps an 8-pixel margin scaled to the grid's DPI and falls back to 96 when there is
            ' no grid. At 144 DPI the margin is CInt(8 * 144 / 96.0) = 12, so in a column 100
            ' pixels wide, text wider than 88 pixels counts as truncated.
            Breite = CInt(8 * If(_GridDev IsNot Nothing, _GridDev.DeviceDpi, 96) / 96.0)

            BreiteText = TextRenderer.MeasureText(Text.Trim, Font, Size.Empty, TextFormatFlags.NoPadding).Width

            ' If the text fits, the function ends without an explicit Return and yields the
            ' Boolean default False.
            If BreiteText > Spalte.VisibleWidth - Breite Then Return True

        End Function

#End Region

#Region "Öffentliche Methoden"

        ''' <summary>
        ''' Translates a client point, such as a mouse position, into a row number. It returns -1
        ''' when there is no view, no hit, or a hit on a group row or header, because those have
        ''' negative handles.
        ''' </summary>
        Public Function ZeileAnPunkt(Punkt As Point) As Integer

            Dim Info As GridHitInfo

            If _ViewDev Is Nothing Then Return -1

            Info = _ViewDev.CalcHitInfo(Punkt)
            If Info Is Nothing Then Return -1
            If Info.RowHandle < 0 Then Return -1

            Return HandleZuZeilennummer(Info.RowHandle)

        End Function

        ''' <summary>
        ''' Zeilennummer is a position in the bound DataView, not a DataTable index, so the row
        ''' deleted is the one shown at that position after sorting and filtering.
        ''' </summary>
        Public Sub ZeileLoeschen(Zeilennummer As Integer)

            Dim Tabelle As DataView
            Dim Zeile As DataRow

            Tabelle = DevGebundeneSicht()
            If Tabelle Is Nothing Then Exit Sub

            If Zeilennummer < 0 OrElse Zeilennummer >= Tabelle.Count Then Exit Sub
            Zeile = Tabelle.Item(Zeilennummer).Row

            If Zeile Is Nothing Then Exit Sub
            ' Rows already marked Deleted are skipped, so calling this twice for the same row does
            ' nothing the second time.
            If Zeile.RowState = DataRowState.Deleted Then Exit Sub
            Zeile.Delete()

        End Sub

        ''' <summary>
        ''' Appends an empty row to the source table and returns its position in the bound view,
        ''' which can differ from its table index because of sorting.
        ''' </summary>
        Public Function NeueZeileAnlegen() As Integer

            Dim Tabelle As DataTable
            Dim Zeile As DataRow
            Dim Sicht As DataView

            Tabelle = DevQuelltabelle()
            If Tabelle Is Nothing Then Return -1

            Zeile = Tabelle.NewRow
            Tabelle.Rows.Add(Zeile)

            Sicht = DevGebundeneSicht()
            ' Without a bound view, the table index is the only position available.
            If Sicht Is Nothing Then Return Tabelle.Rows.IndexOf(Zeile)

            For i = 0 To Sicht.Count - 1
                If Sicht.Item(i).Row Is Zeile Then Return i
            Next

            ' Reached when the new row exists in the table but the view's filter hides it. The row
            ' stays added even though -1 is returned.
            Return -1

        End Function

        ''' <summary>
        ''' Reads or sets the column's FieldNameSortGroup by column name. An unknown column reads as
        ''' "" and ignores writes.
        ''' </summary>
        Public Property SpalteSortiertNach(Spaltenname As String) As String
            Get

                Dim Spalte As GridColumn

                Spalte = DevSpalte(Spaltenname)
                If Spalte Is Nothing Then Return ""

                Return Spalte.FieldNameSortGroup

            End Get
            Set(value As String)

                Dim Spalte As GridColumn

                Spalte = DevSpalte(Spaltenname)
                If Spalte Is Nothing Then Exit Property

                ' Nothing is stored as "", and other values are trimmed.
                Spalte.FieldNameSortGroup = If(value Is Nothing, "", value.Trim)

            End Set
        End Property

        ''' <summary>
        ''' The getter reports True unless sorting is explicitly set to False. The setter maps True
        ''' to DefaultBoolean.Default, which leaves the decision to the view's own setting, rather
        ''' than forcing True.
        ''' </summary>
        Public Property SpalteSortierenErlaubt(Spaltenname As String) As Boolean
            Get

                Dim Spalte As GridColumn

                Spalte = DevSpalte(Spaltenname)
                If Spalte Is Nothing Then Return False

                Return Spalte.OptionsColumn.AllowSort <> DefaultBoolean.False

            End Get
            Set(value As Boolean)

                Dim Spalte As GridColumn

                Spalte = DevSpalte(Spaltenname)
                If Spalte Is Nothing Then Exit Property

                Spalte.OptionsColumn.AllowSort = If(value, DefaultBoolean.Default, DefaultBoolean.False)

            End Set
        End Property

        ''' <summary>
        ''' Zeilennummer für gegebene Nummer aus gefilterter Liste
        ''' </summary>
        Public Function ZeilennummerAusGefilterter(GefilterteNummer As Integer) As Integer

            ' Converts the position among filtered data rows to a handle, then to a row number in
            ' the bound view.
            Return HandleZuZeilennummer(DevGriffAusGefilterter(GefilterteNummer))

        End Function

        ''' <summary>
        ''' Nummer in der gefilterten Liste
        ''' </summary>
        Public Function GefilterteNummerAusZeilennummer(Zeilennummer As Integer) As Integer

            Dim Handle As Integer
            Dim VisibleIndex As Integer
            Dim Zaehler As Integer

            ' Inverse of ZeilennummerAusGefilterter. It returns -1 when there is no view, the row
            ' number is unknown, or the row is not currently visible.
            If _ViewDev Is Nothing Then Return -1

            Handle = ZeilennummerZuHandle(Zeilennummer)
            If Handle < 0 Then Return -1

            VisibleIndex = _ViewDev.GetVisibleIndex(Handle)
            If VisibleIndex < 0 Then Return -1

            ' Without grouping, the visible index already counts only data rows.
            If _ViewDev.GroupCount = 0 Then Return VisibleIndex

            ' Abstand der Gruppenzeilen berücksichtigen
            Zaehler = 0
            ' With grouping, group rows occupy visible indexes and have negative handles, so only
            ' data rows in front are counted. For example, if a data row sits at visible index 5
            ' and indexes 0 and 3 are group rows, the result is 3.
            For i = 0 To VisibleIndex - 1
                If _ViewDev.GetVisibleRowHandle(i) >= 0 Then Zaehler += 1
            Next

            Return Zaehler

        End Function
        ''' <summary>
        ''' Reads the saved column list under the same key that SpaltenlisteInRegistry writes,
        ''' returning Vorgabe when nothing is stored.
        ''' </summary>
        Public Function SpaltenlisteAusRegistry(Optional Vorgabe As String = "") As String

            Return Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), Vorgabe)

        End Function

        Public Sub SpaltenlisteInRegistry(Spaltenliste As String)

            Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), Spaltenliste)

        End Sub

        Public Property FilterBarModus As eFilterBarModus

        Public Property IsUseInternColumnRemove As Boolean

        Public Property IsUseInternColumnSelection As Boolean

        Public Property AllowUserResizeRows As Boolean

        ''' <summary>
        ''' The value is always stored, but it reaches the view only if one exists at that moment.
        ''' </summary>
        Public Property AllowUserResizeColumns As Boolean
            Get
                Return _AllowUserResizeColumns
            End Get
            Set(value As Boolean)
                _AllowUserResizeColumns = value
                If _ViewDev IsNot Nothing Then _ViewDev.OptionsCustomization.AllowColumnResizing = value
            End Set
        End Property

        Public Property AllowUserFilterColumns As Boolean
            Get
                Return _AllowUserFilterColumns
            End Get
            Set(value As Boolean)
                ' DevFilterverbotAnwenden applies the stored flag to the view, so the field must
                ' be set first.
                _AllowUserFilterColumns = value
                DevFilterverbotAnwenden()
            End Set
        End Property

        Public Property AllowUserEditColumnPositions As Boolean

        Public Property MaxRowsFilterBar As Integer

        Public Property ColumnMinWidth As Integer

        Public Property IsSetVisibleColumns As Boolean

        Public Property IsSetColumnsPosition As Boolean

        Public Property IsSetColumnsWidth As Boolean

        Public Property IsSetColumnsCaptions As Boolean

        Public Property IsCanEditCell As Boolean
            Get
                Return _IsCanEditCell
            End Get
            Set(value As Boolean)
                ' Both IsCanEditCell and IsReadOnly feed DevBearbeitungAnwenden, which reads the
                ' backing fields, so each setter updates its field before the call.
                _IsCanEditCell = value
                DevBearbeitungAnwenden()
            End Set
        End Property

        Public Property ListItemSize As eListItemSize
            Get
                Return _ListItemSize
            End Get
            Set(value As eListItemSize)
                ' ListItemSize and ListItemFont both go through DevSchriftAnwenden, so changing
                ' either one re-applies the whole font setup.
                _ListItemSize = value
                DevSchriftAnwenden()
            End Set
        End Property

        ''' <summary>
        ''' The getter never returns Nothing: a missing dictionary is created on first read, and
        ''' assigning Nothing replaces it with an empty one.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ColumnCaptions As Dictionary(Of String, String)
            Get
                If _ColumnCaptions Is Nothing Then
                    _ColumnCaptions = New Dictionary(Of String, String)
                End If
                Return _ColumnCaptions
            End Get
            Set(value As Dictionary(Of String, String))
                If value Is Nothing Then
                    _ColumnCaptions = New Dictionary(Of String, String)
                Else
                    _ColumnCaptions = value
                End If
            End Set
        End Property

        Public Property IsUseGridLines As Boolean
            Get
                Return _IsUseGridLines
            End Get
            Set(value As Boolean)
                ' Gridlines are redrawn through DevGitterlinienAnwenden right after the flag is
                ' stored.
                _IsUseGridLines = value
                DevGitterlinienAnwenden()
            End Set
        End Property

        Public Property IsUseAlternatingRowColor As Boolean
            Get
                Return _IsUseAlternatingRowColor
            End Get
            Set(value As Boolean)
                ' DevZebraAnwenden reads the stored flag, so assignment must come first.
                _IsUseAlternatingRowColor = value
                DevZebraAnwenden()
            End Set
        End Property

        Public Property IsUseAutoColumnWidths As Boolean

        Public Property BreiteAusfuellen As eBreiteAusfuellen
            Get
                Return _BreiteAusfuellen
            End Get
            Set(value As eBreiteAusfuellen)
                ' DevBreitenmodusAnwenden applies the new fill mode to the view immediately.
                _BreiteAusfuellen = value
                DevBreitenmodusAnwenden()
            End Set
        End Property

        Public Property IsToolTipVisible As Boolean

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property AllwaysVisibleColumns As List(Of String)

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ExcludeColumns As List(Of String)

        Public Property AlternatingRowColor As Color

        Public Property SelectionBackColor As Color

        Public Property SelectionTextColor As Color

        Public Property TextColor As Color

        Public Property HeaderTextColor As Color

        Public Property MultiSelect As Boolean
            Get
                Return _MultiSelect
            End Get
            Set(value As Boolean)
                ' Stored and pushed to the view's OptionsSelection only when the view exists.
                _MultiSelect = value
                If _ViewDev IsNot Nothing Then _ViewDev.OptionsSelection.MultiSelect = value
            End Set
        End Property

        Public Property IsReadOnly As Boolean
            Get
                Return _IsReadOnly
            End Get
            Set(value As Boolean)
                _IsReadOnly = value
                DevBearbeitungAnwenden()
            End Set
        End Property

        Public Property AppTitle As String

        Public Property RegistryName As String
            Get
                Return _RegistryName
            End Get
            Set(value As String)

                ' Nothing is stored as "". _RegistryNameGebunden follows the name only while no
                ' grid or no data source exists, so once data is bound, later renames leave it
                ' unchanged.
                _RegistryName = If(value, "")
                If _GridDev Is Nothing OrElse _GridDev.DataSource Is Nothing Then
                    _RegistryNameGebunden = _RegistryName
                End If

            End Set
        End Property

        Public Property RegistryType As String

        Public Property InternContextmenuOnHeaders_ShowColumnSchema As Boolean

        Public Property InternContextmenuOnHeaders_ShowEnableFilterBar As Boolean

        Public Property InternContextmenuOnHeaders_ShowRemoveColumn As Boolean

        Public Property InternContextmenuOnHeaders_ShowRenameColumn As Boolean

        Public Property InternContextmenuOnHeaders_ShowColumnSelector As Boolean

        Public Property InternContextmenuOnHeaders_ShowSetColumnWidths As Boolean

        Public Property InternContextmenuOnHeaders_Enabled As Boolean

        ''' <summary>
        ''' Index-Nummer der obersten Datenzeile (berücksichtigt nicht die Titelzeilen bei Gruppierung)
        ''' </summary>
        Public Property TopRowIndex As Integer
            Get
                ' Without a view the top index reads as 0 and writes are ignored.
                If _ViewDev Is Nothing Then Return 0
                Return _ViewDev.TopRowIndex
            End Get
            Set(value As Integer)
                If _ViewDev Is Nothing Then Exit Property
                _ViewDev.TopRowIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Adds the number of rows that fit on screen to the top index. With TopRowIndex 10 and 20
        ''' rows in view, the result is 30.
        ''' </summary>
        Public ReadOnly Property BottomRowIndex As Integer
            Get
                If _ViewDev Is Nothing Then Return 0
                Return _ViewDev.TopRowIndex + DevZeilenImBild()
            End Get

        End Property

        ''' <summary>
        ''' Anzahl der immer sichtbaren Spalten
        ''' </summary>
        Public Property EingefroreneSpalten As Integer
            Get
                Return _EingefroreneSpalten
            End Get
            Set(value As Integer)

                ' Negative input is clamped to 0, so -3 stores 0 frozen columns, and the clamped
                ' value is then applied to the view.
                _EingefroreneSpalten = Math.Max(value, 0)

                EingefroreneSpaltenAnwenden()

            End Set
        End Property

        Public Property AllowDropDBFFiles As Boolean
            Get
                Return _AllowDropDBFFiles
            End Get
            Set(value As Boolean)
                ' Enabling sets the grid's AllowDrop. Disabling only clears the flag and does not
                ' reset AllowDrop.
                _AllowDropDBFFiles = value
                If _AllowDropDBFFiles AndAlso _GridDev IsNot Nothing Then
                    _GridDev.AllowDrop = True
                End If
            End Set
        End Property

        Public ReadOnly Property HasFilterBarValues As Boolean
            Get
                ' True when the view's ActiveFilter holds at least one condition. It is False
                ' without a view.
                If _ViewDev Is Nothing Then Return False

                Return _ViewDev.ActiveFilter.Count > 0

            End Get
        End Property

        Public ReadOnly Property LastErrorMessage As String
            Get
                Return _LastErrorMessage
            End Get
        End Property

        Public Property ListItemFont As eListItemFont
            Get
                Return _ListItemFont
            End Get
            Set(value As eListItemFont)
                _ListItemFont = value
                DevSchriftAnwenden()
            End Set
        End Property

        Public ReadOnly Property LastContextMenuColIndex As Integer
            Get
                Return _LastContextMenuColIndex
            End Get
        End Property

        ''' <summary>
        ''' Nothing and empty strings both come back as "", so callers never receive Nothing.
        ''' </summary>
        Public ReadOnly Property LastContextMenuValue As String
            Get
                If _LastContextMenuValue Is Nothing Then Return ""
                If _LastContextMenuValue.Length > 0 Then Return _LastContextMenuValue
                Return ""
            End Get
        End Property

        Public ReadOnly Property LastContextMenuRowIndex As Integer
            Get
                Return _LastContextMenuRowIndex
            End Get
        End Property

        Public Property IsShowFilterBar As Boolean
            Get
                Return _IsShowFilterBar
            End Get
            Set(value As Boolean)
                ' The filter bar is rebuilt only after initialisation (_IsInit). The control is
                ' refreshed in every case.
                _IsShowFilterBar = value
                If _IsInit Then UpdateFilterBar()
                Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Creates clsRegistry lazily on first access and reuses that one instance afterwards.
        ''' </summary>
        Private ReadOnly Property Registry As clsRegistry
            Get
                If _Reg Is Nothing Then
                    _Reg = New clsRegistry
                End If
                Return _Reg
            End Get
        End Property

        ''' <summary>
        ''' Same lazy creation as Registry, for the resource helper.
        ''' </summary>
        Private ReadOnly Property Ressources As clsRessourcen
            Get
                If _Res Is Nothing Then
                    _Res = New clsRessourcen
                End If
                Return _Res
            End Get
        End Property

        ''' <summary>
        ''' Liste der in Grid angezeigten Spaltennamen, die laut ExcludeList nicht ausgeblendet werden
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property StandardColumns As List(Of String)
            Get
                ' An explicitly assigned, non-empty list wins. Otherwise the names are rebuilt
                ' from the grid columns in display order, skipping excluded ones. The rebuilt list
                ' is a shared internal instance that is cleared and refilled on every read, so a
                ' caller's reference changes on the next access.
                If _StandardColumns.Count > 0 Then
                    Return _StandardColumns
                End If
                _StandardColumnsIntern.Clear()
                For Each Spalte As GridColumn In DevSpaltenNachPosition()
                    If IsExcludeColumn(Spalte.FieldName) Then
                        Continue For
                    End If
                    _StandardColumnsIntern.Add(Spalte.FieldName.Trim)
                Next
                Return _StandardColumnsIntern
            End Get
            Set(value As List(Of String))
                _StandardColumns = value
            End Set
        End Property

        ''' <summary>
        ''' Liste aller Spaltennamen datugebundenen Tabelle, die laut ExcludeList nicht ausgeblendet werden
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property AllColumns As List(Of String)
            Get
                ' Same pattern as StandardColumns: an assigned non-empty list is returned as is,
                ' otherwise _AllColumnsIntern is rebuilt in position order without excluded
                ' columns on each read.
                If _AllColumns.Count > 0 Then
                    Return _AllColumns
                End If
                _AllColumnsIntern.Clear()
                For Each Spalte As GridColumn In DevSpaltenNachPosition()
                    If IsExcludeColumn(Spalte.FieldName) Then
                        Continue For
                    End If
                    _AllColumnsIntern.Add(Spalte.FieldName.Trim)
                Next
                Return _AllColumnsIntern
            End Get
            Set(value As List(Of String))
                _AllColumns = value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new placeholder table on every read, with one Int32 column named "Test" and a
        ''' single empty row.
        ''' </summary>
        Private ReadOnly Property InitDataSource As DataTable
            Get
                Dim Quelle As DataTable
                Dim Spalte As DataColumn
                Dim Zeile As DataRow
                Quelle = New DataTable
                Spalte = New DataColumn("Test", Type.GetType("System.Int32"))
                Quelle.Columns.Add(Spalte)
                Zeile = Quelle.NewRow
                Quelle.Rows.Add(Zeile)
                Return Quelle
            End Get
        End Property

        Public ReadOnly Property LoadingInProgress As Boolean
            Get
                Return _LoadingInProgress
            End Get
        End Property

        Public ReadOnly Property SelectionInProgress As Boolean
            Get
                Return _SelectionInProgress
            End Get
        End Property

        Public ReadOnly Property ColumnName(ColIndex As Integer) As String
            Get
                Return SpaltennameAnPosition(ColIndex)
            End Get
        End Property

        Public Property CellValue(RowIndex As Integer, ColIndex As Integer) As String
            Get

                Dim Spalte As GridColumn
                Dim Handle As Integer
                Dim Wert As Object

                ' ColIndex is a display position and RowIndex a row number in the bound view.
                ' Either being unknown yields "".
                Spalte = DevSpalteAnPosition(ColIndex)
                If Spalte Is Nothing Then Return ""

                Handle = ZeilennummerZuHandle(RowIndex)
                If Handle < 0 Then Return ""

                Wert = _ViewDev.GetRowCellValue(Handle, Spalte)
                If Wert Is Nothing Then Return ""
                ' Guid values go through FormatGUID_Std so that they always read in one standard
                ' text form. Other values use NZ with "" as the fallback.
                If TypeOf Wert Is Guid Then Return clsFunctions.FormatGUID_Std(clsFunctions.NZ(Wert, "").ToString)

                Return clsFunctions.NZ(Wert, "").ToString

            End Get
            Set(value As String)

                Dim Spalte As GridColumn
                Dim Handle As Integer
                Dim Zeile As DataRow

                Spalte = DevSpalteAnPosition(ColIndex)
                If Spalte Is Nothing Then Exit Property

                Handle = ZeilennummerZuHandle(RowIndex)
                If Handle < 0 Then Exit Property


                ' Writes go to the underlying DataRow by field name. Columns without a matching
                ' table column, such as unbound ones, are silently ignored.
                Zeile = _ViewDev.GetDataRow(Handle)
                If Zeile Is Nothing Then Exit Property
                If Not Zeile.Table.Columns.Contains(Spalte.FieldName) Then Exit Property

                Zeile(Spalte.FieldName) = value

            End Set
        End Property

        ''' <summary>
        ''' Escaping is applied only when the value will be quoted. Unquoted values pass through
        ''' unchanged.
        ''' </summary>
        Private Shared Function EscapeIfQuoted(Value As String, IsQuoted As Boolean) As String

            If Not IsQuoted Then Return Value
            Return clsFunctions.EscapeFilterValue(Value)

        End Function

        ''' <summary>
        ''' Joins the column's values from the rows supplied by Zeilen. For values 1, 2 and 3 with
        ''' default arguments the result is 1|2|3, and with AddSQLTextSigns it is '1'|'2'|'3'.
        ''' </summary>
        Public ReadOnly Property Values(FieldName As String, Optional Seperator As String = "|", Optional AddSQLTextSigns As Boolean = False) As String
            Get

                Dim Text As New StringBuilder
                Dim Spaltentyp As String = ""
                Dim SQLTextSign As String = ""

                If Column_Contains(FieldName) = False Then Return ""

                If AddSQLTextSigns Then SQLTextSign = "'"

                Return DevWerteVerketten(Zeilen, FieldName, Seperator, SQLTextSign, AddSQLTextSigns)

            End Get
        End Property

        Public ReadOnly Property SelectedValuesList(FieldName As String) As List(Of String)
            Get
                Dim Liste As New List(Of String)
                Dim Spaltenname As String
                Dim [Handles] As Integer()

                If Column_Contains(FieldName) = False Then Return Liste
                If _ViewDev Is Nothing Then Return Liste

                Spaltenname = Column_DataBaseFieldName(FieldName)

                ' GetSelectedRows can include group rows with negative handles, which are skipped.
                ' Values appear in the order the view returns.
                [Handles] = _ViewDev.GetSelectedRows

                For Each Zeile As Integer In [Handles]
                    If Zeile < 0 Then Continue For
                    Liste.Add(clsFunctions.NZ(_ViewDev.GetRowCellValue(Zeile, Spaltenname), "").ToString)
                Next

                Return Liste

            End Get
        End Property

        Public ReadOnly Property SelectedValues(FieldName As String, Optional Seperator As String = "|", Optional AddSQLTextSigns As Boolean = False) As String
            Get

                Dim Text As New StringBuilder
                Dim Spaltentyp As String = ""
                Dim Spaltenname As String
                Dim SQLTextSign As String = ""
                Dim Tabelle As DataTable
                Dim [Handles] As Integer()
                Dim Wert As String

                If Column_Contains(FieldName) = False Then Return ""

                If AddSQLTextSigns Then SQLTextSign = "'"

                If _ViewDev Is Nothing Then Return ""

                ' The field name is resolved through Column_DataBaseFieldName, so FieldName may be
                ' a caption or alias accepted by Column_Contains.
                Spaltenname = Column_DataBaseFieldName(FieldName)

                ' Tabelle holen

                Tabelle = DevQuelltabelle()
                ' The column type is read once from the source table. If the table or column is
                ' missing, Spaltentyp stays "" and every value takes the escaped-text branch.
                If Tabelle IsNot Nothing AndAlso Tabelle.Columns.Contains(Spaltenname) Then
                    Spaltentyp = Tabelle.Columns(Spaltenname).DataType.FullName.ToLower
                End If

                [Handles] = _ViewDev.GetSelectedRows

                For Each Zeile As Integer In [Handles]

                    If Zeile < 0 Then Continue For

                    Wert = clsFunctions.NZ(_ViewDev.GetRowCellValue(Zeile, Spaltenname), "").ToString
                    ' The separator is added before every value except the first, so the result
                    ' has no leading or trailing separator.
                    If Text.Length > 0 Then Text.Append(Seperator)

                    Select Case Spaltentyp
                        Case "system.guid"
                            ' Guid values are formatted but not escaped; the quote marks are still
                            ' added when requested.
                            Text.Append(SQLTextSign & clsFunctions.FormatGUID_Std(Wert) & SQLTextSign)
                        Case Else
                            Text.Append(SQLTextSign & EscapeIfQuoted(Wert, AddSQLTextSigns) & SQLTextSign)
                    End Select
                Next

                Return Text.ToString
            End Get
        End Property

        Public ReadOnly Property FilteredValuesList(FieldName As String) As List(Of String)
            Get
                Dim Liste As New List(Of String)
                Dim Spaltenname As String
                Dim Handle As Integer

                If Column_Contains(FieldName) = False Then Return Liste
                If _ViewDev Is Nothing Then Return Liste

                Spaltenname = Column_DataBaseFieldName(FieldName)

                ' Walks visible indexes, which cover only rows that pass the filter, and skips
                ' group rows with negative handles.
                For i = 0 To _ViewDev.RowCount - 1
                    Handle = _ViewDev.GetVisibleRowHandle(i)
                    If Handle < 0 Then Continue For
                    Liste.Add(clsFunctions.NZ(_ViewDev.GetRowCellValue(Handle, Spaltenname), "").ToString)
                Next

                Return Liste

            End Get
        End Property

        Public ReadOnly Property FilteredValues(FieldName As String, Optional Seperator As String = "|", Optional AddSQLTextSigns As Boolean = False) As String
            Get
                Dim Text As New StringBuilder
                Dim Spaltentyp As String = ""
                Dim SQLTextSign As String = ""

                If Column_Contains(FieldName) = False Then Return ""

                If AddSQLTextSigns Then SQLTextSign = "'"

                ' Same joining as Values, but only over rows currently visible after filtering.
                Return DevWerteVerketten(DevAngezeigteZeilen(), FieldName, Seperator, SQLTextSign, AddSQLTextSigns)

            End Get
        End Property

        Private Function DevAngezeigteZeilen() As IEnumerable(Of DataRowView)

            Dim Liste As New List(Of DataRowView)

            If _ViewDev Is Nothing Then Return Liste

            For i = 0 To _ViewDev.RowCount - 1

                Dim Handle As Integer
                Dim ZeilDr As DataRowView

                Handle = _ViewDev.GetVisibleRowHandle(i)
                If Handle < 0 Then Continue For

                ' Rows that are not DataRowView objects, such as rows from a non-DataView source,
                ' are left out.
                ZeilDr = TryCast(_ViewDev.GetRow(Handle), DataRowView)
                If ZeilDr IsNot Nothing Then
                    Liste.Add(ZeilDr)
                End If

            Next

            Return Liste

        End Function

        Private Function DevWerteVerketten(Zeilenliste As IEnumerable(Of DataRowView), FieldName As String, Seperator As String, SQLTextSign As String, AddSQLTextSigns As Boolean) As String

            Dim Text As New StringBuilder
            Dim Wert As String
            Dim Spaltenname As String
            Dim Typ As Type
            Dim IsTypGuid As Boolean

            ' The column type is looked up once before the loop, so all rows share the same
            ' formatting branch.
            Spaltenname = Column_DataBaseFieldName(FieldName)
            Typ = DevSpaltentyp(Spaltenname)
            IsTypGuid = Typ IsNot Nothing AndAlso Typ Is GetType(Guid)

            For Each DvZ In Zeilenliste

                ' A row whose table lacks the column is skipped entirely, and no separator is
                ' added for it.
                If Not DvZ.Row.Table.Columns.Contains(Spaltenname) Then Continue For

                If Text.Length > 0 Then Text.Append(Seperator)

                If IsTypGuid Then
                    Wert = clsFunctions.FormatGUID_Std(clsFunctions.NZ(DvZ.Item(Spaltenname), "").ToString)
                    Text.Append(SQLTextSign & Wert & SQLTextSign)
                Else
                    Wert = EscapeIfQuoted(clsFunctions.NZ(DvZ.Item(Spaltenname), "").ToString, AddSQLTextSigns)
                    Text.Append(SQLTextSign & Wert & SQLTextSign)
                End If


            Next

            Return Text.ToString

        End Function

        ''' <summary>
        ''' Compares trimmed names case-insensitively and returns the first match's position in
        ''' SpaltenNamen. Nothing or no match gives -1.
        ''' </summary>
        Public ReadOnly Property ColumnIndex(ColumnName As String) As Integer
            Get

                Dim Spaltennamen As List(Of String)

                If ColumnName Is Nothing Then Return -1

                Spaltennamen = SpaltenNamen
                For i = 0 To Spaltennamen.Count - 1
                    If Spaltennamen(i).Trim.ToUpper = ColumnName.Trim.ToUpper Then Return i
                Next

                Return -1
            End Get
        End Property

        ''' <summary>
        ''' Löschen aller zwischengespeicherten Styles
        ''' </summary>
        Public Sub ClearStyles()

            ' Clears every cached entry in _CellStyles.
            _CellStyles.Clear()

        End Sub

#End Region

    End Class

End Namespace
