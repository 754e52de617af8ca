Partial Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFH_Bewertungen))
        Me.panBewertungen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.panItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitterGrid = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.DataGrid_Bewertungen = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.DataGrid_Gesamtbewertung = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderGesamtbewertung = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAggregationBundesland = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdHasErrorsBewertungen = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdReload = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdSave = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCopy = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdEmptyData = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdOtherData = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdZusatzinfos = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdGesamtbewertungen = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdParameterInfos = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.panOrtsdaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitterOrt = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.panOrtsInfos = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.HeaderOrtsInfos = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdHasErrorsOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdEdit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAddBeobachtung = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowPDF = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.panKarte = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.HeaderMap = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.InfoBar = New NORNERIO.Standard.Controls.InfoBar()
        CType(Me.panBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBewertungen.SuspendLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.Panel.SuspendLayout()
        Me.HeaderGroup.SuspendLayout()
        CType(Me.panItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panItems.SuspendLayout()
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterGrid.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterGrid.Panel1.SuspendLayout()
        CType(Me.SplitterGrid.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterGrid.Panel2.SuspendLayout()
        Me.SplitterGrid.SuspendLayout()
        CType(Me.DataGrid_Bewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid_Gesamtbewertung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panOrtsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrtsdaten.SuspendLayout()
        CType(Me.SplitterOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterOrt.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterOrt.Panel1.SuspendLayout()
        CType(Me.SplitterOrt.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterOrt.Panel2.SuspendLayout()
        Me.SplitterOrt.SuspendLayout()
        CType(Me.panOrtsInfos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrtsInfos.SuspendLayout()
        CType(Me.panKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panKarte.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBewertungen
        '
        Me.panBewertungen.Controls.Add(Me.HeaderGroup)
        Me.panBewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBewertungen.Location = New System.Drawing.Point(0, 0)
        Me.panBewertungen.Name = "panBewertungen"
        Me.panBewertungen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panBewertungen.Size = New System.Drawing.Size(759, 241)
        Me.panBewertungen.TabIndex = 0
        '
        'HeaderGroup
        '
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroup.Name = "HeaderGroup"
        '
        'HeaderGroup.Panel
        '
        Me.HeaderGroup.Panel.Controls.Add(Me.panItems)
        Me.HeaderGroup.Panel.Controls.Add(Me.Header)
        Me.HeaderGroup.Size = New System.Drawing.Size(759, 241)
        Me.HeaderGroup.TabIndex = 1
        Me.HeaderGroup.ValuesPrimary.Heading = "Bewertung des Vorkommens für das Untersuchungsgebiet"
        Me.HeaderGroup.ValuesPrimary.Image = Nothing
        Me.HeaderGroup.ValuesSecondary.Heading = "keine Merkmale, keine Bewertungen"
        '
        'panItems
        '
        Me.panItems.AutoScroll = True
        Me.panItems.Controls.Add(Me.SplitterGrid)
        Me.panItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panItems.Location = New System.Drawing.Point(0, 22)
        Me.panItems.Name = "panItems"
        Me.panItems.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panItems.Size = New System.Drawing.Size(757, 166)
        Me.panItems.TabIndex = 1
        '
        'SplitterGrid
        '
        Me.SplitterGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterGrid.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterGrid.IsSplitterFixed = True
        Me.SplitterGrid.Location = New System.Drawing.Point(0, 0)
        Me.SplitterGrid.Name = "SplitterGrid"
        Me.SplitterGrid.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterGrid.Panel1
        '
        Me.SplitterGrid.Panel1.Controls.Add(Me.DataGrid_Bewertungen)
        Me.SplitterGrid.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        '
        'SplitterGrid.Panel2
        '
        Me.SplitterGrid.Panel2.Controls.Add(Me.DataGrid_Gesamtbewertung)
        Me.SplitterGrid.Panel2.Controls.Add(Me.HeaderGesamtbewertung)
        Me.SplitterGrid.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplitterGrid.Size = New System.Drawing.Size(757, 166)
        Me.SplitterGrid.SplitterDistance = 33
        Me.SplitterGrid.TabIndex = 2
        '
        'DataGrid_Bewertungen
        '
        Me.DataGrid_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Bewertungen.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_Bewertungen.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.DataGrid_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_Bewertungen.Name = "DataGrid_Bewertungen"
        Me.DataGrid_Bewertungen.RowTemplate.Height = 24
        Me.DataGrid_Bewertungen.Size = New System.Drawing.Size(757, 33)
        Me.DataGrid_Bewertungen.TabIndex = 0
        '
        'DataGrid_Gesamtbewertung
        '
        Me.DataGrid_Gesamtbewertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Gesamtbewertung.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_Gesamtbewertung.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.DataGrid_Gesamtbewertung.Location = New System.Drawing.Point(0, 22)
        Me.DataGrid_Gesamtbewertung.Name = "DataGrid_Gesamtbewertung"
        Me.DataGrid_Gesamtbewertung.Size = New System.Drawing.Size(757, 106)
        Me.DataGrid_Gesamtbewertung.TabIndex = 9
        '
        'HeaderGesamtbewertung
        '
        Me.HeaderGesamtbewertung.AllowButtonSpecToolTips = True
        Me.HeaderGesamtbewertung.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAggregationBundesland})
        Me.HeaderGesamtbewertung.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGesamtbewertung.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGesamtbewertung.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGesamtbewertung.Name = "HeaderGesamtbewertung"
        Me.HeaderGesamtbewertung.Size = New System.Drawing.Size(757, 22)
        Me.HeaderGesamtbewertung.TabIndex = 8
        Me.HeaderGesamtbewertung.Values.Description = ""
        Me.HeaderGesamtbewertung.Values.Heading = "Aggregierte Gesamtbewertungen (nur BfN Merkmale)"
        Me.HeaderGesamtbewertung.Values.Image = Nothing
        '
        'cmdAggregationBundesland
        '
        Me.cmdAggregationBundesland.ToolTipTitle = "Aggregierte Gesamtbewertungen für alle Merkmale anzeigen"
        Me.cmdAggregationBundesland.UniqueName = "869CCD5626E74041A7AC2B88820FBB7B"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdHasErrorsBewertungen, Me.cmdReload, Me.cmdSave, Me.cmdCopy, Me.cmdOtherData, Me.cmdEmptyData, Me.cmdZusatzinfos, Me.cmdGesamtbewertungen, Me.cmdParameterInfos})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(757, 22)
        Me.Header.TabIndex = 0
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Art wissenschaftlich / Art deutsch"
        Me.Header.Values.Image = Nothing
        '
        'cmdHasErrorsBewertungen
        '
        Me.cmdHasErrorsBewertungen.UniqueName = "1cc18b34a31d4bb0b5675f26a7493009"
        '
        'cmdReload
        '
        Me.cmdReload.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdReload.ToolTipTitle = "Alle Daten zurücksetzen"
        Me.cmdReload.UniqueName = "CDE6BF8A85164C8A2AAD264364F09F09"
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdSave.ToolTipTitle = "Alle Daten speichern"
        Me.cmdSave.UniqueName = "9209A535B2C246615F9659B7F9F27838"
        '
        'cmdCopy
        '
        Me.cmdCopy.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdCopy.ToolTipTitle = "Daten kopieren"
        Me.cmdCopy.UniqueName = "3063C5DAB15D4DA5C39E6EC5DE2A3237"
        '
        'cmdEmptyData
        '
        Me.cmdEmptyData.ToolTipTitle = "Leere Merkmale anzeigen"
        Me.cmdEmptyData.UniqueName = "1e202af3ddcc447aaa4bc86cb17396c3"
        '
        'cmdOtherData
        '
        Me.cmdOtherData.ToolTipTitle = "Weitere Daten anzeigen"
        Me.cmdOtherData.UniqueName = "5d7260159c4149e6a5d711f7ea60f6f6"
        '
        'cmdZusatzinfos
        '
        Me.cmdZusatzinfos.ToolTipTitle = "Weitere Zusatzinformationen zum Untersuchungsgebiet anzeigen"
        Me.cmdZusatzinfos.UniqueName = "dd9360538ef74cd7a7a5668a1d3680bf"
        '
        'cmdGesamtbewertungen
        '
        Me.cmdGesamtbewertungen.ToolTipTitle = "Aggregierte Gesamtbewertungen anzeigen"
        Me.cmdGesamtbewertungen.UniqueName = "BC4286CEF48248503EAF950910578E7E"
        '
        'cmdParameterInfos
        '
        Me.cmdParameterInfos.ToolTipTitle = "Merkmalsinformationen anzeigen"
        Me.cmdParameterInfos.UniqueName = "8DE0E03C72F344EAD0B03DAA35D102DC"
        '
        'panOrtsdaten
        '
        Me.panOrtsdaten.Controls.Add(Me.SplitterOrt)
        Me.panOrtsdaten.Cursor = System.Windows.Forms.Cursors.Default
        Me.panOrtsdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOrtsdaten.Location = New System.Drawing.Point(0, 0)
        Me.panOrtsdaten.Name = "panOrtsdaten"
        Me.panOrtsdaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panOrtsdaten.Size = New System.Drawing.Size(759, 212)
        Me.panOrtsdaten.TabIndex = 0
        '
        'SplitterOrt
        '
        Me.SplitterOrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterOrt.Location = New System.Drawing.Point(0, 0)
        Me.SplitterOrt.Name = "SplitterOrt"
        '
        'SplitterOrt.Panel1
        '
        Me.SplitterOrt.Panel1.Controls.Add(Me.panOrtsInfos)
        Me.SplitterOrt.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        '
        'SplitterOrt.Panel2
        '
        Me.SplitterOrt.Panel2.Controls.Add(Me.panKarte)
        Me.SplitterOrt.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterOrt.Size = New System.Drawing.Size(759, 212)
        Me.SplitterOrt.SplitterDistance = 387
        Me.SplitterOrt.TabIndex = 8
        '
        'panOrtsInfos
        '
        Me.panOrtsInfos.Controls.Add(Me.PropertyGridEx)
        Me.panOrtsInfos.Controls.Add(Me.HeaderOrtsInfos)
        Me.panOrtsInfos.Cursor = System.Windows.Forms.Cursors.Default
        Me.panOrtsInfos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOrtsInfos.Location = New System.Drawing.Point(0, 0)
        Me.panOrtsInfos.Name = "panOrtsInfos"
        Me.panOrtsInfos.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panOrtsInfos.Size = New System.Drawing.Size(387, 212)
        Me.panOrtsInfos.TabIndex = 2
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGridEx.CommandsForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DisabledItemForeColor = System.Drawing.Color.Black
        '
        'PropertyGridEx.DocCommentDescription
        '
        Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridEx.DocCommentDescription.Name = ""
        Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 37)
        Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
        Me.PropertyGridEx.DocCommentImage = Nothing
        '
        'PropertyGridEx.DocCommentTitle
        '
        Me.PropertyGridEx.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.PropertyGridEx.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGridEx.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGridEx.DocCommentTitle.Name = ""
        Me.PropertyGridEx.DocCommentTitle.Size = New System.Drawing.Size(0, 15)
        Me.PropertyGridEx.DocCommentTitle.TabIndex = 0
        Me.PropertyGridEx.DocCommentTitle.UseMnemonic = False
        Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridEx.HelpVisible = False
        Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 22)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.SelectedItemWithFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectedItemWithFocusForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectionTextColor = System.Drawing.Color.Black
        Me.PropertyGridEx.Size = New System.Drawing.Size(387, 190)
        Me.PropertyGridEx.TabIndex = 8
        Me.PropertyGridEx.TextColor = System.Drawing.Color.Black
        Me.PropertyGridEx.ToolbarVisible = False
        '
        'PropertyGridEx.ToolStrip
        '
        Me.PropertyGridEx.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGridEx.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGridEx.ToolStrip.AllowMerge = False
        Me.PropertyGridEx.ToolStrip.AutoSize = False
        Me.PropertyGridEx.ToolStrip.CanOverflow = False
        Me.PropertyGridEx.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGridEx.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGridEx.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGridEx.ToolStrip.Name = ""
        Me.PropertyGridEx.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(387, 25)
        Me.PropertyGridEx.ToolStrip.TabIndex = 1
        Me.PropertyGridEx.ToolStrip.TabStop = True
        Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridEx.ToolStrip.Visible = False
        Me.PropertyGridEx.ViewForeColor = System.Drawing.Color.Black
        '
        'HeaderOrtsInfos
        '
        Me.HeaderOrtsInfos.AllowButtonSpecToolTips = True
        Me.HeaderOrtsInfos.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdHasErrorsOrt, Me.cmdShowMap, Me.cmdEdit, Me.cmdAddBeobachtung, Me.cmdShowPDF})
        Me.HeaderOrtsInfos.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderOrtsInfos.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrtsInfos.Location = New System.Drawing.Point(0, 0)
        Me.HeaderOrtsInfos.Name = "HeaderOrtsInfos"
        Me.HeaderOrtsInfos.Size = New System.Drawing.Size(387, 22)
        Me.HeaderOrtsInfos.TabIndex = 7
        Me.HeaderOrtsInfos.Values.Description = ""
        Me.HeaderOrtsInfos.Values.Heading = "Ortsinformationen"
        Me.HeaderOrtsInfos.Values.Image = Nothing
        '
        'cmdHasErrorsOrt
        '
        Me.cmdHasErrorsOrt.UniqueName = "a0057beae1994edfbef1a20fb6c963a4"
        Me.cmdHasErrorsOrt.Visible = False
        '
        'cmdShowMap
        '
        Me.cmdShowMap.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdShowMap.ToolTipTitle = "Ort in Karte anzeigen"
        Me.cmdShowMap.UniqueName = "D6195F1143B449DFE48A82131E5A8FC5"
        '
        'cmdEdit
        '
        Me.cmdEdit.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdEdit.ToolTipTitle = "Ort bearbeiten"
        Me.cmdEdit.UniqueName = "5C40E8FDBA384A9DCC8B279EBADCA4BA"
        '
        'cmdAddBeobachtung
        '
        Me.cmdAddBeobachtung.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdAddBeobachtung.ToolTipTitle = "Beobachtung hinzufügen"
        Me.cmdAddBeobachtung.UniqueName = "198D7302E0024EDFAE8E42577ED73375"
        '
        'cmdShowPDF
        '
        Me.cmdShowPDF.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdShowPDF.ToolTipTitle = "Zusammenfassung öffnen"
        Me.cmdShowPDF.UniqueName = "3B9BC6980775429367ADC731309C07E4"
        '
        'panKarte
        '
        Me.panKarte.Controls.Add(Me.GMapViewer)
        Me.panKarte.Controls.Add(Me.HeaderMap)
        Me.panKarte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panKarte.Location = New System.Drawing.Point(0, 0)
        Me.panKarte.Name = "panKarte"
        Me.panKarte.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panKarte.Size = New System.Drawing.Size(367, 212)
        Me.panKarte.TabIndex = 1
        '
        'GMapViewer
        '
        Me.GMapViewer.AllowNoBackgroundMap = True
        Me.GMapViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapViewer.FundpunktName = ""
        Me.GMapViewer.IsShowButtonDrawPolygonFill = True
        Me.GMapViewer.IsShowButtonSelectItems = False
        Me.GMapViewer.IsShowButtonVectorVisible = True
        Me.GMapViewer.IsShowButtonZoomToFundpunkt = True
        Me.GMapViewer.IsShowButtonZoomToGeometries = True
        Me.GMapViewer.IsShowKachelgrenzen = False
        Me.GMapViewer.IsShowNoMapImage = True
        Me.GMapViewer.IsShowRaster = False
        Me.GMapViewer.IsShowToolTips = False
        Me.GMapViewer.Location = New System.Drawing.Point(0, 22)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(367, 190)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 6
        Me.GMapViewer.ToolBarVisible = True
        '
        'HeaderMap
        '
        Me.HeaderMap.AllowButtonSpecToolTips = True
        Me.HeaderMap.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMap.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderMap.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMap.Name = "HeaderMap"
        Me.HeaderMap.Size = New System.Drawing.Size(367, 22)
        Me.HeaderMap.TabIndex = 9
        Me.HeaderMap.Values.Description = ""
        Me.HeaderMap.Values.Heading = "Übersichtskarte"
        Me.HeaderMap.Values.Image = Nothing
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.panOrtsdaten)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.panBewertungen)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplitterMain.Size = New System.Drawing.Size(759, 458)
        Me.SplitterMain.SplitterDistance = 212
        Me.SplitterMain.TabIndex = 0
        '
        'InfoBar
        '
        Me.InfoBar.Description = ""
        Me.InfoBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoBar.Image = CType(resources.GetObject("InfoBar.Image"), System.Drawing.Image)
        Me.InfoBar.IsShowImage = True
        Me.InfoBar.LayoutStyle = False
        Me.InfoBar.Location = New System.Drawing.Point(0, 458)
        Me.InfoBar.MinimumSize = New System.Drawing.Size(0, 120)
        Me.InfoBar.Name = "InfoBar"
        Me.InfoBar.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.InfoBar.Size = New System.Drawing.Size(759, 120)
        Me.InfoBar.TabIndex = 10
        Me.InfoBar.Title = ""
        Me.InfoBar.TitleDescription = "                                                                 "
        Me.InfoBar.ToolTipText = ""
        '
        'FFH_Bewertungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.InfoBar)
        Me.Name = "FFH_Bewertungen"
        Me.Size = New System.Drawing.Size(759, 578)
        CType(Me.panBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBewertungen.ResumeLayout(False)
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.Panel.ResumeLayout(False)
        Me.HeaderGroup.Panel.PerformLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        CType(Me.panItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panItems.ResumeLayout(False)
        CType(Me.SplitterGrid.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.Panel1.ResumeLayout(False)
        CType(Me.SplitterGrid.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.Panel2.ResumeLayout(False)
        Me.SplitterGrid.Panel2.PerformLayout()
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.ResumeLayout(False)
        CType(Me.DataGrid_Bewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid_Gesamtbewertung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panOrtsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrtsdaten.ResumeLayout(False)
        CType(Me.SplitterOrt.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterOrt.Panel1.ResumeLayout(False)
        CType(Me.SplitterOrt.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterOrt.Panel2.ResumeLayout(False)
        CType(Me.SplitterOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterOrt.ResumeLayout(False)
        CType(Me.panOrtsInfos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrtsInfos.ResumeLayout(False)
        Me.panOrtsInfos.PerformLayout()
        CType(Me.panKarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panKarte.ResumeLayout(False)
        Me.panKarte.PerformLayout()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
