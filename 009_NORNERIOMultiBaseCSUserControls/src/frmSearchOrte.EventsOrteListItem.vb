' Event handlers for a place search form that offers results as a grid list or as a map. Enter,
' Escape and Tab keys are routed to the footer's apply and cancel actions or back to the query
' box. Filter controls and a one-shot timer reload the data through RefreshData, except while
' _LoadingInProgress is set. The grid shows stored WGS84 coordinates converted through GetCoords.
' Choosing an entry in lstMapOrte highlights the matching map shape and, when its tag is a GUID,
' selects the grid row with that GUID.
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.ComponentModel
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET
Imports System.Drawing.Drawing2D
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ' Steuert, ob gerade Daten ins Formular geladen werden.


    Public Enum eDisplayType
        List = 1
        Map = 2
    End Enum

    ''' <summary>
    ''' e.Inner carries the wrapped key event. Tab is taken here so that focus returns to txtQuery
    ''' instead of moving between grid cells.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlKeyDown(sender As Object, e As GridTableControlKeyEventArgs) Handles GridGroupingControl.TableControlKeyDown
        Select Case e.Inner.KeyValue
            Case Keys.Enter
                FormFooter_ApplyButtonClick()
            Case Keys.Escape
                FormFooter_CancelButtonClick()
            Case Keys.Tab
                txtQuery.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' List entry for Krypton lists that carries a text, an image and an arbitrary tag. It has no
    ''' long text and uses Color.Empty as the transparent color. ToString returns the same text, so
    ''' non-Krypton lists show the same caption.
    ''' </summary>
    Private Class clsOrteListItem
        Implements IContentValues

        Public Sub New(text As String, tag As Object, image As Image)
            _text = text
            Me._Tag = tag
            Me._image = image
        End Sub

        Private ReadOnly _text As String

        Private ReadOnly _image As Image

        Public Function GetShortText() As String Implements IContentValues.GetShortText
            Return _text
        End Function

        Public Function GetLongText() As String Implements IContentValues.GetLongText
            Return String.Empty
        End Function

        Public Function GetImage(state As PaletteState) As Image Implements IContentValues.GetImage
            Return _image
        End Function

        Public Function GetImageTransparentColor(state As PaletteState) As System.Drawing.Color Implements IContentValues.GetImageTransparentColor
            Return Color.Empty
        End Function

        Public ReadOnly Property Tag As Object

        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class

    ''' <summary>
    ''' Handles the same Enter and Escape mapping as the grid, but has no Tab case, so Tab keeps its
    ''' normal behaviour here.
    ''' </summary>
    Private Sub cboSuchfeld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSuchfeld.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                FormFooter_ApplyButtonClick()
            Case Keys.Escape
                FormFooter_CancelButtonClick()
        End Select
    End Sub

    ''' <summary>
    ''' The _LoadingInProgress guard stops values that are set in code during loading from starting
    ''' a reload for each control; the checkbox, type combo and buffer handlers below use the same
    ''' guard.
    ''' </summary>
    Private Sub cboSuchfeld_TextChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.TextChanged
        If _LoadingInProgress Then Return

        RefreshData()
    End Sub

    Private Sub cmdSetSpatialQuery_Click(sender As Object, e As EventArgs)
        Me.NewSpatialFilter()
    End Sub

    Private Sub cmdDeleteSpatialQuery_Click(sender As Object, e As EventArgs)
        Me.ClearSpatialFilter()
    End Sub

    Private Sub chkOnlyUserOrte_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnlyUserOrte.CheckedChanged
        If _LoadingInProgress Then Return
        RefreshData()
    End Sub

    Private Sub cboOrtstyp_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboOrtstyp.SelectedValueChanged
        If _LoadingInProgress Then Return
        RefreshData()
    End Sub


    ''' <summary>
    ''' The timer is stopped before RefreshData runs, so each start of the timer gives exactly one
    ''' refresh.
    ''' </summary>
    Private Sub _SearchTimer_Tick(sender As Object, e As EventArgs) Handles _SearchTimer.Tick
        _SearchTimer.Stop()
        _SearchTimer.Enabled = False

        RefreshData()
    End Sub

    ''' <summary>
    ''' Unlike the filter handlers, this resets Orte before reloading, so the list is rebuilt from a
    ''' reset source rather than from the current one.
    ''' </summary>
    Private Sub cmdRefreshList_Click(sender As Object, e As EventArgs)
        Me.Orte.Reset()
        RefreshData()
    End Sub

    ''' <summary>
    ''' The form status is stored under the application title and cRegistryName, the same key the
    ''' splitter setting uses.
    ''' </summary>
    Private Sub frmSearchOrte_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' The distance is saved as a string on every move, so the last position is kept even if the
    ''' form does not close normally.
    ''' </summary>
    Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitterMain.SplitterDistance))
    End Sub

    ''' <summary>
    ''' Replaces the display text of coordinate cells. Header and filter bar cells are skipped by a
    ''' case-insensitive comparison of the cell type name. The row and column name come from
    ''' whichever of the two cell identity types matches; if both match, the second one wins.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellFormattedText(sender As Object, e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText
        Dim row As GridRecordRow = Nothing

        Dim styleInfoIdentity As GridTableCellViewStyleInfoIdentity
        Dim styleInfoIdentity2 As GridTableCellStyleInfoIdentity

        Dim value As String
        Dim Spaltenname As String

        Dim ColName As String = ""

        If _LoadingInProgress Then Exit Sub

        If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Return
        If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Return

        If TypeOf e.Style.CellIdentity Is GridTableCellViewStyleInfoIdentity Then
            styleInfoIdentity = CType(e.Style.CellIdentity, GridTableCellViewStyleInfoIdentity)
            row = TryCast(styleInfoIdentity.DisplayElement, GridRecordRow)

            If row Is Nothing Then Exit Sub

            If styleInfoIdentity.Column IsNot Nothing Then
                Spaltenname = styleInfoIdentity.Column.Name.Trim.ToUpper
                ColName = styleInfoIdentity.Column.Name
            End If
        End If


        If TypeOf e.Style.CellIdentity Is GridTableCellStyleInfoIdentity Then
            styleInfoIdentity2 = CType(e.Style.CellIdentity, GridTableCellStyleInfoIdentity)
            row = TryCast(styleInfoIdentity2.DisplayElement, GridRecordRow)

            If row Is Nothing Then Exit Sub

            If styleInfoIdentity2.Column IsNot Nothing Then
                Spaltenname = styleInfoIdentity2.Column.Name.Trim.ToUpper
                ColName = styleInfoIdentity2.Column.Name
            End If
        End If

        Dim d_WGS84, r_WGS84 As Double

        Dim Coords As BaseClasses.clsFunctions.udtCoords

        ' Both the x and y columns read the same pair of WGS84 fields and convert the full pair
        ' with GetCoords. Each column then shows its own component. Setting Handled makes the grid
        ' use this text instead of the raw field value.
        Select Case ColName.ToUpper.Trim
            Case "x".ToUpper, "xWGS84".ToUpper
                d_WGS84 = CDbl_DE(NZ(row.ParentRecord(_FieldName_xWGS84), 0))
                r_WGS84 = CDbl_DE(NZ(row.ParentRecord(_FieldName_yWGS84), 0))

                Coords = _App.NetObjects.Functions.GetCoords(_App, d_WGS84, r_WGS84)
                e.Text = Coords.x
                e.Handled = True

            Case "y".ToUpper, "yWGS84".ToUpper
                d_WGS84 = CDbl_DE(NZ(row.ParentRecord(_FieldName_xWGS84), 0))
                r_WGS84 = CDbl_DE(NZ(row.ParentRecord(_FieldName_yWGS84), 0))

                Coords = _App.NetObjects.Functions.GetCoords(_App, d_WGS84, r_WGS84)
                e.Text = Coords.y
                e.Handled = True
        End Select


        value = NZ(row.ParentRecord(ColName), "").ToString

        If Me.Include_Regionen Then
            If value.StartsWith("Ermittle Regionen: ID_Regionstyp: ") And IsNumber(value.Replace("Ermittle Regionen: ID_Regionstyp: ", "")) Then
                ' set aside: clsFunctions has no UpdateRegionen (region recalculation of a row) in this version: _App.NetObjects.Functions.UpdateRegionen(_App, row.ParentRecord)
            End If
        End If


        If Me.Include_Ortstypen Then
            If value.StartsWith("Ermittle Ortstypen") Then
                ' set aside: clsFunctions has no UpdateOrtstypen (place-type recalculation of a row) in this version: _App.NetObjects.Functions.UpdateOrtstypen(_App, row.ParentRecord)
            End If
        End If

    End Sub


    ''' <summary>
    ''' A refresh requested by the grid reloads the data rather than only repainting it.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        RefreshData()
    End Sub

    ''' <summary>
    ''' Order on first display: reload if flagged, then enable the type filter. Next, focus the
    ''' query with its text selected, so typing replaces it. After that, clear any stale map
    ''' selection. If records exist but none is selected, select the first and scroll to it with
    ''' StartIndex. RefreshDetails comes last so the details reflect that selection.
    ''' </summary>
    Private Sub frmSearchOrte_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If MustRefresh Then RefreshForm()
        Me.cboOrtstyp.Enabled = _Filter_Ortstyp_Enabled
        txtQuery.Focus()
        txtQuery.SelectAll()

        Me.GridGroupingControl.Refresh()

        _SelectedMapItems.Clear()
        RefreshSelectedMapItems()

        If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 And GridGroupingControl.Table.Records.Count > 0 Then
            Me.GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records.Item(0))
            Me.GridGroupingControl.Table.StartIndex = Me.GridGroupingControl.Table.Records.Item(0).GetRowIndex()
        End If

        RefreshDetails()
    End Sub

    Private Sub cmdColumnSelection_Click(sender As Object, e As EventArgs)
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub


    Private Sub cmdPasteGeometry_Click(sender As Object, e As EventArgs)
        NewSpatialFilterWKT()
    End Sub

    ''' <summary>
    ''' A buffer change re-runs the spatial filter itself instead of calling RefreshData, because
    ''' the buffer only affects the spatial filter.
    ''' </summary>
    Private Sub cboPuffer_ValueChanged(sender As Object) Handles cboBuffer.ValueChanged
        If _LoadingInProgress Then Return
        DoSpatialFilter()
    End Sub


    ''' <summary>
    ''' Switches between the two enum values; any other value of DisplayType is left unchanged.
    ''' </summary>
    Private Sub cmdChangeDisplayType_Click(sender As Object, e As EventArgs)
        Select Case Me.DisplayType
            Case eDisplayType.List : Me.DisplayType = eDisplayType.Map
            Case eDisplayType.Map : Me.DisplayType = eDisplayType.List
        End Select
    End Sub

    ''' <summary>
    ''' The map's selection replaces the whole list, so items picked earlier are not kept.
    ''' </summary>
    Private Sub GMapViewer_ItemsSelected(Items As List(Of Object)) Handles GMapViewer.ItemsSelected
        _SelectedMapItems = Items

        RefreshSelectedMapItems()
    End Sub

    ''' <summary>
    ''' Syncs one list choice to the map and the grid. The map selection is cleared first, so
    ''' nothing stays highlighted when zero or several entries are selected. A marker is selected
    ''' directly. A route, polygon or hole is selected by passing its overlay and tag to
    ''' AddSelectionByTag. For example, a polygon tagged with a GUID string gets highlighted, and
    ''' then the grid row whose GUID field equals that GUID, formatted for the database's DBMS, is
    ''' selected. A tag that is not a GUID leaves the grid unchanged.
    ''' </summary>
    Private Sub lstMapOrte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMapOrte.SelectedIndexChanged
        Dim item As Object

        Dim marker As GMapMarker

        Dim Route As GMapRoute
        Dim Polygon As GMapPolygon
        Dim Hole As GMapPolygonHole
        Dim ID_OrtString As String = ""

        Me.GMapViewer.ClearSelection()

        If Not lstMapOrte.SelectedItems.Count = 1 Then Return

        item = lstMapOrte.SelectedItems(0).tag

        If TypeOf item Is GMapMarker Then
            marker = CType(item, GMapMarker)
            ID_OrtString = marker.Tag.ToString
            Me.GMapViewer.AddSelection(marker)
        Else
            If TypeOf item Is GMapRoute Then
                Route = CType(item, GMapRoute)
                ID_OrtString = Route.Tag.ToString
                Me.GMapViewer.AddSelectionByTag(Route.Overlay, ID_OrtString)
            Else
                If TypeOf item Is GMapPolygon Then
                    Polygon = CType(item, GMapPolygon)
                    ID_OrtString = Polygon.Tag.ToString
                    Me.GMapViewer.AddSelectionByTag(Polygon.Overlay, ID_OrtString)
                Else
                    If TypeOf item Is GMapPolygonHole Then
                        Hole = CType(item, GMapPolygonHole)
                        ID_OrtString = Hole.Tag.ToString
                        Me.GMapViewer.AddSelectionByTag(Hole.Overlay, ID_OrtString)
                    End If
                End If
            End If
        End If

        If IsGUID(ID_OrtString) Then
            Me.GridGroupingControl.SelectRow(Me._FieldName_GUID_Ort, FormatGUID_DataTable(ID_OrtString, Me.Application.Database.DBMS))
        End If


    End Sub


End Class
