' Stand-in for DevExpress WinForms, written from this repository's callers (a RibbonForm is a plain XtraForm here).
Namespace DevExpress.XtraBars.Ribbon

    Partial Public Class RibbonForm
        Inherits DevExpress.XtraEditors.XtraForm
    End Class

End Namespace
