' Button handlers check or uncheck every entry of the shape-elements and shape-fields checked
' lists, then refresh that list's selected-items text. A Shown handler sizes the description label
' by whether the picture box holds an image.
Partial Public Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' The changes sit between BeginUpdate and EndUpdate so the list repaints once, not once per
    ''' item.
    ''' </summary>
    Private Sub cmdGebietsliste_ShapeElements_CheckNone_Click(sender As System.Object, e As System.EventArgs) Handles cmdGebietsliste_ShapeElements_CheckNone.Click
        lstGebietsliste_ShapeElements.BeginUpdate()
        ' An empty list gives the range 0 To -1, so the loop body never runs.
        For indi As Integer = 0 To lstGebietsliste_ShapeElements.Items.Count - 1
            lstGebietsliste_ShapeElements.SetItemChecked(indi, False)
        Next
        lstGebietsliste_ShapeElements.EndUpdate()
        ' This runs after EndUpdate so the text reflects the final check state.
        RefreshShapeElementsSelectedItemsText(0)
    End Sub

    Private Sub cmdGebietsliste_ShapeFields_CheckAll_Click(sender As System.Object, e As System.EventArgs) Handles cmdGebietsliste_ShapeFields_CheckAll.Click
        lstGebietsliste_ShapeFields.BeginUpdate()
        For indi As Integer = 0 To lstGebietsliste_ShapeFields.Items.Count - 1
            lstGebietsliste_ShapeFields.SetItemChecked(indi, True)
        Next
        lstGebietsliste_ShapeFields.EndUpdate()
        RefreshShapeFieldsSelectedItemsText(0)
    End Sub

    Private Sub cmdGebietsliste_ShapeFields_CheckNone_Click(sender As System.Object, e As System.EventArgs) Handles cmdGebietsliste_ShapeFields_CheckNone.Click
        lstGebietsliste_ShapeFields.BeginUpdate()
        For indi As Integer = 0 To lstGebietsliste_ShapeFields.Items.Count - 1
            lstGebietsliste_ShapeFields.SetItemChecked(indi, False)
        Next
        lstGebietsliste_ShapeFields.EndUpdate()
        RefreshShapeFieldsSelectedItemsText(0)
    End Sub

    Private Sub frmAssiAnalysis_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If Me.PictureBox.Image Is Nothing Then
            ' With no image, the label takes the panel width less 30 scaled units; at 96 DPI a
            ' 500-pixel panel gives a 470×35 label.
            Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            ' With an image, the margin grows to 97 scaled units, so the label is narrower.
            Me.lblDescription.Size = New Size(Me.GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
