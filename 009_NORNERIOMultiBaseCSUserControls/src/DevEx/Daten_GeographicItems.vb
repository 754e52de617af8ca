' A DevExpress grid control that lists geographic items for a pair of WGS84 coordinates and copies
' them to the clipboard. The Application property supplies the data source and the list font.
' RefreshData fetches a table from that application, or clears the grid when there is none.
' SetDataTable binds the table, reapplies the font and sorts by colSort. A custom context menu
' stores the clicked row handle in each item's Tag, and the click handlers read it back and copy
' display text.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevEx
''' <summary>
''' Steuerelement zur Anzeige aller geographischen Ortsdaten.
''' </summary>
Partial Public Class Daten_GeographicItems
    Inherits ctlBase

    ''' <summary>
    ''' Stays Nothing until a non-Nothing application is assigned. While it is Nothing, RefreshData
    ''' clears the grid and ApplyListenschrift does nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Erstellt das Steuerelement und richtet seine Ansicht ein.
    ''' </summary> 
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Anwendung, deren geographische Elemente im Steuerelement angezeigt werden.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Assigning Nothing is ignored, so a previously set application stays active.
            If value Is Nothing Then
                Exit Property
            End If
            _App = value
            ' The font is applied at once, so a list that is already bound picks up the
            ' application's view settings without being reloaded.
            ApplyListenschrift()
        End Set
    End Property

    ''' <summary>
    ''' Überschrift des Rahmens, in dem die Liste angezeigt wird.
    ''' </summary>
    Public Property Ueberschrift() As String
        Get
            Return Root.Text
        End Get
        Set(ByVal value As String)
            Root.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob die Überschrift angezeigt wird, oder nicht.
    ''' </summary>
    Public Property IsShowHeader() As Boolean
        Get
            Return Root.TextVisible
        End Get
        Set(ByVal value As Boolean)
            Root.TextVisible = value
            Root.GroupBordersVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Anzahl der Datensätze, die derzeit in der Liste angezeigt sind.
    ''' </summary>
    Public ReadOnly Property Anzahl() As Integer
        Get
            Return viewItems.RowCount
        End Get
    End Property

    ''' <summary>
    ''' Empfohlene Höhe des Steuerelements.
    ''' </summary>
    ''' <remarks>
    ''' Die gewünschte Höhe ist erst am Ende des Ladevorgangs bekannt, wenn alle Informationen vorliegen.
    ''' Durch Setzen der Eigenschaft Dock="Fill" wird eine automatische Anpassung aller Steuerelemente erreicht.
    ''' </remarks>
    Public Overrides ReadOnly Property GewuenschteHoehe() As Integer
        Get
            ' The height is measured from the grid view's current rows, so the result changes
            ' after every load or clear.
            Return clsGitterhoehe.Messen(Me, viewItems, 0)
        End Get
    End Property


    ''' <summary>
    ''' Aktualisiert alle geographischen Elemente des Fundortes, die zu den angegebenen WGS84-Koordinaten gehören.
    ''' </summary>
    Public Sub RefreshData(xWGS84 As Double, yWGS84 As Double)
        ' Without an application there is nothing to query, so any old rows are removed rather
        ' than left showing stale data.
        If _App Is Nothing Then
            Clear()

        Else
            SetDataTable(_App.GetGeographicItemsTable(xWGS84, yWGS84))

        End If

    End Sub

    ''' <summary>
    ''' Zeigt alle geographischen Elemente aus der angegebenen Tabelle an.
    ''' </summary>
    Public Sub SetDataTable(oTable As DataTable)
        gridItems.DataSource = oTable

        ' Font, sorting and layout are applied after binding because the view's columns and rows
        ' come from the newly assigned table.
        ApplyListenschrift()
        SortiereNachReihenfolge()
        viewItems.LayoutChanged()
    End Sub

    ''' <summary>
    ''' Entfernt alle Einträge aus dem Steuerelement.
    ''' </summary>
    Public Sub Clear()
        gridItems.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Sorts on colSort alone in ascending order. Any sort the user chose before is discarded on
    ''' each load.
    ''' </summary>
    Private Sub SortiereNachReihenfolge()
        viewItems.ClearSorting()

        ' A blank field name leaves the list unsorted, because the sorting was already cleared
        ' above.
        If colSort.FieldName.Trim = "" Then
            Exit Sub
        End If

        ' The bound table may lack that field. In that case the column is not in the view and no
        ' sort is set.
        If viewItems.Columns(colSort.FieldName) Is Nothing Then
            Exit Sub
        End If

        colSort.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
    End Sub

    Private Sub ApplyListenschrift()
        If _App Is Nothing Then
            Exit Sub
        End If
        If _App.Optionen Is Nothing Then
            Exit Sub
        End If

        NORNERIO.Standard.Controls.clsFunctions.SetGridViewFont(viewItems, _App.Optionen.ViewSettings.ListItemSize, _App.Optionen.ViewSettings.ListItemFont)

    End Sub

    Private Sub viewItems_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles viewItems.PopupMenuShowing
        ' Integer.MinValue marks "no data row". Both the menu items and ZeileAusEintrag use it to
        ' mean that nothing is copied.
        Dim RowHandle As Integer = Integer.MinValue
        Dim Image As Image = Nothing

        ' Only row and column menus are replaced. Other menu types, such as the group panel menu,
        ' keep their default behaviour.
        If e.MenuType <> GridMenuType.Row AndAlso e.MenuType <> GridMenuType.Column Then
            Exit Sub
        End If
        If e.HitInfo IsNot Nothing Then
            If e.HitInfo.InRow Then
                RowHandle = e.HitInfo.RowHandle
            End If
        End If
        ' Group rows and clicks outside a row fall back to the sentinel, so the row-specific items
        ' end up disabled.
        If Not viewItems.IsDataRow(RowHandle) Then
            RowHandle = Integer.MinValue
        End If
        If _App IsNot Nothing Then
            Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Kopieren16)
        End If

        If e.Menu Is Nothing Then
            e.Menu = New DevExpress.XtraGrid.Menu.GridViewMenu(viewItems)
        End If
        ' Default items, such as the column menu's sort entries, are removed so that only the
        ' three copy commands appear.
        e.Menu.Items.Clear()

        Dim icThemaKopieren As New DXMenuItem("&Wert kopieren", AddressOf Menu_WertKopieren)
        ' The handle is captured when the menu opens, so the click handler copies the row that was
        ' right-clicked even if focus moves.
        icThemaKopieren.Tag = RowHandle
        ' Disabled when the value cell's trimmed display text is empty, since InZwischenablage
        ' would ignore it anyway.
        icThemaKopieren.Enabled = RowHandle <> Integer.MinValue AndAlso Anzeigetext(RowHandle, colWert) <> ""
        icThemaKopieren.ImageOptions.Image = Image
        e.Menu.Items.Add(icThemaKopieren)

        Dim icZeileKopieren As New DXMenuItem("&Zeile kopieren", AddressOf Menu_ZeileKopieren)
        icZeileKopieren.Tag = RowHandle
        icZeileKopieren.Enabled = RowHandle <> Integer.MinValue
        e.Menu.Items.Add(icZeileKopieren)

        Dim icAlleKopieren As New DXMenuItem("&Alle kopieren", AddressOf Menu_AlleKopieren)
        icAlleKopieren.Enabled = viewItems.RowCount > 0
        icAlleKopieren.BeginGroup = True
        e.Menu.Items.Add(icAlleKopieren)

        e.Allow = True
    End Sub

    Private Sub Menu_WertKopieren(sender As Object, e As EventArgs)
        Dim RowHandle = ZeileAusEintrag(sender)
        If Not viewItems.IsDataRow(RowHandle) Then
            Exit Sub
        End If

        InZwischenablage(Anzeigetext(RowHandle, colWert))
    End Sub

    Private Sub Menu_ZeileKopieren(sender As Object, e As EventArgs)
        Dim RowHandle = ZeileAusEintrag(sender)
        If Not viewItems.IsDataRow(RowHandle) Then
            Exit Sub
        End If

        InZwischenablage(Zeilentext(RowHandle))
    End Sub

    Private Sub Menu_AlleKopieren(sender As Object, e As EventArgs)
        Dim OneRowHandle As Integer
        Dim Lines As New List(Of String)

        ' Visible indices 0 to RowCount-1 are mapped to row handles, so the copied order matches
        ' the current sort. Non-data rows are skipped.
        For Row = 0 To viewItems.RowCount - 1
            OneRowHandle = viewItems.GetVisibleRowHandle(Row)

            If Not viewItems.IsDataRow(OneRowHandle) Then
                Continue For
            End If

            Lines.Add(Zeilentext(OneRowHandle))
        Next
        ' Each row becomes "type<TAB>value". For example, two rows give "A<TAB>1<CR><LF>B<TAB>2",
        ' with no trailing line break.
        InZwischenablage(String.Join(vbCrLf, Lines))
    End Sub

    ''' <summary>
    ''' Returns the row handle stored in a menu item's Tag. A sender of any other type, or a Tag
    ''' that is not an Integer, yields the Integer.MinValue sentinel.
    ''' </summary>
    Private Function ZeileAusEintrag(sender As Object) As Integer
        If Not TypeOf sender Is DXMenuItem Then
            Return Integer.MinValue
        End If

        Dim icMenuItem As DXMenuItem = sender

        If Not TypeOf icMenuItem.Tag Is Integer Then
            Return Integer.MinValue
        End If

        Return icMenuItem.Tag
    End Function

    Private Function Zeilentext(RowHandle As Integer) As String
        ' Type and value are separated by a tab, so the pasted text splits into two columns in
        ' spreadsheet applications.
        Return Anzeigetext(RowHandle, colTyp) & vbTab & Anzeigetext(RowHandle, colWert)
    End Function

    Private Function Anzeigetext(RowHandle As Integer, Spalte As DevExpress.XtraGrid.Columns.GridColumn) As String

        If Not viewItems.IsDataRow(RowHandle) Then
            Return ""
        End If
        ' Returns an empty string when the column's field is not among the view's columns.
        If viewItems.Columns(Spalte.FieldName) Is Nothing Then
            Return ""
        End If

        ' A Nothing display text becomes "", and surrounding whitespace is trimmed before it is
        ' compared or copied.
        Return If(viewItems.GetRowCellDisplayText(RowHandle, Spalte), "").Trim
    End Function

    Private Shared Sub InZwischenablage(Text As String)
        ' Empty text leaves the clipboard's existing content unchanged.
        If String.IsNullOrEmpty(Text) Then
            Exit Sub
        End If

        ' ExternalException is raised when the clipboard cannot be opened. It is swallowed, so the
        ' copy silently does nothing in that case.
        Try
            Clipboard.SetText(Text)
        Catch ex As Runtime.InteropServices.ExternalException

        End Try
    End Sub

End Class
End Namespace
