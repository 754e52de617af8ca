Imports NORNERIO.Standard.Components.Forms

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

End Class
