' Handlers of the release wizard's controls that the designer declares WithEvents but no part of
' the form handled (root copy).
Partial Public Class frmAssiHerausgabe

    ''' <summary>Empties the user's filter geometries and the text box that lists them.</summary>
    Private Sub ClearGeometries()
        _Geometries.Clear()
        txtSpatialQuery.Text = ""
    End Sub

    Private Sub chkFormatShapeFile_CheckedChanged(sender As Object, e As EventArgs) Handles chkFormatShapeFile.CheckedChanged
        UpdateDesign()
    End Sub

    Private Sub cmdDeleteSpatialQuery_Click(sender As Object, e As EventArgs) Handles cmdDeleteSpatialQuery.Click
        ClearGeometries()
    End Sub

    Private Sub cmdFFHArtenClear_Click(sender As Object, e As EventArgs) Handles cmdFFHArtenClear.Click
        lstFFHArten.Items.Clear()
    End Sub

    Private Sub cmdFFHArtenDelete_Click(sender As Object, e As EventArgs) Handles cmdFFHArtenDelete.Click
        If lstFFHArten.SelectedItem IsNot Nothing Then lstFFHArten.Items.Remove(lstFFHArten.SelectedItem)
    End Sub

    ''' <summary>Adds the WKT geometry on the clipboard to the filter geometries.</summary>
    Private Sub cmdPasteGeometry_Click(sender As Object, e As EventArgs) Handles cmdPasteGeometry.Click
        Dim lGeo = New NetTopologySuite.IO.WKTReader().Read(Clipboard.GetText().Trim)
        _Geometries.Add(lGeo)
        txtSpatialQuery.Text = String.Join(vbCrLf, _Geometries.Select(Function(g) g.AsText()))
    End Sub

    ''' <summary>Adds the polygons the user draws on the map to the filter geometries.</summary>
    Private Sub cmdSetSpatialQuery_Click(sender As Object, e As EventArgs) Handles cmdSetSpatialQuery.Click
        Dim SelectMap As New UserControls.clsMap With {.Application = _App, .MapControlModus = UserControls.clsMap.eMapControlModus.Digitalisierung, .AllowUserDrawPolygons = True}
        If Not SelectMap.ShowDialog(Me) Then Exit Sub
        _Geometries.AddRange(SelectMap.UserGeometries)
        txtSpatialQuery.Text = String.Join(vbCrLf, _Geometries.Select(Function(g) g.AsText()))
    End Sub

    ''' <summary>Finishing the wizard keeps the entries for the next run and confirms the dialog.</summary>
    Private Sub Wizzard_Finish(sender As Object, e As EventArgs) Handles Wizzard.Finish
        SaveUserData()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub optFFHArtenAlle_CheckedChanged(sender As Object, e As EventArgs) Handles optFFHArtenAlle.CheckedChanged
        lstFFHArten.Enabled = Not optFFHArtenAlle.Checked
        cmdFFHArtenAdd.Enabled = Not optFFHArtenAlle.Checked
        cmdFFHArtenDelete.Enabled = Not optFFHArtenAlle.Checked
        cmdFFHArtenClear.Enabled = Not optFFHArtenAlle.Checked
    End Sub

End Class
