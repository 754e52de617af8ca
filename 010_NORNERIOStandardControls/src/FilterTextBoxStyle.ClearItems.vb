' Resets the box's list, typed text and value, and manages the list of excluded search columns. It
' also relays the text field's PreviewKeyDown with the control itself as sender.
Partial Public Class FilterTextBoxStyle

    Public Event ControlPreviewKeyDown(Sender As Object, e As PreviewKeyDownEventArgs)

    ''' <summary>
    ''' Empties the list (table or items) and the text; Refresh builds the empty list again.
    ''' </summary>
    Public Sub ClearItems()
        ClosePopup()
        ClearDataTable()
        _Value = ""
        _Text = ""
        txtEingabe.Text = ""
        _MustRefresh = True
    End Sub

    Public Sub ExcludeSearchColumns_Add(ColumnName As String)
        ' The match is trimmed and case-insensitive, so " Name " after "name" adds nothing. A new
        ' name is stored exactly as passed.
        If Not _ExcludeSearchColumns.Exists(Function(s) s.Trim.ToLower = ColumnName.Trim.ToLower) Then _ExcludeSearchColumns.Add(ColumnName)
    End Sub

    Public Sub ExcludeSearchColumns_Clear()
        _ExcludeSearchColumns.Clear()
    End Sub

    Private Sub txtEingabe_ControlPreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txtEingabe.PreviewKeyDown
        RaiseEvent ControlPreviewKeyDown(Me, e)
    End Sub
End Class
