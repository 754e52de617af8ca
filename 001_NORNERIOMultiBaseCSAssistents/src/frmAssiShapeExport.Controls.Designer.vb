Partial Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
End Class
