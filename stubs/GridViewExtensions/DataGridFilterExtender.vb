' Stand-in for the GridViewExtensions DataGridView filter library, written from this repository's callers (014): one row-filter expression per column, joined with AND into the RowFilter of the grid's DataView.
Imports System.ComponentModel

Namespace GridViewExtensions.GridFilters

    ''' <summary>The filter kind for text columns (a LIKE expression per column).</summary>
    Public Class TextGridFilter
    End Class

End Namespace

Namespace GridViewExtensions.GridFilterFactories

    Public Class DefaultGridFilterFactory
        Public Property CreateDistinctGridFilters As Boolean
        Public Property DefaultGridFilterType As Type = GetType(GridFilters.TextGridFilter)
        Public Property DefaultShowDateInBetweenOperator As Boolean
        Public Property DefaultShowNumericInBetweenOperator As Boolean
        Public Property HandleEnumerationTypes As Boolean
        Public Property MaximumDistinctValues As Integer = 20
    End Class

End Namespace

Namespace GridViewExtensions

    Public Class DataGridFilterExtender
        Inherits Component
        Implements ISupportInitialize

        Private _Grid As DataGridView
        Private _Filters As String() = {}

        Public Sub New()
        End Sub

        Public Sub New(Container As IContainer)
            Container?.Add(Me)
        End Sub

        Public Property FilterFactory As GridFilterFactories.DefaultGridFilterFactory = New GridFilterFactories.DefaultGridFilterFactory
        Public Property FilterText As String = ""

        Public Property DataGridView As DataGridView
            Get
                Return _Grid
            End Get
            Set(value As DataGridView)
                _Grid = value
                _Filters = {}
            End Set
        End Property

        ''' <summary>One expression per grid column ("" where the column is not filtered).</summary>
        Public Function GetFilters() As String()
            Dim n As Integer = If(_Grid Is Nothing, 0, _Grid.Columns.Count)
            Dim r(n - 1) As String
            For i As Integer = 0 To n - 1
                r(i) = If(i < _Filters.Length AndAlso _Filters(i) IsNot Nothing, _Filters(i), "")
            Next
            Return r
        End Function

        Public Sub SetFilters(Filters As String())
            _Filters = If(Filters, {})
            Apply()
        End Sub

        Public Sub ClearFilters()
            _Filters = {}
            Apply()
        End Sub

        Private Sub Apply()
            If _Grid Is Nothing Then Return
            Dim oView As DataView = Nothing
            If TypeOf _Grid.DataSource Is DataView Then
                oView = CType(_Grid.DataSource, DataView)
            ElseIf TypeOf _Grid.DataSource Is DataTable Then
                oView = CType(_Grid.DataSource, DataTable).DefaultView
            ElseIf TypeOf _Grid.DataSource Is BindingSource Then
                Dim oSource As BindingSource = CType(_Grid.DataSource, BindingSource)
                If oSource.SupportsFiltering Then oSource.Filter = Combined()
                Return
            End If
            If oView IsNot Nothing Then oView.RowFilter = Combined()
        End Sub

        Private Function Combined() As String
            Return String.Join(" AND ", GetFilters().Where(Function(f) f.Trim <> "").Select(Function(f) "(" & f & ")"))
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
