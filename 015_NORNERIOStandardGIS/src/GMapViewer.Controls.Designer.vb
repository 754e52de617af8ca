Partial Class GMapViewer
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents GMapControl As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents stlReferenzsystem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlCoordinates As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlMap As ToolStripStatusLabel
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdRefreshPic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdVectorVisible As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSavePicture As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExportMapData As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdImportMapData As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cboMapType As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer
    Friend WithEvents DotSpatialMapControl As DotSpatial.Controls.Map
    Friend WithEvents stlConnection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stlCacheDataBase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents Panel_NoMap As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents picNoMap As System.Windows.Forms.PictureBox
    Friend WithEvents cmdZoomGeometries As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomToFundpunkt As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDrawPolygonFill As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDrawRaster As System.Windows.Forms.ToolStripButton
    Friend WithEvents stlZoom As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cboOverlays As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents TimerToolTip As System.Windows.Forms.Timer
    Friend WithEvents cmdSelectItems As System.Windows.Forms.ToolStripButton
    Friend WithEvents stlCacheFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdDrawTileBorders As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel_Messure As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroupMessure As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtMessureArea As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMessureLength As NORNERIO.Standard.Controls.Eingabe

    Public Event ItemClicked As ItemClickedEventHandler
    Public Event MouseClicked As MouseClickedEventHandler
End Class
