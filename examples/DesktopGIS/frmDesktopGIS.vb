' Example program for part 023: one form that docks the desktop GIS control (NORNERIO.Standard.DesktopGIS.Map_Control).
' The control starts itself (its constructor calls Init); its own tool bar, menus and legend do the rest.
Public Class frmDesktopGIS
    Inherits Form

    Private WithEvents MapControl As New NORNERIO.Standard.DesktopGIS.Map_Control With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = MapControl.AppTitle
        ClientSize = New Size(1200, 850)
        Controls.Add(MapControl)
        ' The control's second tool bar (new shapefile, digitise, measure line/polygon, cut, categories) starts hidden.
        MapControl.IsToolStripDevelopmentVisible = True
    End Sub

    <STAThread>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmDesktopGIS())
    End Sub

End Class
