Namespace DevEx
Partial Public Class frmAssiExportHabidesPlus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

End Class
End Namespace
