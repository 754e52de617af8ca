' Wraps the DevExpress grid view held in _ViewDev behind German-named row, selection, column,
' scrolling and sorting members, and most of them return a neutral value or do nothing while no
' view exists. Row numbers index the DataView returned by DevGebundeneSicht, and they are turned
' into view handles and back through ZeilennummerZuHandle and HandleZuZeilennummer. Fixed widths,
' fill weights and the non-enterable column set are kept in dictionaries keyed by the trimmed,
' upper-cased field name, then pushed to the view by the Dev…Anwenden helpers. BeginUpdate and
' EndUpdate nest through a depth counter, and the deferred width adjustment waits for the
' outermost EndUpdate. The _SelectionInProgress flag stops SelectionChanged from being raised by
' nested selection changes.
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevEx

Partial Public Class GridEx
    Inherits ctlBase
    Implements ISupportInitialize

#Region " Eigenschaften, Variablen, Ereignisse "


#End Region

#Region " Grid "

    ''' <summary>
    ''' Copies _AllowUserFilterColumns into the view's customization option. When filtering is
    ''' forbidden, it also clears the filter and auto-filter flags on every column so that no single
    ''' column keeps a filter button. When filtering is allowed, the per-column options are left as
    ''' they are.
    ''' </summary>
    Private Sub DevFilterverbotAnwenden()


        If _ViewDev Is Nothing Then Return

        _ViewDev.OptionsCustomization.AllowFilter = _AllowUserFilterColumns

        If _AllowUserFilterColumns Then Return

        For Each Spalte As GridColumn In _ViewDev.Columns
            Spalte.OptionsFilter.AllowFilter = False
            Spalte.OptionsFilter.AllowAutoFilter = False
        Next

    End Sub

    ''' <summary>
    ''' Reads and writes the view's group panel option directly. Without a view the getter returns
    ''' False and the setter does nothing.
    ''' </summary>
    Public Property ShowGroupDropArea As Boolean
        Get
            If _ViewDev Is Nothing Then
                Return False
            Else
                Return _ViewDev.OptionsView.ShowGroupPanel
            End If
        End Get
        Set(value As Boolean)

            If _ViewDev IsNot Nothing Then _ViewDev.OptionsView.ShowGroupPanel = value

        End Set
    End Property

    ''' <summary>
    ''' True maps to the Default panel mode and False maps to Never, so the getter reports any mode
    ''' other than Never as visible. Without a view the getter returns True and the setter does
    ''' nothing.
    ''' </summary>
    Public Property FilterfussSichtbar As Boolean
        Get
            If _ViewDev Is Nothing Then
                Return True
            Else
                Return _ViewDev.OptionsView.ShowFilterPanelMode <> DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
            End If
        End Get
        Set(value As Boolean)

            If _ViewDev Is Nothing Then Return

            _ViewDev.OptionsView.ShowFilterPanelMode = If(value,
                DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Default,
                DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never)

        End Set
    End Property

    ''' <summary>
    ''' Only the field is stored here, and ZeilenkopfAnpassen then brings the row header display in
    ''' line with it.
    ''' </summary>
    Public Property ShowRowHeaders As Boolean
        Get
            Return _ShowRowHeaders
        End Get
        Set(value As Boolean)
            _ShowRowHeaders = value
            ZeilenkopfAnpassen()
        End Set
    End Property

    ''' <summary>
    ''' Each call raises the nesting depth by one and passes the lock on to the view. Every call
    ''' must be paired with EndUpdate so that the depth can return to zero.
    ''' </summary>
    Public Sub BeginUpdate()

        _Sperrtiefe += 1
        _ViewDev?.BeginUpdate()

    End Sub

    ''' <summary>
    ''' Extra calls with no matching BeginUpdate are ignored, so the depth never goes below zero.
    ''' The deferred BreitenNachBindungAnpassen runs once, and only when the outermost EndUpdate
    ''' brings the depth back to zero while _BreitenNachEndUpdate is set. With depth 2, for example,
    ''' the first call only unlocks the view, and the second call also adjusts the widths.
    ''' </summary>
    Public Sub EndUpdate(update As Boolean)

        If _Sperrtiefe <= 0 Then Return

        _Sperrtiefe -= 1
        _ViewDev?.EndUpdate()

        If _Sperrtiefe <> 0 Then Return
        If Not _BreitenNachEndUpdate Then Return

        ' The flag is cleared before the adjustment runs, so that a later EndUpdate does not
        ' repeat it.
        _BreitenNachEndUpdate = False
        BreitenNachBindungAnpassen()

    End Sub

    ''' <summary>
    ''' Forwards the inner grid's DataSourceChanged as this control's own event, passing on the
    ''' inner grid as the sender.
    ''' </summary>
    Private Sub _GridDev_DataSourceChanged(sender As Object, e As EventArgs) Handles _GridDev.DataSourceChanged
        RaiseEvent DataSourceChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Runs the control's own drag-enter handling first, then raises DragEnter on this control so
    ''' that its subscribers also see drags over the inner grid.
    ''' </summary>
    Private Sub _GridDev_DragEnter(sender As Object, e As DragEventArgs) Handles _GridDev.DragEnter
        GridEx_DragEnter(sender, e)
        Me.OnDragEnter(e)
    End Sub

    Private Sub _GridDev_DragOver(sender As Object, e As DragEventArgs) Handles _GridDev.DragOver
        Me.OnDragOver(e)
    End Sub

    ''' <summary>
    ''' Same order as DragEnter: the control's own drop logic runs first, then OnDragDrop notifies
    ''' this control's subscribers.
    ''' </summary>
    Private Sub _GridDev_DragDrop(sender As Object, e As DragEventArgs) Handles _GridDev.DragDrop
        GridEx_DragDrop(sender, e)
        Me.OnDragDrop(e)
    End Sub

    Private Sub _GridDev_DragLeave(sender As Object, e As EventArgs) Handles _GridDev.DragLeave
        Me.OnDragLeave(e)
    End Sub

    Public ReadOnly Property AnzahlAusgewaehlt As Integer
        Get
            If _ViewDev Is Nothing Then Return 0
            Return _ViewDev.SelectedRowsCount
        End Get
    End Property

    ''' <summary>
    ''' Counts every row of the bound DataView, unaffected by the grid's own filter.
    ''' AnzahlZeilenGefiltert gives the number of rows the view shows instead.
    ''' </summary>
    Public ReadOnly Property AnzahlZeilen As Integer
        Get

            Dim OriginalSicht As DataView = DevGebundeneSicht()

            If OriginalSicht Is Nothing Then
                Return 0
            Else
                Return OriginalSicht.Count
            End If

        End Get
    End Property

    ''' <summary>
    ''' Nummer is a position in the current selection, not a row number. Position 0 is the first
    ''' selected handle. Negative handles, which stand for group rows, and out-of-range positions
    ''' return Nothing.
    ''' </summary>
    Default Public ReadOnly Property AusgewaehlteZeile(Nummer As Integer) As DataRowView
        Get
            If _ViewDev Is Nothing Then Return Nothing

            Dim ausgewaehlteZeilen() As Integer = _ViewDev.GetSelectedRows()

            If ausgewaehlteZeilen IsNot Nothing AndAlso
               Nummer >= 0 AndAlso Nummer < ausgewaehlteZeilen.Length Then

                If ausgewaehlteZeilen(Nummer) < 0 Then Return Nothing

                Return TryCast(_ViewDev.GetRow(ausgewaehlteZeilen(Nummer)), DataRowView)

            Else

                Return Nothing

            End If
        End Get
    End Property

    ''' <summary>
    ''' Indexes the bound DataView directly, so the grid's sorting and filtering do not change which
    ''' row a number refers to.
    ''' </summary>
    Public ReadOnly Property Zeile(Zeilennummer As Integer) As DataRowView
        Get

            Dim sicht As DataView = DevGebundeneSicht()
            If sicht Is Nothing Then Return Nothing

            If Zeilennummer < 0 OrElse Zeilennummer >= sicht.Count Then Return Nothing

            Return sicht(Zeilennummer)

        End Get
    End Property

    ''' <summary>
    ''' Goes through the handle of the Nummer-th selected row. The setter writes straight into the
    ''' underlying DataRow, and it skips rows without a DataRow and field names missing from the
    ''' table.
    ''' </summary>
    Public Property AusgewaehlterWert(Nummer As Integer, Feldname As String) As Object
        Get
            Dim Handle As Integer = DevAusgewaehlterGriff(Nummer)
            If Handle < 0 Then Return Nothing
            Return _ViewDev.GetRowCellValue(Handle, Column_DataBaseFieldName(Feldname))
        End Get
        Set(value As Object)

            Dim Handle As Integer = DevAusgewaehlterGriff(Nummer)
            If Handle < 0 Then Return

            Dim Zeile As DataRow = _ViewDev.GetDataRow(Handle)
            If Zeile Is Nothing Then Return

            Dim Schluessel As String = Column_DataBaseFieldName(Feldname)
            If Not Zeile.Table.Columns.Contains(Schluessel) Then Return

            Zeile(Schluessel) = value

        End Set
    End Property


    ''' <summary>
    ''' Unlike AusgewaehlterWert, this addresses the row by its DataView index and writes through
    ''' the DataRowView.
    ''' </summary>
    Public Property Wert(Zeilennummer As Integer, Feldname As String) As Object
        Get
            Return DevFeldwertAusQuelle(Zeilennummer, Column_DataBaseFieldName(Feldname))
        End Get
        Set(value As Object)

            Dim Sicht As DataView = DevGebundeneSicht()
            If Sicht Is Nothing Then Return

            If Zeilennummer < 0 OrElse Zeilennummer >= Sicht.Count Then Return

            Dim Schluessel As String = Column_DataBaseFieldName(Feldname)

            If Sicht.Table Is Nothing Then Return
            If Not Sicht.Table.Columns.Contains(Schluessel) Then Return

            Dim Zeile As DataRowView = Sicht(Zeilennummer)
            Zeile(Schluessel) = value

            ' If the assignment left the row view in edit mode, EndEdit commits the value so that
            ' it does not stay as a pending proposed value.
            If Zeile.IsEdit Then Zeile.EndEdit()

        End Set
    End Property

    Public ReadOnly Property AusgewaehlterZeilenindex(Nummer As Integer) As Integer
        Get
            Return HandleZuZeilennummer(DevAusgewaehlterGriff(Nummer))
        End Get
    End Property

    ''' <summary>
    ''' Row numbers that do not map to a view handle, for example rows hidden by the filter, report
    ''' not selected.
    ''' </summary>
    Public ReadOnly Property ZeileIstAusgewaehlt(Zeilennummer As Integer) As Boolean
        Get

            If _ViewDev Is Nothing Then Return False

            Dim Handle As Integer = ZeilennummerZuHandle(Zeilennummer)
            If Handle < 0 Then Return False

            Return _ViewDev.IsRowSelected(Handle)

        End Get
    End Property

    Public Sub AuswahlLeeren()

        If _ViewDev Is Nothing Then Return
        _ViewDev.ClearSelection()

    End Sub

    ''' <summary>
    ''' Without Zusaetzlich, the row is focused and the existing selection is replaced. With
    ''' Zusaetzlich, the row is added to the current selection.
    ''' </summary>
    Public Sub ZeileAuswaehlen(Zeilennummer As Integer, Optional Zusaetzlich As Boolean = False)

        If _ViewDev Is Nothing Then Return
        Dim Handle As Integer = ZeilennummerZuHandle(Zeilennummer)
        If Handle < 0 Then Return

        '#### Auswahl-Snapshot vor der Änderung
        Dim VorherAuswahl = String.Join(",", _ViewDev.GetSelectedRows())

        ' The previous flag value is saved and put back in Finally, so nested calls keep the outer
        ' caller's suppression, and an exception cannot leave the flag set.
        Dim Unterdrueckt As Boolean = _SelectionInProgress

        Try

            _SelectionInProgress = True

            If Zusaetzlich = False Then
                If _ViewDev.FocusedRowHandle <> Handle Then _ViewDev.FocusedRowHandle = Handle
                _ViewDev.ClearSelection()
            End If

            _ViewDev.SelectRow(Handle)

        Finally

            _SelectionInProgress = Unterdrueckt

        End Try

        '#### Event nur bei tatsächlich geänderter Auswahl auslösen
        Dim NachherAuswahl = String.Join(",", _ViewDev.GetSelectedRows())

        ' The handle lists before and after are compared as joined strings, so the event fires
        ' only on a real change. For example, "3,5" before and "3" after raises it, while
        ' reselecting an already selected lone row does not. Calls nested inside another selection
        ' operation never raise it.
        If Not Unterdrueckt AndAlso NachherAuswahl <> VorherAuswahl Then
            RaiseEvent SelectionChanged()
        End If

    End Sub

    Public Sub AllesAuswaehlen()
        If _ViewDev Is Nothing Then Return
        _ViewDev.SelectAll()
    End Sub

    ''' <summary>
    ''' Only visible columns are listed, in the view's visible order. SpaltenNamenAlle takes all
    ''' columns in the order returned by DevSpaltenNachPosition.
    ''' </summary>
    Public ReadOnly Property SpaltenNamen As List(Of String)
        Get

            Dim Ergebnis As New List(Of String)
            If _ViewDev Is Nothing Then Return Ergebnis

            For Each Spalte As GridColumn In _ViewDev.VisibleColumns
                Ergebnis.Add(Spalte.FieldName)
            Next

            Return Ergebnis

        End Get
    End Property

    Public ReadOnly Property SpaltenNamenAlle As List(Of String)
        Get

            Dim Ergebnis As New List(Of String)
            If _ViewDev Is Nothing Then Return Ergebnis

            For Each Spalte As GridColumn In DevSpaltenNachPosition()
                Ergebnis.Add(Spalte.FieldName)
            Next

            Return Ergebnis

        End Get
    End Property

    Public Property SpalteSichtbar(Spaltenname As String) As Boolean
        Get
            Dim Col As GridColumn = DevSpalte(Spaltenname)
            If Col Is Nothing Then Return False
            Return Col.Visible
        End Get
        Set(value As Boolean)

            ' When visibility changes, the fill weights are applied again because the set of
            ' columns sharing the space has changed. Setting the current value again does nothing.
            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return
            If Spalte.Visible = value Then Return

            Spalte.Visible = value
            DevFuellgewichteAnwenden()

        End Set
    End Property

    Public Property SpalteBreite(Spaltenname As String) As Integer
        Get
            Dim Col As GridColumn = DevSpalte(Spaltenname)
            If Col Is Nothing Then Return -1
            Return Col.Width
        End Get
        Set(value As Integer)

            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return

            ' While a deferred width adjustment is pending, the requested width is remembered in
            ' _AusdruecklicheBreiten. This happens before the equality check, so a width equal to
            ' the current one is still recorded.
            If _BreitenNachEndUpdate Then
                _AusdruecklicheBreiten(Spaltenname) = value
            End If

            If Spalte.Width = value Then Return
            Spalte.Width = value

        End Set
    End Property

    ''' <summary>
    ''' Keys are the trimmed, upper-cased result of Column_DataBaseFieldName, so lookups ignore
    ''' case. A value of 0 or less removes the entry, and the getter then returns 0.
    ''' </summary>
    Public Property SpalteBreiteFest(Spaltenname As String) As Integer
        Get
            Dim Hauptfeldname As String = Column_DataBaseFieldName(Spaltenname).Trim().ToUpper()
            Dim Wert As Integer = 0
            If _DevFesteBreiten.TryGetValue(Hauptfeldname, Wert) Then Return Wert
            Return 0
        End Get
        Set(value As Integer)

            Dim Schluessel As String = Column_DataBaseFieldName(Spaltenname).Trim().ToUpper()
            If Schluessel = "" Then Return

            If _DevFesteBreiten.ContainsKey(Schluessel) Then _DevFesteBreiten.Remove(Schluessel)
            If value > 0 Then _DevFesteBreiten.Add(Schluessel, value)

            ' Fixed widths are applied before fill weights, so that the weights work with widths
            ' that are already fixed.
            DevFesteBreitenAnwenden()
            DevFuellgewichteAnwenden()

        End Set
    End Property

    ''' <summary>
    ''' A column counts as enterable when it exists and its normalized field name is not in
    ''' _DevNichtAnlaufbar. An unknown or blank column name returns False.
    ''' </summary>
    Public Property SpalteAnlaufbar(Spaltenname As String) As Boolean
        Get

            Dim Schluessel As String = Column_DataBaseFieldName(Spaltenname).Trim().ToUpper()
            If Schluessel = "" Then Return False

            If DevSpalte(Spaltenname) Is Nothing Then Return False

            Return Not _DevNichtAnlaufbar.Contains(Schluessel)

        End Get
        Set(value As Boolean)

            Dim Schluessel As String = Column_DataBaseFieldName(Spaltenname).Trim().ToUpper
            If Schluessel = "" Then Return

            ' Removing the key first and then adding it only for False keeps the set free of
            ' duplicates. Setting True therefore simply takes the column out of the set.
            If _DevNichtAnlaufbar.Contains(Schluessel) Then _DevNichtAnlaufbar.Remove(Schluessel)
            If Not value Then _DevNichtAnlaufbar.Add(Schluessel)

            DevAnlaufverbotAnwenden()

        End Set
    End Property

    ''' <summary>
    ''' Puts AllowFocus back to True on every column, and it does not read _DevNichtAnlaufbar.
    ''' Columns in that set are not enterable because SpalteUeberspringen checks the set, not
    ''' because focus is forbidden.
    ''' </summary>
    Private Sub DevAnlaufverbotAnwenden()

        If _ViewDev Is Nothing Then Return

        For Each Spalte As GridColumn In _ViewDev.Columns
            If Spalte.OptionsColumn.AllowFocus = False Then
                Spalte.OptionsColumn.AllowFocus = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' The column's FieldName is normalized the same way as the stored keys, trimmed and
    ''' upper-cased. An empty set returns False straight away.
    ''' </summary>
    Private Function SpalteUeberspringen(Spalte As GridColumn) As Boolean

        If Spalte Is Nothing Then Return False
        If _DevNichtAnlaufbar.Count = 0 Then Return False
        Return _DevNichtAnlaufbar.Contains(Spalte.FieldName.Trim().ToUpper())

    End Function

    ''' <summary>
    ''' Stored like SpalteBreiteFest, under the normalized field name. A weight of 0 or less removes
    ''' the column from the fill weights, and each change is applied to the view at once.
    ''' </summary>
    Public Property SpalteFuellgewicht(Spaltenname As String) As Integer
        Get
            Dim Hauptfeldname As String = Column_DataBaseFieldName(Spaltenname).Trim().ToUpper()
            Dim Wert As Integer = 0
            If _DevFuellgewichte.TryGetValue(Hauptfeldname, Wert) Then Return Wert
            Return 0
        End Get
        Set(value As Integer)

            Dim Schluessel As String = Column_DataBaseFieldName(Spaltenname).Trim().ToUpper()
            If Schluessel = "" Then Return

            If _DevFuellgewichte.ContainsKey(Schluessel) Then _DevFuellgewichte.Remove(Schluessel)
            If value > 0 Then _DevFuellgewichte.Add(Schluessel, value)

            DevFuellgewichteAnwenden()

        End Set
    End Property

    ''' <summary>
    ''' Each value is written as an absolute width through SpalteBreite onto the visible columns in
    ''' visible order. With three visible columns and arguments 100 and 200, for example, the first
    ''' two get 100 and 200 and the third keeps its width. If fewer columns are visible than values
    ''' are given, nothing is changed.
    ''' </summary>
    Public Sub BreitenVerteilen(ParamArray Gewichte As Integer())

        If Gewichte Is Nothing OrElse Gewichte.Length = 0 Then Return

        Dim Namen As List(Of String) = SpaltenNamen

        If Namen Is Nothing OrElse Namen.Count < Gewichte.Length Then Return

        For Index As Integer = 0 To Gewichte.Length - 1
            SpalteBreite(Namen(Index)) = Gewichte(Index)
        Next

    End Sub

    Public Property SpalteKurzinfoUeberschrift(Spaltenname As String) As String
        Get
            Dim Col As GridColumn = DevSpalte(Spaltenname)
            If Col Is Nothing Then Return ""
            Return Col.ToolTip
        End Get
        Set(value As String)

            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return
            ' A Nothing tooltip is stored as an empty string.
            Spalte.ToolTip = If(value, "")

        End Set
    End Property

    Public Property SpalteKopfbild(Spaltenname As String) As Image
        Get
            Dim Col As GridColumn = DevSpalte(Spaltenname)
            If Col Is Nothing Then Return Nothing
            Return Col.ImageOptions.Image
        End Get
        Set(value As Image)

            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return

            ' Each image set here is centered in the header.
            Spalte.ImageOptions.Image = value
            Spalte.ImageOptions.Alignment = System.Drawing.StringAlignment.Center

        End Set
    End Property

    ''' <summary>
    ''' Unlike the width and weight dictionaries, these keys are not trimmed or upper-cased, so they
    ''' must match the Column_DataBaseFieldName result exactly. Each change is applied to the view
    ''' through DevSpaltenformateAnwenden.
    ''' </summary>
    Public Property SpalteFormat(Spaltenname As String) As String
        Get
            Dim Format As String = ""
            If _SpaltenFormate.TryGetValue(Column_DataBaseFieldName(Spaltenname), Format) Then
                Return Format
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            _SpaltenFormate(Column_DataBaseFieldName(Spaltenname)) = If(value, "")
            DevSpaltenformateAnwenden()
        End Set
    End Property

    Public Property SpalteAusrichtung(Spaltenname As String) As HorizontalAlignment
        Get
            Dim col As GridColumn = DevSpalte(Spaltenname)
            If col Is Nothing Then Return HorizontalAlignment.Left
            ' DevExpress Far maps to Right and Center maps to Center. Every other value, including
            ' Default and Near, reads back as Left.
            Select Case col.AppearanceCell.TextOptions.HAlignment
                Case HorzAlignment.Far : Return HorizontalAlignment.Right
                Case HorzAlignment.Center : Return HorizontalAlignment.Center
                Case Else : Return HorizontalAlignment.Left
            End Select
        End Get
        Set(value As HorizontalAlignment)

            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return

            Spalte.AppearanceCell.TextOptions.HAlignment = AusrichtungDevExpress(value)
            ' The header gets the same alignment as the cells, so the caption sits over its
            ' values.
            Spalte.AppearanceHeader.TextOptions.HAlignment = AusrichtungDevExpress(value)

        End Set
    End Property

    Public ReadOnly Property SpalteDatentyp(Spaltenname As String) As Type
        Get
            Return DevSpaltentyp(Column_DataBaseFieldName(Spaltenname))
        End Get
    End Property

    ''' <summary>
    ''' DataRowCount counts the data rows left after the view's filter, without group rows.
    ''' </summary>
    Public ReadOnly Property AnzahlZeilenGefiltert As Integer
        Get
            If _ViewDev Is Nothing Then Return 0
            Return _ViewDev.DataRowCount
        End Get
    End Property

    Public Sub ZeileAbwaehlen(Zeilennummer As Integer)

        If _ViewDev Is Nothing Then Return
        Dim Handle As Integer = ZeilennummerZuHandle(Zeilennummer)
        If Handle < 0 Then Return
        _ViewDev.UnselectRow(Handle)

    End Sub

    ''' <summary>
    ''' Group rows have negative handles, and these are skipped, so only real data rows are
    ''' returned, in the order of the view's selection.
    ''' </summary>
    Public ReadOnly Property AusgewaehlteZeilen As IEnumerable(Of DataRowView)
        Get

            Dim Ergebnis As New List(Of DataRowView)
            If _ViewDev Is Nothing Then Return Ergebnis

            For Each Handle As Integer In _ViewDev.GetSelectedRows()
                If Handle < 0 Then Continue For
                Dim Drv As DataRowView = TryCast(_ViewDev.GetRow(Handle), DataRowView)
                If Drv IsNot Nothing Then Ergebnis.Add(Drv)
            Next

            Return Ergebnis

        End Get
    End Property


    ''' <summary>
    ''' Handles 0 to DataRowCount-1 are the data rows in the view's current sorted and filtered
    ''' order. This differs from Zeilen, which follows the bound DataView.
    ''' </summary>
    Public ReadOnly Property ZeilenGefiltert As IEnumerable(Of DataRowView)
        Get

            Dim Ergebnis As New List(Of DataRowView)
            If _ViewDev Is Nothing Then Return Ergebnis

            For Handle As Integer = 0 To _ViewDev.DataRowCount - 1
                Dim Drv As DataRowView = TryCast(_ViewDev.GetRow(Handle), DataRowView)
                If Drv IsNot Nothing Then Ergebnis.Add(Drv)
            Next

            Return Ergebnis

        End Get
    End Property

    Public ReadOnly Property Zeilen As IEnumerable(Of DataRowView)
        Get

            Dim Ergebnis As New List(Of DataRowView)

            Dim GebundeneSicht As DataView = DevGebundeneSicht()
            If GebundeneSicht Is Nothing Then Return Ergebnis

            For Each Drv As DataRowView In GebundeneSicht
                Ergebnis.Add(Drv)
            Next

            Return Ergebnis

        End Get
    End Property

    ''' <summary>
    ''' Returns -1 when no view exists or when the focus is on a group row or no row. Otherwise the
    ''' focused handle is turned back into a DataView row number.
    ''' </summary>
    Public Property AktuelleZeile As Integer
        Get

            If _ViewDev Is Nothing Then Return -1
            If _ViewDev.FocusedRowHandle < 0 Then Return -1

            Return HandleZuZeilennummer(_ViewDev.FocusedRowHandle)

        End Get
        Set(value As Integer)

            If _ViewDev Is Nothing Then Return
            Dim Handle As Integer = ZeilennummerZuHandle(value)
            If Handle < 0 Then Return
            ' The focus change runs with _SelectionInProgress set, and the previous value is
            ' restored in Finally. The setter itself raises no SelectionChanged.
            Dim Unterdrueckt As Boolean = _SelectionInProgress
            Try

                _SelectionInProgress = True
                _ViewDev.FocusedRowHandle = Handle

            Finally

                _SelectionInProgress = Unterdrueckt

            End Try


        End Set
    End Property

    Public Sub SortierungAufheben()
        If _ViewDev Is Nothing Then Return
        _ViewDev.ClearSorting()
    End Sub

    ''' <summary>
    ''' While no view exists, the getter answers from the stored field. The setter always stores the
    ''' value, so the field keeps the last requested setting.
    ''' </summary>
    Public Property BildlaufWaagerecht As eBildlauf
        Get
            If _ViewDev Is Nothing Then Return _BildlaufWaagerecht
            Return Bildlauf_Aus_DevExpress(_ViewDev.HorzScrollVisibility)
        End Get
        Set(value As eBildlauf)
            _BildlaufWaagerecht = value
            If _ViewDev IsNot Nothing Then _ViewDev.HorzScrollVisibility = Bildlauf_Nach_DevExpress(value)
        End Set
    End Property

    Public Property BildlaufSenkrecht As eBildlauf
        Get
            If _ViewDev Is Nothing Then Return _BildlaufSenkrecht
            Return Bildlauf_Aus_DevExpress(_ViewDev.VertScrollVisibility)
        End Get
        Set(value As eBildlauf)
            _BildlaufSenkrecht = value
            If _ViewDev IsNot Nothing Then _ViewDev.VertScrollVisibility = Bildlauf_Nach_DevExpress(value)
        End Set
    End Property

    Public Property RahmenSichtbar As Boolean
        Get
            Return _RahmenSichtbar
        End Get
        Set(value As Boolean)
            _RahmenSichtbar = value
            DevRahmenAnwenden()
        End Set
    End Property

    <DefaultValue(False)>
    Public Property FusszeileSichtbar As Boolean
        Get
            Return _FusszeileSichtbar
        End Get
        Set(value As Boolean)
            _FusszeileSichtbar = value
            DevFusszeileAnwenden()
        End Set
    End Property

    ''' <summary>
    ''' Nothing is treated as an empty string. Setting the same text again does nothing, and the
    ''' footer is only redrawn when a view exists and the footer is visible.
    ''' </summary>
    <DefaultValue("")>
    Public Property Fusszeilentext As String
        Get
            Return _Fusszeilentext
        End Get
        Set(value As String)

            If value Is Nothing Then value = ""
            If value = _Fusszeilentext Then Return

            _Fusszeilentext = value

            If _ViewDev IsNot Nothing AndAlso _FusszeileSichtbar Then
                _ViewDev.InvalidateFooter()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Aus maps to Never and Immer maps to Always. Every other enum value becomes Auto.
    ''' </summary>
    Private Shared Function Bildlauf_Nach_DevExpress(Wert As eBildlauf) As Views.Base.ScrollVisibility
        Select Case Wert
            Case eBildlauf.Aus : Return Views.Base.ScrollVisibility.Never
            Case eBildlauf.Immer : Return Views.Base.ScrollVisibility.Always
            Case Else : Return Views.Base.ScrollVisibility.Auto
        End Select
    End Function

    ''' <summary>
    ''' The inverse mapping: Never gives Aus, Always gives Immer, and every other visibility,
    ''' including Auto, gives BeiBedarf.
    ''' </summary>
    Private Shared Function Bildlauf_Aus_DevExpress(Wert As Views.Base.ScrollVisibility) As eBildlauf
        Select Case Wert
            Case Views.Base.ScrollVisibility.Never : Return eBildlauf.Aus
            Case Views.Base.ScrollVisibility.Always : Return eBildlauf.Immer
            Case Else : Return eBildlauf.BeiBedarf
        End Select
    End Function

    Public Sub ZuZeileScrollen(Zeilennummer As Integer)
        If _ViewDev Is Nothing Then Return
        Dim Handle As Integer = ZeilennummerZuHandle(Zeilennummer)
        If Handle < 0 Then Return
        ' Scrolls only as far as needed for the row to come into view.
        _ViewDev.MakeRowVisible(Handle, False)

    End Sub

    ''' <summary>
    ''' A blank caption is stored as a single space, so that the header shows as blank rather than
    ''' being given a caption of its own. The getter turns a whitespace-only caption back into an
    ''' empty string, which keeps reading and writing symmetric.
    ''' </summary>
    Public Property SpalteUeberschrift(Spaltenname As String) As String
        Get
            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return ""
            Dim Ergebnis As String = Spalte.Caption
            If Ergebnis IsNot Nothing AndAlso Ergebnis.Trim = "" Then Return ""
            Return Ergebnis
        End Get
        Set(value As String)
            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return
            If value Is Nothing OrElse value.Trim = "" Then
                Spalte.Caption = " "
            Else
                Spalte.Caption = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only visible columns have a position. Hidden columns read -1 and cannot be moved, and a
    ''' target outside 0 to VisibleColumns.Count-1 is ignored.
    ''' </summary>
    Public Property SpaltePosition(Spaltenname As String) As Integer
        Get

            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return -1
            If Not Spalte.Visible Then Return -1
            Return Spalte.VisibleIndex

        End Get
        Set(value As Integer)

            If _ViewDev Is Nothing Then Return

            Dim Spalte As GridColumn = DevSpalte(Spaltenname)
            If Spalte Is Nothing Then Return
            If Not Spalte.Visible Then Return

            If value < 0 OrElse value >= _ViewDev.VisibleColumns.Count Then Return
            If Spalte.VisibleIndex = value Then Return
            Spalte.VisibleIndex = value

        End Set
    End Property

    ''' <summary>
    ''' Lists the field names of the sorted columns in the order in which the view applies them.
    ''' </summary>
    Public ReadOnly Property SortierteSpalten As List(Of String)
        Get
            Dim Ergebnis As New List(Of String)
            If _ViewDev Is Nothing Then Return Ergebnis
            For Each Spalte As GridColumn In _ViewDev.SortedColumns
                Ergebnis.Add(Spalte.FieldName)
            Next
            Return Ergebnis
        End Get
    End Property

    Public ReadOnly Property SpalteSortiertAbsteigend(Spaltenname As String) As Boolean
        Get
            Dim name As String = Column_DataBaseFieldName(Spaltenname)
            If _ViewDev Is Nothing Then Return False
            Dim Spalte As GridColumn = DevSpalte(name)
            If Spalte Is Nothing Then Return False
            Return Spalte.SortOrder = ColumnSortOrder.Descending
        End Get
    End Property

    ''' <summary>
    ''' Without Zusaetzlich, the existing sorting is cleared first, so this column becomes the only
    ''' sort key. With Zusaetzlich, it is added to the sort keys already set. The name must first
    ''' pass Column_Contains, or the call does nothing.
    ''' </summary>
    Public Sub SortierenNach(Spaltenname As String, Optional Absteigend As Boolean = False, Optional Zusaetzlich As Boolean = False)

        Dim Feldname As String = Column_DataBaseFieldName(Spaltenname)
        If Column_Contains(Feldname) = False Then Return

        If _ViewDev Is Nothing Then Return

        Dim Spalte As GridColumn = DevSpalte(Feldname)
        If Spalte Is Nothing Then Return

        If Zusaetzlich = False Then _ViewDev.ClearSorting()

        If Absteigend = True Then
            Spalte.SortOrder = ColumnSortOrder.Descending
        Else
            Spalte.SortOrder = ColumnSortOrder.Ascending
        End If

    End Sub

#End Region

End Class
End Namespace
