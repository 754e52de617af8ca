Imports System.ComponentModel

Partial Public Class FilterTextBoxStyle
    Private _IsSorted As Boolean = True
    Private _Ticks As Long = 0
    Private ReadOnly _ListStyles As New List(Of Tuple(Of String, String, Color, FontStyle))
    Private _DataFilter As String = ""
    Private _SortedColumn As String = ""
    Private _SortDirection As ListSortDirection = ListSortDirection.Ascending
    Private _InfoText As String = ""
    Private _IsShowInfoTextTooltip As Boolean = False

    Public Event LostFocusEx(Sender As Object)

    Public Property MaxLength As Integer
        Get
            Return txtEingabe.MaxLength
        End Get
        Set(value As Integer)
            txtEingabe.MaxLength = value
        End Set
    End Property

    ''' <summary>
    ''' Row filter (DataView syntax) that always stays on the list, besides the filter of the typed text.
    ''' </summary>
    Public Property DataFilter As String
        Get
            Return _DataFilter
        End Get
        Set(value As String)
            _DataFilter = If(value, "").Trim
            If _BindingSource IsNot Nothing Then _BindingSource.Filter = WithDataFilter(Nothing)
        End Set
    End Property

    Private Function WithDataFilter(Filter As String) As String
        If _DataFilter = "" Then Return Filter
        If String.IsNullOrEmpty(Filter) Then Return _DataFilter
        Return "(" & _DataFilter & ") AND (" & Filter & ")"
    End Function

    ''' <summary>
    ''' Column the open list is sorted by; empty sorts by the display text.
    ''' </summary>
    Public Property SortedColumn As String
        Get
            Return _SortedColumn
        End Get
        Set(value As String)
            _SortedColumn = If(value, "").Trim
        End Set
    End Property

    Public Property SortDirection As ListSortDirection
        Get
            Return _SortDirection
        End Get
        Set(value As ListSortDirection)
            _SortDirection = value
        End Set
    End Property

    Private Sub SortList()
        If _SortedColumn <> "" AndAlso _DataGridView.Columns.Contains(_SortedColumn) Then
            _DataGridView.Sort(_DataGridView.Columns(_SortedColumn), _SortDirection)
        Else
            _DataGridView.Sort(_DataGridView.Columns(_DisplayMember), ListSortDirection.Ascending)
        End If
    End Sub

    ''' <summary>
    ''' Extra text shown as tooltip of the text field while IsShowInfoTextTooltip is set.
    ''' </summary>
    Public Property InfoText As String
        Get
            Return _InfoText
        End Get
        Set(value As String)
            _InfoText = If(value, "")
            SetInfoTextTooltip()
        End Set
    End Property

    Public Property IsShowInfoTextTooltip As Boolean
        Get
            Return _IsShowInfoTextTooltip
        End Get
        Set(value As Boolean)
            _IsShowInfoTextTooltip = value
            SetInfoTextTooltip()
        End Set
    End Property

    Private Sub SetInfoTextTooltip()
        ToolTip.SetToolTip(txtEingabe, If(_IsShowInfoTextTooltip, _InfoText, ""))
    End Sub

    Private Sub txtEingabe_LostFocusEx(sender As Object, e As EventArgs) Handles txtEingabe.LostFocus
        RaiseEvent LostFocusEx(Me)
    End Sub


    ''' <summary>
    ''' Version of the shared dataset the list was filled from; callers compare it to decide whether to refill.
    ''' </summary>
    Public Property Ticks As Long
        Get
            Return _Ticks
        End Get
        Set(value As Long)
            _Ticks = value
        End Set
    End Property

    ''' <summary>
    ''' True sorts the open list by the display text; False keeps the order of the table.
    ''' </summary>
    Public Property IsSorted As Boolean
        Get
            Return _IsSorted
        End Get
        Set(value As Boolean)
            _IsSorted = value
        End Set
    End Property

    ''' <summary>
    ''' Border colour of the text field; Color.Empty (Nothing) gives the default border back.
    ''' </summary>
    Public Property TextBorderColor As Color
        Get
            Return txtEingabe.StateCommon.Border.Color1
        End Get
        Set(value As Color)
            txtEingabe.StateCommon.Border.Color1 = value
            txtEingabe.Invalidate()
        End Set
    End Property

    Public Sub ClearStyles()
        _ListStyles.Clear()
    End Sub

    ''' <summary>
    ''' List rows whose FieldName column holds FieldValue are drawn in FontColor (unless empty) and FontStyle.
    ''' </summary>
    Public Sub AddStyle(FieldName As String, FieldValue As String, Optional FontColor As Color = Nothing, Optional FontStyle As FontStyle = FontStyle.Regular)
        _ListStyles.Add(Tuple.Create(FieldName, FieldValue, FontColor, FontStyle))
    End Sub

    ''' <summary>
    ''' Closes the list; Validate then checks the typed text as on leaving the field.
    ''' </summary>
    Public Sub ClosePopup(Validate As Boolean)
        ClosePopup()
        If Validate Then txtEingabe_Validate()
    End Sub

    Private Sub _DataGridView_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles _DataGridView.CellFormatting
        If _ListStyles.Count = 0 OrElse e.RowIndex < 0 Then Exit Sub
        Dim oRow As DataRowView = TryCast(_DataGridView.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If oRow Is Nothing Then Exit Sub
        For Each oStyle In _ListStyles
            If Not oRow.Row.Table.Columns.Contains(oStyle.Item1) Then Continue For
            If NZ(oRow(oStyle.Item1)).ToString.Trim <> oStyle.Item2.Trim Then Continue For
            If Not oStyle.Item3.IsEmpty Then e.CellStyle.ForeColor = oStyle.Item3
            e.CellStyle.Font = New Font(If(e.CellStyle.Font, _DataGridView.Font), oStyle.Item4)
        Next
    End Sub
End Class
