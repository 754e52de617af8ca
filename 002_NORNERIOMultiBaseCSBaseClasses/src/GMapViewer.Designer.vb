<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GMapViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager

        resources = New System.ComponentModel.ComponentResourceManager(GetType(GMapViewer))
        Me.GMapViewerInt = New NORNERIO.Standard.GIS.GMapViewer()
        Me.SuspendLayout
        '
        'GMapViewerInt
        '
        Me.GMapViewerInt.AllowNoBackgroundMap = true
        Me.GMapViewerInt.AppTitle = "GIS"
        Me.GMapViewerInt.BingAPIKey = ""
        Me.GMapViewerInt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapViewerInt.DrawPolygonFill = true
        Me.GMapViewerInt.ExcludeGMapMaps = CType(resources.GetObject("GMapViewerInt.ExcludeGMapMaps"),System.Collections.Generic.List(Of String))
        Me.GMapViewerInt.FileCacheFolder = ""
        Me.GMapViewerInt.FundpunktMarkerType = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green
        Me.GMapViewerInt.FundpunktName = ""
        Me.GMapViewerInt.HereMapAppCode = ""
        Me.GMapViewerInt.HereMapAppID = ""
        Me.GMapViewerInt.IsCacheUsed = true
        Me.GMapViewerInt.IsNoCheckWebConnection = false
        Me.GMapViewerInt.IsShowNoMapImage = true
        Me.GMapViewerInt.IsShowRaster = false
        Me.GMapViewerInt.LevelsKeepInMemmory = 1
        Me.GMapViewerInt.Location = New System.Drawing.Point(0, 0)
        Me.GMapViewerInt.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewerInt.Name = "GMapViewerInt"
        Me.GMapViewerInt.NoBackgroundMap = false
        Me.GMapViewerInt.Proxy = Nothing
        Me.GMapViewerInt.RegistryName = "GIS.GMapViewer"
        Me.GMapViewerInt.ServerCacheConnectionString = ""
        Me.GMapViewerInt.Size = New System.Drawing.Size(778, 520)
        Me.GMapViewerInt.StatusBarVisible = true
        Me.GMapViewerInt.TabIndex = 0
        Me.GMapViewerInt.ToolBarVisible = true
        Me.GMapViewerInt.RasterType = NORNERIO.Standard.GIS.clsFunctions.eRasterType.None
        '
        'GMapViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GMapViewerInt)
        Me.Name = "GMapViewer"
        Me.Size = New System.Drawing.Size(778, 520)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GMapViewerInt As NORNERIO.Standard.GIS.GMapViewer

End Class
