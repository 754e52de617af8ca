Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl



End Class
