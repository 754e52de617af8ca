' Stand-in member of DevExpress CheckedListBoxControl for 001 DevEx frmAssiAnalysisBatBase (checks an item by index).
Namespace DevExpress.XtraEditors

    Partial Public Class CheckedListBoxControl
        Public Sub SetItemChecked(index As Integer, value As Boolean)
            Dim it = TryCast(Items(index), Controls.CheckedListBoxItem)
            If it IsNot Nothing Then it.CheckState = If(value, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
        End Sub
    End Class

End Namespace
