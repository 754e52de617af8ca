Imports DevExpress.XtraEditors

Namespace DevEx
Partial Public Class FFHLRT_Analysis_11
  Inherits FFHLRT_Analysis_2

  Private ReadOnly cboBewertungen As CheckedComboBoxEdit

End Class
End Namespace
