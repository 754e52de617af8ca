Partial Public Class clsFunctions

    ''' <summary>
    ''' Font of list entries by the same table as SetDataGridViewFont; Nothing for an unknown size or font.
    ''' </summary>
    Public Shared Function GetListItemFont(ListItemSize As GridGroupingEx.eListItemSize, ListItemFont As GridGroupingEx.eListItemFont) As Font
        Dim Groessen As Single()() = {New Single() {8.25F, 8, 9}, New Single() {10.5F, 10, 11}, New Single() {13, 13, 13}}
        Dim Namen = {"Microsoft Sans Serif", "Segoe UI", "Calibri"}
        Dim s As Integer = CInt(ListItemSize) - 1, f As Integer = CInt(ListItemFont) - 1
        If s < 0 OrElse s > 2 OrElse f < 0 OrElse f > 2 Then Return Nothing
        Return New Font(Namen(f), Groessen(s)(f))
    End Function

End Class
