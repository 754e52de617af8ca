Imports System.Drawing.Printing
Imports NORNERIO.Logic
Imports NORNERIO.Standard.ColumnChooser
Imports NORNERIO.Standard.Common
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GpsInterface
Imports NORNERIO.Standard.Kernel
Imports NORNERIO.Standard.MapDocument
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.ResourcenFiles
Imports NORNERIO.Standard.Settings
Imports NORNERIO.Standard.Translation
Imports NORNERIO.Standard.UI
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.CellGrid
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

#Disable Warning BC42342 ' XML-Kommentar: Der XML-Tag "returns" ist in einer Funktion oder Eigenschaft nicht gültig

#Enable Warning BC42342 ' XML-Kommentar: Der XML-Tag "returns" ist in einer Funktion oder Eigenschaft nicht gültig

End Class
