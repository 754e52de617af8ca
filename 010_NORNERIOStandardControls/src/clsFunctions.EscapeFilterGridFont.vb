Partial Public Class clsFunctions

    ''' <summary>
    ''' Escapes a value for a quoted filter literal ('...'): doubles single quotes.
    ''' </summary>
    Public Shared Function EscapeFilterValue(Value As String) As String
        Return If(Value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Escapes a value for a LIKE pattern of a DataView filter: quotes doubled, the wildcards
    ''' * % and the brackets [ ] taken literally by enclosing them in brackets.
    ''' </summary>
    Public Shared Function EscapeFilterPattern(Value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In If(Value, "")
            Select Case c
                Case "*"c, "%"c, "["c, "]"c : sb.Append("["c).Append(c).Append("]"c)
                Case "'"c : sb.Append("''")
                Case Else : sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Row height and font of a grid view, by the same table as SetDataGridViewFont: rows are
    ''' 20, 23 or 27 pixels for small, medium and large.
    ''' </summary>
    Public Shared Sub SetGridViewFont(View As DevExpress.XtraGrid.Views.Grid.GridView, ListItemSize As DevEx.GridEx.eListItemSize, ListItemFont As DevEx.GridEx.eListItemFont)
        Dim Hoehen = {20, 23, 27}
        Dim Groessen As Single()() = {New Single() {8.25F, 8, 9}, New Single() {10.5F, 10, 11}, New Single() {13, 13, 13}}
        Dim Namen = {"Microsoft Sans Serif", "Segoe UI", "Calibri"}
        Dim s As Integer = CInt(ListItemSize) - 1, f As Integer = CInt(ListItemFont) - 1
        If View Is Nothing OrElse s < 0 OrElse s > 2 OrElse f < 0 OrElse f > 2 Then Return
        View.RowHeight = Hoehen(s)
        View.Appearance.Row.Font = New Font(Namen(f), Groessen(s)(f))
        View.Appearance.Row.Options.UseFont = True
        View.LayoutChanged()
    End Sub

End Class
