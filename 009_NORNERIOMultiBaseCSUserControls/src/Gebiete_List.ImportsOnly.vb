Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.Common
Imports NORNERIO.MultiBaseCS.Tables
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Tools
Imports GMap.NET.Projections
Imports System.Threading.Thread
Imports NORNERIO.Standard
Imports Syncfusion.WinForms.Controls
Imports Syncfusion.Data.Extensions
Imports Syncfusion.Linq

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

End Class
