Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx

Partial Class FFHLRT_Analysis_12
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents txtLRT As FilterTextBox

    Private WithEvents cboUG As Eingabe
    Private WithEvents cboBGR As Eingabe
    Private WithEvents cboZeitraum As Eingabe
    Private WithEvents cboMerkmal As Eingabe
    Private WithEvents cboGruppierung As Eingabe

End Class
End Namespace
