Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchOrte
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer
        Me.lstMapOrte = New NORNERIO.Standard.Controls.DevEx.ListBoxEx
        Me.txtSpatialQuery = New DevExpress.XtraEditors.TextEdit
        Me.cboBuffer = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.txtQuery = New DevExpress.XtraEditors.TextEdit
        Me.cboSuchfeld = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboOrtstyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.cboOnlyUserOrte = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.rgVerknuepfungsmodus = New DevExpress.XtraEditors.RadioGroup
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Details
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpErgebnis = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpUnten = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemMap = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpMapOrte = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemMapOrte = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpFilter = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemSpatialQuery = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemBuffer = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemQuery = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemSuchfeld = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOrtstyp = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOnlyUserOrte = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpVerknuepfung = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemVerknuepfung = New DevExpress.XtraLayout.LayoutControlItem
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpatialQuery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOnlyUserOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgVerknuepfungsmodus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpErgebnis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUnten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMapOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMapOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSpatialQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOnlyUserOrte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerknuepfung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerknuepfung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.AllowMinimizeRibbon = False
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 1
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(956, 143)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 615)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(956, 24)
        '
        'SplitterMain
        '
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterMain.Horizontal = True
        Me.SplitterMain.Location = New System.Drawing.Point(0, 143)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.LayoutMain)
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.Gebiete_Details)
        Me.SplitterMain.Panel2.MinSize = 200
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(956, 427)
        Me.SplitterMain.SplitterPosition = 300
        Me.SplitterMain.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.GridGroupingControl)
        Me.LayoutMain.Controls.Add(Me.MapViewer)
        Me.LayoutMain.Controls.Add(Me.lstMapOrte)
        Me.LayoutMain.Controls.Add(Me.txtSpatialQuery)
        Me.LayoutMain.Controls.Add(Me.cboBuffer)
        Me.LayoutMain.Controls.Add(Me.txtQuery)
        Me.LayoutMain.Controls.Add(Me.cboSuchfeld)
        Me.LayoutMain.Controls.Add(Me.cboOrtstyp)
        Me.LayoutMain.Controls.Add(Me.cboOnlyUserOrte)
        Me.LayoutMain.Controls.Add(Me.rgVerknuepfungsmodus)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(644, 427)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Gefundene Orte; ein Doppelklick übernimmt den Ort."
        Me.GridGroupingControl.AccessibleName = "Trefferliste"
        Me.GridGroupingControl.Location = New System.Drawing.Point(12, 12)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.Size = New System.Drawing.Size(620, 150)
        Me.GridGroupingControl.TabIndex = 0
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Gefundene Orte auf der Karte; ein Klick wählt den Ort aus."
        Me.MapViewer.AccessibleName = "Trefferkarte"
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.FundpunktName = ""
        Me.MapViewer.IsShowButtonDrawPolygonFill = True
        Me.MapViewer.IsShowButtonSelectItems = False
        Me.MapViewer.IsShowButtonVectorVisible = True
        Me.MapViewer.IsShowButtonZoomToFundpunkt = True
        Me.MapViewer.IsShowButtonZoomToGeometries = True
        Me.MapViewer.IsShowKachelgrenzen = False
        Me.MapViewer.IsShowNoMapImage = True
        Me.MapViewer.IsShowRaster = False
        Me.MapViewer.IsShowToolTips = False
        Me.MapViewer.Location = New System.Drawing.Point(12, 166)
        Me.MapViewer.MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.Info
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(436, 116)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 1
        Me.MapViewer.TabStop = False
        Me.MapViewer.ToolBarVisible = True
        '
        'lstMapOrte
        '
        Me.lstMapOrte.AccessibleDescription = "Orte, die an der angeklickten Stelle der Karte übereinanderliegen."
        Me.lstMapOrte.AccessibleName = "Mehrere gefundene Orte"
        Me.lstMapOrte.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstMapOrte.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstMapOrte.Location = New System.Drawing.Point(464, 187)
        Me.lstMapOrte.Name = "lstMapOrte"
        Me.lstMapOrte.Size = New System.Drawing.Size(156, 83)
        Me.lstMapOrte.TabIndex = 2
        '
        'txtSpatialQuery
        '
        Me.txtSpatialQuery.AccessibleDescription = "Zeigt den gesetzten räumlichen Filter und die Zahl der darin gefundenen Orte."
        Me.txtSpatialQuery.AccessibleName = "Räumlicher Filter"
        Me.txtSpatialQuery.Location = New System.Drawing.Point(124, 307)
        Me.txtSpatialQuery.Name = "txtSpatialQuery"
        Me.txtSpatialQuery.Properties.AccessibleDescription = "Zeigt den gesetzten räumlichen Filter und die Zahl der darin gefundenen Orte."
        Me.txtSpatialQuery.Properties.AccessibleName = "Räumlicher Filter"
        Me.txtSpatialQuery.Properties.ReadOnly = True
        Me.txtSpatialQuery.Size = New System.Drawing.Size(120, 20)
        Me.txtSpatialQuery.StyleController = Me.LayoutMain
        Me.txtSpatialQuery.TabIndex = 3
        '
        'cboBuffer
        '
        Me.cboBuffer.AccessibleDescription = "Puffer in Metern um die Filtergeometrie."
        Me.cboBuffer.AccessibleName = "Puffer"
        Me.cboBuffer.Location = New System.Drawing.Point(288, 307)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.Size = New System.Drawing.Size(80, 20)
        Me.cboBuffer.TabIndex = 4
        '
        'txtQuery
        '
        Me.txtQuery.AccessibleDescription = "Text, nach dem im gewählten Suchfeld gesucht wird."
        Me.txtQuery.AccessibleName = "Suchbegriff"
        Me.txtQuery.Location = New System.Drawing.Point(124, 331)
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Properties.AccessibleDescription = "Text, nach dem im gewählten Suchfeld gesucht wird."
        Me.txtQuery.Properties.AccessibleName = "Suchbegriff"
        Me.txtQuery.Size = New System.Drawing.Size(244, 20)
        Me.txtQuery.StyleController = Me.LayoutMain
        Me.txtQuery.TabIndex = 5
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.AccessibleDescription = "Legt fest, in welchem Feld gesucht wird."
        Me.cboSuchfeld.AccessibleName = "Suchfeld"
        Me.cboSuchfeld.Location = New System.Drawing.Point(124, 355)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Properties.AccessibleDescription = "Legt fest, in welchem Feld gesucht wird."
        Me.cboSuchfeld.Properties.AccessibleName = "Suchfeld"
        Me.cboSuchfeld.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboSuchfeld.Size = New System.Drawing.Size(244, 20)
        Me.cboSuchfeld.StyleController = Me.LayoutMain
        Me.cboSuchfeld.TabIndex = 6
        '
        'cboOrtstyp
        '
        Me.cboOrtstyp.AccessibleDescription = "Beschränkt die Liste auf Orte des gewählten Ortstyps."
        Me.cboOrtstyp.AccessibleName = "Ortstyp"
        Me.cboOrtstyp.Location = New System.Drawing.Point(124, 379)
        Me.cboOrtstyp.Name = "cboOrtstyp"
        Me.cboOrtstyp.Size = New System.Drawing.Size(244, 20)
        Me.cboOrtstyp.TabIndex = 7
        '
        'cboOnlyUserOrte
        '
        Me.cboOnlyUserOrte.AccessibleDescription = "Ja beschränkt die Liste auf Orte des angemeldeten Benutzers, Nein zeigt alle Orte" & _
            "."
        Me.cboOnlyUserOrte.AccessibleName = "Eigene Orte"
        Me.cboOnlyUserOrte.Location = New System.Drawing.Point(124, 403)
        Me.cboOnlyUserOrte.Name = "cboOnlyUserOrte"
        Me.cboOnlyUserOrte.Size = New System.Drawing.Size(244, 20)
        Me.cboOnlyUserOrte.TabIndex = 8
        '
        'rgVerknuepfungsmodus
        '
        Me.rgVerknuepfungsmodus.AccessibleDescription = "Legt fest, wie der übernommene Ort mit der Beobachtung verknüpft wird."
        Me.rgVerknuepfungsmodus.AccessibleName = "Verknüpfungsmodus"
        Me.rgVerknuepfungsmodus.Location = New System.Drawing.Point(384, 307)
        Me.rgVerknuepfungsmodus.Name = "rgVerknuepfungsmodus"
        Me.rgVerknuepfungsmodus.Properties.AccessibleDescription = "Legt fest, wie der übernommene Ort mit der Beobachtung verknüpft wird."
        Me.rgVerknuepfungsmodus.Properties.AccessibleName = "Verknüpfungsmodus"
        Me.rgVerknuepfungsmodus.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&feste Ortszuordnung"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Ortszuordnung mit &punktgenauem" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Artnachweis (Basisort)"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "nur &Werte des Ortes übernehmen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(keine Ortszuordn" & _
                        "ung)")})
        Me.rgVerknuepfungsmodus.Size = New System.Drawing.Size(236, 96)
        Me.rgVerknuepfungsmodus.StyleController = Me.LayoutMain
        Me.rgVerknuepfungsmodus.TabIndex = 9
        '
        'Gebiete_Details
        '
        Me.Gebiete_Details.AccessibleDescription = "Zusatzfelder, Karte und Dokumente des markierten Ortes."
        Me.Gebiete_Details.AccessibleName = "Zusatzfelder"
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Map_StatusBarVisible = False
        Me.Gebiete_Details.Map_ToolBarVisible = True
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.Size = New System.Drawing.Size(300, 427)
        Me.Gebiete_Details.TabIndex = 0
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen des markierten Ortes oder zum Abbrechen der Suche."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 570)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Übernehmen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(956, 45)
        Me.FormFooter.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpErgebnis, Me.grpUnten})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.Size = New System.Drawing.Size(644, 427)
        Me.Root.TextVisible = False
        '
        'grpErgebnis
        '
        Me.grpErgebnis.GroupBordersVisible = False
        Me.grpErgebnis.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid, Me.itemMap, Me.grpMapOrte})
        Me.grpErgebnis.Location = New System.Drawing.Point(0, 0)
        Me.grpErgebnis.Name = "grpErgebnis"
        Me.grpErgebnis.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpErgebnis.OptionsTableLayoutItem.RowIndex = 0
        Me.grpErgebnis.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpErgebnis.Size = New System.Drawing.Size(624, 274)
        Me.grpErgebnis.TextVisible = False
        '
        'grpUnten
        '
        Me.grpUnten.GroupBordersVisible = False
        Me.grpUnten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilter, Me.grpVerknuepfung})
        Me.grpUnten.Location = New System.Drawing.Point(0, 274)
        Me.grpUnten.Name = "grpUnten"
        Me.grpUnten.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpUnten.OptionsTableLayoutItem.RowIndex = 1
        Me.grpUnten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpUnten.Size = New System.Drawing.Size(624, 153)
        Me.grpUnten.TextVisible = False
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingControl
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Size = New System.Drawing.Size(624, 154)
        Me.itemGrid.TextVisible = False
        '
        'itemMap
        '
        Me.itemMap.Control = Me.MapViewer
        Me.itemMap.Location = New System.Drawing.Point(0, 154)
        Me.itemMap.Name = "itemMap"
        Me.itemMap.Size = New System.Drawing.Size(440, 120)
        Me.itemMap.TextVisible = False
        '
        'grpMapOrte
        '
        Me.grpMapOrte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMapOrte})
        Me.grpMapOrte.Location = New System.Drawing.Point(440, 154)
        Me.grpMapOrte.Name = "grpMapOrte"
        Me.grpMapOrte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpMapOrte.Size = New System.Drawing.Size(184, 120)
        Me.grpMapOrte.Text = "Mehrere gefundene Orte"
        '
        'itemMapOrte
        '
        Me.itemMapOrte.Control = Me.lstMapOrte
        Me.itemMapOrte.Location = New System.Drawing.Point(0, 0)
        Me.itemMapOrte.Name = "itemMapOrte"
        Me.itemMapOrte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemMapOrte.Size = New System.Drawing.Size(160, 87)
        Me.itemMapOrte.TextVisible = False
        '
        'grpFilter
        '
        Me.grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSpatialQuery, Me.itemBuffer, Me.itemQuery, Me.itemSuchfeld, Me.itemOrtstyp, Me.itemOnlyUserOrte})
        Me.grpFilter.Location = New System.Drawing.Point(0, 0)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(340, 153)
        Me.grpFilter.Text = "Liste filtern"
        '
        'itemSpatialQuery
        '
        Me.itemSpatialQuery.Control = Me.txtSpatialQuery
        Me.itemSpatialQuery.Location = New System.Drawing.Point(0, 0)
        Me.itemSpatialQuery.Name = "itemSpatialQuery"
        Me.itemSpatialQuery.Size = New System.Drawing.Size(200, 24)
        Me.itemSpatialQuery.Text = "&Räumlicher Filter"
        '
        'itemBuffer
        '
        Me.itemBuffer.Control = Me.cboBuffer
        Me.itemBuffer.Location = New System.Drawing.Point(200, 0)
        Me.itemBuffer.Name = "itemBuffer"
        Me.itemBuffer.Size = New System.Drawing.Size(148, 24)
        Me.itemBuffer.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.itemBuffer.Text = "&Puffer"
        '
        'itemQuery
        '
        Me.itemQuery.Control = Me.txtQuery
        Me.itemQuery.Location = New System.Drawing.Point(0, 24)
        Me.itemQuery.Name = "itemQuery"
        Me.itemQuery.Size = New System.Drawing.Size(348, 24)
        Me.itemQuery.Text = "&Suchbegriff"
        '
        'itemSuchfeld
        '
        Me.itemSuchfeld.Control = Me.cboSuchfeld
        Me.itemSuchfeld.Location = New System.Drawing.Point(0, 48)
        Me.itemSuchfeld.Name = "itemSuchfeld"
        Me.itemSuchfeld.Size = New System.Drawing.Size(348, 24)
        Me.itemSuchfeld.Text = "Such&feld"
        '
        'itemOrtstyp
        '
        Me.itemOrtstyp.Control = Me.cboOrtstyp
        Me.itemOrtstyp.Location = New System.Drawing.Point(0, 72)
        Me.itemOrtstyp.Name = "itemOrtstyp"
        Me.itemOrtstyp.Size = New System.Drawing.Size(348, 24)
        Me.itemOrtstyp.Text = "&Ortstyp"
        '
        'itemOnlyUserOrte
        '
        Me.itemOnlyUserOrte.Control = Me.cboOnlyUserOrte
        Me.itemOnlyUserOrte.Location = New System.Drawing.Point(0, 96)
        Me.itemOnlyUserOrte.Name = "itemOnlyUserOrte"
        Me.itemOnlyUserOrte.Size = New System.Drawing.Size(348, 24)
        Me.itemOnlyUserOrte.Text = "&nur eigene Orte"
        '
        'grpVerknuepfung
        '
        Me.grpVerknuepfung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVerknuepfung})
        Me.grpVerknuepfung.Location = New System.Drawing.Point(340, 0)
        Me.grpVerknuepfung.Name = "grpVerknuepfung"
        Me.grpVerknuepfung.Size = New System.Drawing.Size(284, 153)
        Me.grpVerknuepfung.Text = "Verknüpfungsmodus"
        '
        'itemVerknuepfung
        '
        Me.itemVerknuepfung.Control = Me.rgVerknuepfungsmodus
        Me.itemVerknuepfung.Location = New System.Drawing.Point(0, 0)
        Me.itemVerknuepfung.Name = "itemVerknuepfung"
        Me.itemVerknuepfung.Size = New System.Drawing.Size(240, 120)
        Me.itemVerknuepfung.TextVisible = False
        '
        'frmSearchOrte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 639)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.IconOptions.ShowIcon = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchOrte"
        Me.Ribbon = Me.RibbonControl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "Ort suchen"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpatialQuery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOnlyUserOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgVerknuepfungsmodus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUnten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpErgebnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMapOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMapOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSpatialQuery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOnlyUserOrte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerknuepfung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerknuepfung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents MapViewer As NORNERIO.MultiBaseCS.BaseClasses.MapViewer
    Friend WithEvents lstMapOrte As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents txtSpatialQuery As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtQuery As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboSuchfeld As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboOrtstyp As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboOnlyUserOrte As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rgVerknuepfungsmodus As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Gebiete_Details As NORNERIO.MultiBaseCS.UserControls.DevEx.Gebiete_Details
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpErgebnis As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpUnten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMap As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpMapOrte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMapOrte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSpatialQuery As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBuffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuery As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSuchfeld As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOnlyUserOrte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpVerknuepfung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemVerknuepfung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
