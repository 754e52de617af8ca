Namespace DevEx
Partial Class SqlHilfefenster

    Private ReadOnly _Liste As DevExpress.XtraEditors.ListBoxControl
    Private ReadOnly _Erlaeuterung As DevExpress.XtraEditors.LabelControl
    Private ReadOnly _Rand As DevExpress.XtraEditors.PanelControl

End Class

End Namespace
