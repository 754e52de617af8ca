Partial Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

End Class
