Partial Class frmAssiExportShape
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

End Class
