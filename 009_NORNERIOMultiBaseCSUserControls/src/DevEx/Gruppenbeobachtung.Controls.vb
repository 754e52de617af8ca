Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

End Class
End Namespace
