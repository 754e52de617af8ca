' Stand-in for DevExpress (what the 001 database-init wizard uses), written from this repository's callers.
Namespace DevExpress.XtraEditors
    Partial Public Class CheckedListBoxControl
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
