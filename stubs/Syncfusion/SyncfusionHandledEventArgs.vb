' Stand-in (own code) for Syncfusion's base of handled-flag event args, used by 003 BatBase.frmRingausgabe.
Namespace Syncfusion.ComponentModel
    Public Class SyncfusionHandledEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Partial Public Class GridGroupingControl
        ''' <summary>Raised by the DataSource setter after the grid is rebound.</summary>
        Public Event DataSourceChanged As EventHandler
    End Class
End Namespace
