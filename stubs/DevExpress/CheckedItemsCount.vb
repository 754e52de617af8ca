' Stand-in members of DevExpress CheckedListBoxControl for 001 DevEx frmAssiAnalysis (count of checked items, ItemCheck).
Namespace DevExpress.XtraEditors

    Partial Public Class CheckedListBoxControl
        Public Event ItemCheck As System.Windows.Forms.ItemCheckEventHandler

        Public ReadOnly Property CheckedItemsCount As Integer
            Get
                Return Items.OfType(Of Controls.CheckedListBoxItem).Count(Function(i) i.CheckState = System.Windows.Forms.CheckState.Checked)
            End Get
        End Property

        ''' <summary>
        ''' ItemCheck fires only when this method is called, unlike DevExpress, which raises it
        ''' whenever an item's check state changes.
        ''' </summary>
        Friend Sub RaiseItemCheck(Index As Integer, NewValue As System.Windows.Forms.CheckState, OldValue As System.Windows.Forms.CheckState)
            RaiseEvent ItemCheck(Me, New System.Windows.Forms.ItemCheckEventArgs(Index, NewValue, OldValue))
        End Sub
    End Class

End Namespace
