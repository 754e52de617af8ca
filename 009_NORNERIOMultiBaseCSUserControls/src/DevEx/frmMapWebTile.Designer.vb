Namespace DevEx
Partial Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Kachelverwalter1 As NORNERIO.Standard.WebTile.Kacheln.Kachelverwalter = New NORNERIO.Standard.WebTile.Kacheln.Kachelverwalter
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx
        Me.PanelOrtssuche = New DevExpress.XtraEditors.RoundedSkinPanel
        SearchPlaces = New SearchPlaces
        Me.PanelUebersicht = New DevExpress.XtraEditors.RoundedSkinPanel
        Me.OverViewMap = New OverViewMap
        Me.PanelKarte = New DevExpress.XtraEditors.RoundedSkinPanel
        Me.MapControl = New NORNERIO.Standard.WebTile.Steuerung.WebTileViewer
        Me.TimerCoords = New System.Windows.Forms.Timer(Me.components)
        Me.TimerOverViewIcon = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDienstwahl = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.PanelOrtssuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOrtssuche.SuspendLayout()
        CType(Me.PanelUebersicht, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUebersicht.SuspendLayout()
        CType(Me.PanelKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelKarte.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.AllowMinimizeRibbon = False
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 1
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.False
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.False
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.False
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(848, 32)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 550)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(848, 24)
        '
        'SplitterMain
        '
        Me.SplitterMain.AccessibleDescription = "Teilt das Fenster in die Ortssuche links und die Karte rechts; die Ortssuche ist " &
    "nur bei Bedarf sichtbar, ihre Breite lässt sich am Teiler ändern."
        Me.SplitterMain.AccessibleName = "Teiler"
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.IsSplitterFixed = False
        Me.SplitterMain.Linienfarbe = System.Drawing.Color.Empty
        Me.SplitterMain.Location = New System.Drawing.Point(0, 32)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.PanelOrtssuche)
        Me.SplitterMain.Panel1.MinSize = cOrtssucheBreite
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelUebersicht)
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelKarte)
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(848, 518)
        Me.SplitterMain.SplitterPosition = cOrtssucheBreite
        Me.SplitterMain.TabIndex = 0
        '
        'PanelOrtssuche
        '
        Me.PanelOrtssuche.AllowResize = DevExpress.Utils.DefaultBoolean.False
        Me.PanelOrtssuche.Controls.Add(SearchPlaces)
        Me.PanelOrtssuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOrtssuche.Location = New System.Drawing.Point(0, 0)
        Me.PanelOrtssuche.Name = "PanelOrtssuche"
        Me.PanelOrtssuche.Size = New System.Drawing.Size(cOrtssucheBreite, 518)
        Me.PanelOrtssuche.TabIndex = 0
        '
        'SearchPlaces
        '
        Me.SearchPlaces.AccessibleDescription = "Suche nach Orten, um schnell zum gewünschten Kartenausschnitt zu gelangen."
        Me.SearchPlaces.AccessibleName = "Ortssuche"
        Me.SearchPlaces.Application = Nothing
        Me.SearchPlaces.AutoLayoutZeilen = False
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchPlaces.Name = "SearchPlaces"
        Me.SearchPlaces.Size = New System.Drawing.Size(cOrtssucheBreite, 518)
        Me.SearchPlaces.TabIndex = 0
        '
        'PanelUebersicht
        '
        Me.PanelUebersicht.AllowResize = DevExpress.Utils.DefaultBoolean.False
        Me.PanelUebersicht.Controls.Add(Me.OverViewMap)
        Me.PanelUebersicht.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUebersicht.Location = New System.Drawing.Point(0, 0)
        Me.PanelUebersicht.Name = "PanelUebersicht"
        Me.PanelUebersicht.Size = New System.Drawing.Size(586, 518)
        Me.PanelUebersicht.TabIndex = 1
        '
        'OverViewMap
        '
        Me.OverViewMap.AccessibleDescription = "Übersichtskarte des Bundeslandes mit dem Rasterfeld des Fundpunktes."
        Me.OverViewMap.AccessibleName = "Übersichtskarte"
        Me.OverViewMap.AllowUserMaps = False
        Me.OverViewMap.AllowUserSelectBox = True
        Me.OverViewMap.Application = Nothing
        Me.OverViewMap.AutoLayoutZeilen = False
        Me.OverViewMap.Caption_Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OverViewMap.Caption_Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.OverViewMap.Caption_Position = New System.Drawing.Point(10, 10)
        Me.OverViewMap.Caption_Text = ""
        Me.OverViewMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OverViewMap.FileName = ""
        Me.OverViewMap.Fundpunkt_Visible = False
        Me.OverViewMap.Genauigkeit = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz_Fundpunktkarte.Grob
        Me.OverViewMap.IsShowContextMenu = False
        Me.OverViewMap.IsShowInfos = False
        Me.OverViewMap.IsShowProgressBar = False
        Me.OverViewMap.IsShowRaster = True
        Me.OverViewMap.IsShowRasterInfo = True
        Me.OverViewMap.Legend_Position = New System.Drawing.Point(0, 0)
        Me.OverViewMap.Location = New System.Drawing.Point(0, 0)
        Me.OverViewMap.MapType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapType.Bundeslaender
        Me.OverViewMap.MaxLayers = 1
        Me.OverViewMap.Name = "OverViewMap"
        Me.OverViewMap.RasterColor = System.Drawing.Color.Gray
        Me.OverViewMap.RasterSelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.RasterType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eRasterType.Viertelminutenfelder
        Me.OverViewMap.RasterWidth = 0.5R
        Me.OverViewMap.SelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.Size = New System.Drawing.Size(586, 518)
        Me.OverViewMap.TabIndex = 1
        Me.OverViewMap.User_Bundesland = Nothing
        '
        'PanelKarte
        '
        Me.PanelKarte.AllowResize = DevExpress.Utils.DefaultBoolean.False
        Me.PanelKarte.Controls.Add(Me.MapControl)
        Me.PanelKarte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelKarte.Location = New System.Drawing.Point(0, 0)
        Me.PanelKarte.Name = "PanelKarte"
        Me.PanelKarte.Size = New System.Drawing.Size(586, 518)
        Me.PanelKarte.TabIndex = 2
        Me.PanelKarte.Visible = False
        '
        'MapControl
        '
        Me.MapControl.AccessibleDescription = "Kachelkarte mit Fundpunkt und Geometrien; Zoomen und Verschieben mit der Maus."
        Me.MapControl.AccessibleName = "Karte"
        Me.MapControl.Anzeigefeld = ""
        Me.MapControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.MapControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapControl.KachelgitterZeigen = False
        Me.MapControl.Location = New System.Drawing.Point(0, 0)
        Me.MapControl.MassstabAnzeigen = True
        Me.MapControl.MausradZoomt = True
        Me.MapControl.MaxZoom = 17
        Me.MapControl.MinZoom = 2
        Me.MapControl.Name = "MapControl"
        Me.MapControl.QuellenvermerkAnzeigen = True
        Me.MapControl.Size = New System.Drawing.Size(586, 518)
        Me.MapControl.TabIndex = 0
        Me.MapControl.Treffertoleranz = 4
        Me.MapControl.Versatz = New System.Drawing.Point(0, 0)
        Kachelverwalter1.ArbeitsspeicherNutzen = True
        Kachelverwalter1.Speicher = Nothing
        Kachelverwalter1.Zugriff = NORNERIO.Standard.WebTile.Kacheln.Zugriffsart.NebenläufigerZugriff
        Me.MapControl.Verwalter = Kachelverwalter1
        Me.MapControl.ZiehenErlaubt = True
        Me.MapControl.ZiehTaste = System.Windows.Forms.MouseButtons.Left
        Me.MapControl.Zoom = 2
        '
        'TimerCoords
        '
        Me.TimerCoords.Interval = 200
        '
        'TimerOverViewIcon
        '
        Me.TimerOverViewIcon.Interval = 200
        '
        'TimerDienstwahl
        '
        Me.TimerDienstwahl.Interval = cOrtssucheBreite
        '
        'frmMapWebTile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 574)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.RibbonControl)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.IconOptions.ShowIcon = False
        Me.MinimizeBox = False
        Me.Name = "frmMapWebTile"
        Me.Ribbon = Me.RibbonControl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "Kartenanzeige für Web-Tile-Server"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.PanelOrtssuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOrtssuche.ResumeLayout(False)
        CType(Me.PanelUebersicht, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUebersicht.ResumeLayout(False)
        CType(Me.PanelKarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelKarte.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents PanelOrtssuche As DevExpress.XtraEditors.RoundedSkinPanel
    Friend WithEvents SearchPlaces As SearchPlaces
    Friend WithEvents PanelUebersicht As DevExpress.XtraEditors.RoundedSkinPanel
    Friend WithEvents PanelKarte As DevExpress.XtraEditors.RoundedSkinPanel
    Friend WithEvents OverViewMap As OverViewMap
    Friend WithEvents MapControl As Standard.WebTile.Steuerung.WebTileViewer
    Friend WithEvents TimerCoords As System.Windows.Forms.Timer

    Friend WithEvents TimerOverViewIcon As System.Windows.Forms.Timer
    Friend WithEvents TimerDienstwahl As System.Windows.Forms.Timer

    Private WithEvents _MenuDigitalisieren As DevExpress.XtraBars.PopupMenu
    Private WithEvents _DropKartentypen As DevExpress.XtraBars.BarSubItem
    Private WithEvents _DropOverlays As DevExpress.XtraBars.BarSubItem
    Private WithEvents _DropBundeslaender As DevExpress.XtraBars.BarSubItem

End Class
End Namespace
