Partial Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchOrte))
        Me.lblQuery = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtQuery = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblSearchResults = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitterBottom = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cboBuffer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSpatialQuery = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cboOrtstyp = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lblOrtstyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkOnlyUserOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lblSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.optWerte = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.optBasisort = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optOrtszuordnung = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitterTop = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.panGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.panMap = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panMapItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panMapItemsData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstMapOrte = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonSeparator1 = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Details()
        Me.ImageListShapeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
        Me.Tab_Ortssuche = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
        Me.StatusStrip.SuspendLayout()
        CType(Me.SplitterBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterBottom.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterBottom.Panel1.SuspendLayout()
        CType(Me.SplitterBottom.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterBottom.Panel2.SuspendLayout()
        Me.SplitterBottom.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.SplitterTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterTop.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTop.Panel1.SuspendLayout()
        CType(Me.SplitterTop.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTop.Panel2.SuspendLayout()
        Me.SplitterTop.SuspendLayout()
        CType(Me.panGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGrid.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMap.SuspendLayout()
        CType(Me.panMapItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMapItems.SuspendLayout()
        CType(Me.panMapItemsData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMapItemsData.SuspendLayout()
        CType(Me.KryptonSeparator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblQuery
        '
        Me.lblQuery.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblQuery.Location = New System.Drawing.Point(12, 60)
        Me.lblQuery.Name = "lblQuery"
        Me.lblQuery.Size = New System.Drawing.Size(73, 20)
        Me.lblQuery.TabIndex = 33
        Me.lblQuery.Values.Text = "Suchbegriff"
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(138, 57)
        Me.txtQuery.MinimumSize = New System.Drawing.Size(4, 21)
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(343, 23)
        Me.txtQuery.TabIndex = 4
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSearchResults})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 617)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(956, 22)
        Me.StatusStrip.TabIndex = 5
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(92, 17)
        Me.lblSearchResults.Text = "lblSearchResults"
        '
        'SplitterBottom
        '
        Me.SplitterBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterBottom.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterBottom.IsSplitterFixed = True
        Me.SplitterBottom.Location = New System.Drawing.Point(0, 0)
        Me.SplitterBottom.Name = "SplitterBottom"
        '
        'SplitterBottom.Panel1
        '
        Me.SplitterBottom.Panel1.Controls.Add(Me.KryptonPanel2)
        '
        'SplitterBottom.Panel2
        '
        Me.SplitterBottom.Panel2.Controls.Add(Me.optWerte)
        Me.SplitterBottom.Panel2.Controls.Add(Me.KryptonHeader2)
        Me.SplitterBottom.Panel2.Controls.Add(Me.optBasisort)
        Me.SplitterBottom.Panel2.Controls.Add(Me.optOrtszuordnung)
        Me.SplitterBottom.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterBottom.Size = New System.Drawing.Size(725, 167)
        Me.SplitterBottom.SplitterDistance = 494
        Me.SplitterBottom.TabIndex = 48
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.cboBuffer)
        Me.KryptonPanel2.Controls.Add(Me.txtSpatialQuery)
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeader1)
        Me.KryptonPanel2.Controls.Add(Me.cboOrtstyp)
        Me.KryptonPanel2.Controls.Add(Me.lblOrtstyp)
        Me.KryptonPanel2.Controls.Add(Me.chkOnlyUserOrte)
        Me.KryptonPanel2.Controls.Add(Me.lblQuery)
        Me.KryptonPanel2.Controls.Add(Me.txtQuery)
        Me.KryptonPanel2.Controls.Add(Me.lblSpatialQuery)
        Me.KryptonPanel2.Controls.Add(Me.cboSuchfeld)
        Me.KryptonPanel2.Controls.Add(Me.lblSuchfeld)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(494, 167)
        Me.KryptonPanel2.TabIndex = 46
        '
        'cboBuffer
        '
        Me.cboBuffer.AllowedChars = ""
        Me.cboBuffer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBuffer.ButtonImageUser = Nothing
        Me.cboBuffer.ButtonTabStop = False
        Me.cboBuffer.ButtonToolTip = ""
        Me.cboBuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboBuffer.ContextMenuInt = Nothing
        Me.cboBuffer.DisplayMember = ""
        Me.cboBuffer.DisplayText = ""
        Me.cboBuffer.DropDownWidth = 80
        Me.cboBuffer.EingabeToolTip = ""
        Me.cboBuffer.Einheit = "Label1"
        Me.cboBuffer.EinheitWidth = 30
        Me.cboBuffer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBuffer.FileDialog_FilterIndex = 1
        Me.cboBuffer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBuffer.FileDialog_ShowNewFolderButton = True
        Me.cboBuffer.ForeColor = System.Drawing.Color.Coral
        Me.cboBuffer.IsButtonEnabled = True
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.IsCheckForDistinctValues = True
        Me.cboBuffer.IsCheckForListItems = False
        Me.cboBuffer.IsDisableEvents = False
        Me.cboBuffer.IsEinheitVisible = False
        Me.cboBuffer.IsLabelBold = False
        Me.cboBuffer.IsLabelVisible = True
        Me.cboBuffer.IsMultiLine = False
        Me.cboBuffer.IsReadOnly = False
        Me.cboBuffer.IsShowActiveBackColor = False
        Me.cboBuffer.IsShowReadOnlyBackColor = True
        Me.cboBuffer.IsSorted = False
        Me.cboBuffer.IsUseAdjustWidthComboBox = True
        Me.cboBuffer.Label = "Puffer"
        Me.cboBuffer.LabelWidth = 45
        Me.cboBuffer.Location = New System.Drawing.Point(343, 29)
        Me.cboBuffer.MaxLength = 0
        Me.cboBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.OLEDBConnection = Nothing
        Me.cboBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBuffer.SelectOnFocus = True
        Me.cboBuffer.SelectSQL = ""
        Me.cboBuffer.Size = New System.Drawing.Size(138, 21)
        Me.cboBuffer.TabIndex = 53
        Me.cboBuffer.TagExt = Nothing
        Me.cboBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBuffer.TextBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextBorderColor = Nothing
        Me.cboBuffer.TextColor = System.Drawing.Color.Black
        Me.cboBuffer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBuffer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboBuffer.Value = ""
        Me.cboBuffer.ValueMember = ""
        '
        'txtSpatialQuery
        '
        Me.txtSpatialQuery.AllowedChars = ""
        Me.txtSpatialQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSpatialQuery.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSpatialQuery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSpatialQuery.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSpatialQuery.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSpatialQuery.ButtonImageUser = Nothing
        Me.txtSpatialQuery.ButtonTabStop = False
        Me.txtSpatialQuery.ButtonToolTip = ""
        Me.txtSpatialQuery.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSpatialQuery.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSpatialQuery.ContextMenuInt = Nothing
        Me.txtSpatialQuery.DisplayMember = ""
        Me.txtSpatialQuery.DisplayText = ""
        Me.txtSpatialQuery.DropDownWidth = 80
        Me.txtSpatialQuery.EingabeToolTip = ""
        Me.txtSpatialQuery.Einheit = "Label1"
        Me.txtSpatialQuery.EinheitWidth = 30
        Me.txtSpatialQuery.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSpatialQuery.FileDialog_FilterIndex = 1
        Me.txtSpatialQuery.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSpatialQuery.FileDialog_ShowNewFolderButton = True
        Me.txtSpatialQuery.ForeColor = System.Drawing.Color.Coral
        Me.txtSpatialQuery.IsButtonEnabled = True
        Me.txtSpatialQuery.IsButtonVisible = False
        Me.txtSpatialQuery.IsCheckForDistinctValues = True
        Me.txtSpatialQuery.IsCheckForListItems = False
        Me.txtSpatialQuery.IsDisableEvents = False
        Me.txtSpatialQuery.IsEinheitVisible = False
        Me.txtSpatialQuery.IsLabelBold = False
        Me.txtSpatialQuery.IsLabelVisible = False
        Me.txtSpatialQuery.IsMultiLine = False
        Me.txtSpatialQuery.IsReadOnly = True
        Me.txtSpatialQuery.IsShowActiveBackColor = False
        Me.txtSpatialQuery.IsShowReadOnlyBackColor = True
        Me.txtSpatialQuery.IsSorted = False
        Me.txtSpatialQuery.IsUseAdjustWidthComboBox = True
        Me.txtSpatialQuery.Label = "Label1"
        Me.txtSpatialQuery.LabelWidth = 120
        Me.txtSpatialQuery.Location = New System.Drawing.Point(138, 29)
        Me.txtSpatialQuery.MaxLength = 32767
        Me.txtSpatialQuery.MinimumSize = New System.Drawing.Size(0, 22)
        Me.txtSpatialQuery.Name = "txtSpatialQuery"
        Me.txtSpatialQuery.OLEDBConnection = Nothing
        Me.txtSpatialQuery.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSpatialQuery.SelectOnFocus = True
        Me.txtSpatialQuery.SelectSQL = ""
        Me.txtSpatialQuery.Size = New System.Drawing.Size(199, 22)
        Me.txtSpatialQuery.TabIndex = 52
        Me.txtSpatialQuery.TagExt = Nothing
        Me.txtSpatialQuery.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSpatialQuery.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSpatialQuery.TextBackColor = System.Drawing.Color.White
        Me.txtSpatialQuery.TextBorderColor = Nothing
        Me.txtSpatialQuery.TextColor = System.Drawing.Color.Black
        Me.txtSpatialQuery.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSpatialQuery.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSpatialQuery.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSpatialQuery.Value = ""
        Me.txtSpatialQuery.ValueMember = ""
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.AllowButtonSpecToolTips = True
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(494, 22)
        Me.KryptonHeader1.TabIndex = 46
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Liste filtern"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'cboOrtstyp
        '
        Me.cboOrtstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOrtstyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrtstyp.DropDownWidth = 473
        Me.cboOrtstyp.FormattingEnabled = True
        Me.cboOrtstyp.IntegralHeight = False
        Me.cboOrtstyp.Location = New System.Drawing.Point(138, 113)
        Me.cboOrtstyp.Name = "cboOrtstyp"
        Me.cboOrtstyp.Size = New System.Drawing.Size(343, 21)
        Me.cboOrtstyp.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboOrtstyp.TabIndex = 5
        '
        'lblOrtstyp
        '
        Me.lblOrtstyp.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblOrtstyp.Location = New System.Drawing.Point(12, 114)
        Me.lblOrtstyp.Name = "lblOrtstyp"
        Me.lblOrtstyp.Size = New System.Drawing.Size(51, 20)
        Me.lblOrtstyp.TabIndex = 48
        Me.lblOrtstyp.Values.Text = "Ortstyp"
        '
        'chkOnlyUserOrte
        '
        Me.chkOnlyUserOrte.Location = New System.Drawing.Point(138, 140)
        Me.chkOnlyUserOrte.Name = "chkOnlyUserOrte"
        Me.chkOnlyUserOrte.Size = New System.Drawing.Size(162, 20)
        Me.chkOnlyUserOrte.TabIndex = 7
        Me.chkOnlyUserOrte.Values.Text = "nur eigene Orte anzeigen"
        '
        'lblSpatialQuery
        '
        Me.lblSpatialQuery.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSpatialQuery.Location = New System.Drawing.Point(12, 31)
        Me.lblSpatialQuery.Name = "lblSpatialQuery"
        Me.lblSpatialQuery.Size = New System.Drawing.Size(102, 20)
        Me.lblSpatialQuery.TabIndex = 39
        Me.lblSpatialQuery.Values.Text = "Räumlicher Filter"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSuchfeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSuchfeld.DropDownWidth = 473
        Me.cboSuchfeld.FormattingEnabled = True
        Me.cboSuchfeld.IntegralHeight = False
        Me.cboSuchfeld.Location = New System.Drawing.Point(138, 86)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(343, 21)
        Me.cboSuchfeld.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboSuchfeld.TabIndex = 3
        '
        'lblSuchfeld
        '
        Me.lblSuchfeld.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSuchfeld.Location = New System.Drawing.Point(12, 87)
        Me.lblSuchfeld.Name = "lblSuchfeld"
        Me.lblSuchfeld.Size = New System.Drawing.Size(57, 20)
        Me.lblSuchfeld.TabIndex = 44
        Me.lblSuchfeld.Values.Text = "Suchfeld"
        '
        'optWerte
        '
        Me.optWerte.Location = New System.Drawing.Point(11, 99)
        Me.optWerte.Name = "optWerte"
        Me.optWerte.Size = New System.Drawing.Size(205, 36)
        Me.optWerte.TabIndex = 53
        Me.optWerte.Values.Text = "nur Werte des Ortes übernehmen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(keine Ortszuordnung)"
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.AllowButtonSpecToolTips = True
        Me.KryptonHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(226, 22)
        Me.KryptonHeader2.TabIndex = 47
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Verknüpfungsmodus"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'optBasisort
        '
        Me.optBasisort.Location = New System.Drawing.Point(11, 57)
        Me.optBasisort.Name = "optBasisort"
        Me.optBasisort.Size = New System.Drawing.Size(213, 36)
        Me.optBasisort.TabIndex = 52
        Me.optBasisort.Values.Text = "Ortszuordnung mit punktgenauem" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Artnachweis (Basisort)"
        '
        'optOrtszuordnung
        '
        Me.optOrtszuordnung.Location = New System.Drawing.Point(11, 31)
        Me.optOrtszuordnung.Name = "optOrtszuordnung"
        Me.optOrtszuordnung.Size = New System.Drawing.Size(135, 20)
        Me.optOrtszuordnung.TabIndex = 51
        Me.optOrtszuordnung.Values.Text = "feste Ortszuordnung"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 579)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(956, 38)
        Me.FormFooter.TabIndex = 8
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.Location = New System.Drawing.Point(0, 115)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.SplitterTop)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.Gebiete_Details)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterMain.Panel2MinSize = 200
        Me.SplitterMain.Size = New System.Drawing.Size(956, 464)
        Me.SplitterMain.SplitterDistance = 725
        Me.SplitterMain.TabIndex = 9
        '
        'SplitterTop
        '
        Me.SplitterTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterTop.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterTop.IsSplitterFixed = True
        Me.SplitterTop.Location = New System.Drawing.Point(0, 0)
        Me.SplitterTop.Name = "SplitterTop"
        Me.SplitterTop.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterTop.Panel1
        '
        Me.SplitterTop.Panel1.Controls.Add(Me.panGrid)
        Me.SplitterTop.Panel1.Controls.Add(Me.panMap)
        Me.SplitterTop.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        '
        'SplitterTop.Panel2
        '
        Me.SplitterTop.Panel2.Controls.Add(Me.SplitterBottom)
        Me.SplitterTop.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterTop.Size = New System.Drawing.Size(725, 464)
        Me.SplitterTop.SplitterDistance = 292
        Me.SplitterTop.TabIndex = 9
        '
        'panGrid
        '
        Me.panGrid.Controls.Add(Me.GridGroupingControl)
        Me.panGrid.Location = New System.Drawing.Point(14, 6)
        Me.panGrid.Name = "panGrid"
        Me.panGrid.Size = New System.Drawing.Size(121, 120)
        Me.panGrid.TabIndex = 11
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = True
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 80
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.GridGroupingControl.Size = New System.Drawing.Size(121, 120)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 8
        Me.GridGroupingControl.Text = "GridGroupingControl1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "9.104.0.20"
        '
        'panMap
        '
        Me.panMap.Controls.Add(Me.panMapItems)
        Me.panMap.Controls.Add(Me.GMapViewer)
        Me.panMap.Location = New System.Drawing.Point(141, 6)
        Me.panMap.Name = "panMap"
        Me.panMap.Size = New System.Drawing.Size(388, 211)
        Me.panMap.TabIndex = 10
        '
        'panMapItems
        '
        Me.panMapItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMapItems.Controls.Add(Me.panMapItemsData)
        Me.panMapItems.Controls.Add(Me.KryptonSeparator1)
        Me.panMapItems.Location = New System.Drawing.Point(152, 24)
        Me.panMapItems.Name = "panMapItems"
        Me.panMapItems.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panMapItems.Size = New System.Drawing.Size(236, 187)
        Me.panMapItems.TabIndex = 10
        '
        'panMapItemsData
        '
        Me.panMapItemsData.Controls.Add(Me.lstMapOrte)
        Me.panMapItemsData.Controls.Add(Me.KryptonHeader3)
        Me.panMapItemsData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMapItemsData.Location = New System.Drawing.Point(5, 0)
        Me.panMapItemsData.Name = "panMapItemsData"
        Me.panMapItemsData.Padding = New System.Windows.Forms.Padding(3)
        Me.panMapItemsData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panMapItemsData.Size = New System.Drawing.Size(231, 187)
        Me.panMapItemsData.TabIndex = 49
        '
        'lstMapOrte
        '
        Me.lstMapOrte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMapOrte.Location = New System.Drawing.Point(3, 25)
        Me.lstMapOrte.Name = "lstMapOrte"
        Me.lstMapOrte.Size = New System.Drawing.Size(225, 159)
        Me.lstMapOrte.TabIndex = 0
        '
        'KryptonHeader3
        '
        Me.KryptonHeader3.AllowButtonSpecToolTips = True
        Me.KryptonHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader3.Location = New System.Drawing.Point(3, 3)
        Me.KryptonHeader3.Name = "KryptonHeader3"
        Me.KryptonHeader3.Size = New System.Drawing.Size(225, 22)
        Me.KryptonHeader3.TabIndex = 47
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Mehrere gefundene Orte"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'KryptonSeparator1
        '
        Me.KryptonSeparator1.Dock = System.Windows.Forms.DockStyle.Left
        Me.KryptonSeparator1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparator1.Name = "KryptonSeparator1"
        Me.KryptonSeparator1.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.LowProfile
        Me.KryptonSeparator1.Size = New System.Drawing.Size(5, 187)
        Me.KryptonSeparator1.TabIndex = 48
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
        Me.GMapViewer.Location = New System.Drawing.Point(0, 0)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.MapClick
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(388, 211)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 9
        Me.GMapViewer.TabStop = False
        Me.GMapViewer.ToolBarVisible = True
        '
        'Gebiete_Details
        '
        Me.Gebiete_Details.Application = Nothing
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.GMap_StatusBarVisible = False
        Me.Gebiete_Details.GMap_ToolBarVisible = True
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.Size = New System.Drawing.Size(226, 464)
        Me.Gebiete_Details.TabIndex = 0
        '
        'ImageListShapeIcons
        '
        Me.ImageListShapeIcons.ImageStream = CType(resources.GetObject("ImageListShapeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListShapeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListShapeIcons.Images.SetKeyName(0, "Folder_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(1, "Linie_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(2, "Polygon_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(3, "Punkte_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(4, "shp_unklar_breit.png")
        '
        'KryptonRibbon
        '
        Me.KryptonRibbon.AllowFormIntegrate = True
        Me.KryptonRibbon.InDesignHelperMode = False
        Me.KryptonRibbon.Name = "KryptonRibbon"
        Me.KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Hidden
        Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.Tab_Ortssuche})
        Me.KryptonRibbon.SelectedTab = Me.Tab_Ortssuche
        Me.KryptonRibbon.ShowMinimizeButton = False
        Me.KryptonRibbon.Size = New System.Drawing.Size(956, 115)
        Me.KryptonRibbon.TabIndex = 32
        '
        'Tab_Ortssuche
        '
        Me.Tab_Ortssuche.Text = "Ortssuche"
        '
        'frmSearchOrte
        '
        Me.AllowFormChrome = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 639)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.KryptonRibbon)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.StatusStrip)
        Me.CustomCaptionArea = New System.Drawing.Rectangle(85, 0, 871, 26)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmSearchOrte"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.SplitterBottom.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterBottom.Panel1.ResumeLayout(False)
        CType(Me.SplitterBottom.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterBottom.Panel2.ResumeLayout(False)
        Me.SplitterBottom.Panel2.PerformLayout()
        CType(Me.SplitterBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterBottom.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.SplitterTop.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTop.Panel1.ResumeLayout(False)
        CType(Me.SplitterTop.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTop.Panel2.ResumeLayout(False)
        CType(Me.SplitterTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTop.ResumeLayout(False)
        CType(Me.panGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGrid.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMap.ResumeLayout(False)
        CType(Me.panMapItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMapItems.ResumeLayout(False)
        CType(Me.panMapItemsData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMapItemsData.ResumeLayout(False)
        Me.panMapItemsData.PerformLayout()
        CType(Me.KryptonSeparator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
