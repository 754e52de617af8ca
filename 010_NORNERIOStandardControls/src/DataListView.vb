' Shows one column of a bound table as list items and keeps the list's selection in step with the
' table's CurrencyManager in both directions. Assigning DataMember is what triggers bind(), so
' DataSource has to be set first. bind() reads the first table of a DataSet, or a DataTable
' directly, and tags each item with its DataRow. RowComparer orders the items by that row value,
' and the same order is written to the DataView's Sort. Because both use the same order, an item's
' index matches the manager's position. Clicking a column header toggles the order for both at
' once.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Collections

Public Class DataListView

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        If Not (Container Is Nothing) Then
            Container.Add(Me)
        End If

        AddHandler SelectedIndexChanged, AddressOf DataListView_SelectedIndexChanged
        AddHandler ColumnClick, AddressOf DataListView_ColumnClick

    End Sub

    ''' <summary>
    ''' Manager of the bound table; it is replaced on each bind and set to Nothing when the source
    ''' is neither a DataSet nor a DataTable.
    ''' </summary>
    Private cm As CurrencyManager = Nothing
    ''' <summary>
    ''' The manager's list; its Sort is kept equal to the item order so that positions and indices
    ''' line up.
    ''' </summary>
    Private dv As DataView = Nothing
    Private source As Object
    Private data As String

    <Bindable(True), _
    Category("Data"), _
    TypeConverter("System.Windows.Forms.Design.DataSourceConverter, System.Design")> _
    Public Property DataSource() As Object
        Get
            Return (source)
        End Get
        Set(ByVal Value As Object)
            ' Setting this alone does not rebuild the list.
            source = Value
        End Set
    End Property

    <Category("Data"), _
    Bindable(False), _
    DefaultValue(""), _
    Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", _
        "System.Drawing.Design.UITypeEditor, System.Drawing"), _
    RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property DataMember() As String
        Get
            Return (data)
        End Get
        Set(ByVal Value As String)
            data = Value
            bind()
        End Set
    End Property

    <Browsable(False)> _
    Public Shadows Property Sorting() As SortOrder
        Get
            Return MyBase.Sorting
        End Get
        Set(ByVal Value As SortOrder)
            MyBase.Sorting = Value
        End Set
    End Property

    <Browsable(False)> _
    Protected Shadows Property MultiSelect() As Boolean
        Get
            Return MyBase.MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            ' Any assignment forces single selection, so SelectedIndices(0) is the only selected
            ' row.
            MyBase.MultiSelect = False
        End Set
    End Property

    Private Sub bind()
        Dim ds As DataSet
        Dim dt As DataTable

        If Not (cm Is Nothing) Then
            ' Detaches the previous manager, so an old binding stops moving the selection.
            RemoveHandler cm.CurrentChanged, AddressOf cm_CurrentChanged
        End If
        Items.Clear()
        Columns.Clear()
        If TypeOf source Is DataSet Then
            ds = CType(source, DataSet)
            ' Only the first table is shown, and DataMember is used as a column name within it.
            dt = ds.Tables(0)
            If Not (dt Is Nothing) Then
                cm = CType(BindingContext.Item(ds, ds.Tables(0).TableName), CurrencyManager)
                AddHandler cm.CurrentChanged, AddressOf cm_CurrentChanged
                dv = CType(cm.List, DataView)

                ' A single column titled with DataMember; for a column named "Name" the view sort
                ' becomes "Name ASC".
                Columns.Add(Me.DataMember, Me.ClientRectangle.Width - 17, HorizontalAlignment.Left)

                BeginUpdate()
                Dim dr As DataRow
                Dim lvi As ListViewItem
                For Each dr In dt.Rows
                    lvi = New ListViewItem(dr(Me.DataMember).ToString())
                    ' The row is kept so RowComparer can compare raw values rather than display
                    ' text.
                    lvi.Tag = dr
                    Items.Add(lvi)
                Next
                ListViewItemSorter = New RowComparer(Me)
                Sorting = SortOrder.Ascending
                Sort()

                dv.Sort = Columns(0).Text & " ASC"

                EndUpdate()
            End If
        ElseIf TypeOf source Is DataTable Then
            dt = CType(source, DataTable)
            If Not (dt Is Nothing) Then
                ' Same steps as the DataSet branch, but without BeginUpdate/EndUpdate around the
                ' item loop.
                cm = CType(BindingContext.Item(dt, dt.TableName), CurrencyManager)
                AddHandler cm.CurrentChanged, AddressOf cm_CurrentChanged
                dv = CType(cm.List, DataView)

                Columns.Add(Me.DataMember, Me.ClientRectangle.Width - 17, HorizontalAlignment.Left)

                Dim dr As DataRow
                Dim lvi As ListViewItem
                For Each dr In dt.Rows
                    lvi = New ListViewItem(dr(Me.DataMember).ToString())
                    lvi.Tag = dr
                    Items.Add(lvi)
                Next
                ListViewItemSorter = New RowComparer(Me)
                Sorting = SortOrder.Ascending
                Sort()

                dv.Sort = Columns(0).Text & " ASC"
            End If
        Else
            ' The list stays empty, selection changes no longer move a manager, and dv keeps its
            ' previous value.
            cm = Nothing
        End If
    End Sub

    Private Sub DataListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If SelectedIndices.Count > 0 Then
            If Not (cm Is Nothing) Then
                ' The item index can be used as the position because items and view share one sort
                ' order.
                cm.Position = SelectedIndices(0)
            End If
        End If

    End Sub

    Private Sub DataListView_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs)
        ' Unspecified or Descending becomes Ascending, and Ascending becomes Descending; which
        ' column was clicked is ignored because there is only one.
        If Sorting = SortOrder.Unspecified OrElse Sorting = SortOrder.Descending Then
            Sorting = SortOrder.Ascending
            dv.Sort = Columns(0).Text & " ASC"
        ElseIf Sorting = SortOrder.Ascending Then
            Sorting = SortOrder.Descending
            dv.Sort = Columns(0).Text & " DESC"
        End If
        ' Re-sorts through RowComparer, which reads Sorting to decide the direction.
        Sort()
    End Sub

    Private Sub cm_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Mirrors a position change from the manager, for example one caused by another bound
        ' control, onto the list.
        SelectedItems.Clear()
        Items(cm.Position).Selected = True
    End Sub

    Private Class RowComparer
        Implements IComparer

        Private ReadOnly owner As DataListView

        Public Sub New(ByVal owner As DataListView)
            Me.owner = owner
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' Reads the DataMember value from each tagged row.
            Dim a As Object = CType(CType(x, ListViewItem).Tag, DataRow)(owner.DataMember)
            Dim b As Object = CType(CType(y, ListViewItem).Tag, DataRow)(owner.DataMember)
            Dim result As Integer
            ' DBNull sorts before every value and two DBNulls are equal, so ascending values null,
            ' 5, 3 become null, 3, 5.
            If a Is DBNull.Value Then
                If b Is DBNull.Value Then result = 0 Else result = -1
            ElseIf b Is DBNull.Value Then
                result = 1
            Else
                result = System.Collections.Comparer.Default.Compare(a, b)
            End If
            ' Negating the result gives descending order, which moves DBNull values to the end.
            If owner.Sorting = SortOrder.Descending Then result = -result
            Return result
        End Function
    End Class

End Class
