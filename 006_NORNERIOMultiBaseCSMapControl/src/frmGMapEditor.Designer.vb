Partial Class frmGMapEditor
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGMapEditor))
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.Label1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtMaxAlterKachel = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.optLoadTiles_New = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optLoadTiles_Age = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optLoadTiles_All = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cmdLoadData_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdLoadData = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cboLoadData_Layer = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboLoadData_ZoomStep = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtLoadData_yMax = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtLoadData_xMax = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtLoadData_yMin = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtLoadData_xMin = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cmdExportData_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdExportData = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtExportFile = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboExportData_ZoomStep_Max = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboExportData_ZoomStep_Min = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboExportData_Layer = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtExportData_yMax = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtExportData_xMax = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtExportData_yMin = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtExportData_xMin = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cmdImportData_Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdImportData = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtImportFile = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.pgrStatus = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmdCancel = New System.Windows.Forms.ToolStripSplitButton()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.StatusStrip.SuspendLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PropertyGrid
        '
        Me.PropertyGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid.Location = New System.Drawing.Point(12, 12)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.Size = New System.Drawing.Size(268, 530)
        Me.PropertyGrid.TabIndex = 0
        Me.PropertyGrid.ToolbarVisible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(336, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 20)
        Me.Label1.TabIndex = 14
        Me.Label1.Values.Text = "Tage"
        '
        'txtMaxAlterKachel
        '
        Me.txtMaxAlterKachel.AllowedChars = "0123456789"
        Me.txtMaxAlterKachel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxAlterKachel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaxAlterKachel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxAlterKachel.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtMaxAlterKachel.ButtonTabStop = False
        Me.txtMaxAlterKachel.ButtonToolTip = ""
        Me.txtMaxAlterKachel.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtMaxAlterKachel.Datasource = Nothing
        Me.txtMaxAlterKachel.DisplayMember = ""
        Me.txtMaxAlterKachel.DisplayText = ""
        Me.txtMaxAlterKachel.EingabeToolTip = ""
        Me.txtMaxAlterKachel.IsButtonEnabled = True
        Me.txtMaxAlterKachel.IsButtonVisible = False
        Me.txtMaxAlterKachel.IsCheckForDistinctValues = True
        Me.txtMaxAlterKachel.IsCheckForListItems = False
        Me.txtMaxAlterKachel.IsLabelBold = False
        Me.txtMaxAlterKachel.IsLabelVisible = True
        Me.txtMaxAlterKachel.IsMultiLine = False
        Me.txtMaxAlterKachel.IsReadOnly = False
        Me.txtMaxAlterKachel.IsShowActiveBackColor = False
        Me.txtMaxAlterKachel.IsSorted = True
        Me.txtMaxAlterKachel.Label = ""
        Me.txtMaxAlterKachel.LabelWidth = 0
        Me.txtMaxAlterKachel.Location = New System.Drawing.Point(274, 160)
        Me.txtMaxAlterKachel.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMaxAlterKachel.MaxLength = 32767
        Me.txtMaxAlterKachel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxAlterKachel.Name = "txtMaxAlterKachel"
        Me.txtMaxAlterKachel.OLEDBConnection = Nothing
        Me.txtMaxAlterKachel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxAlterKachel.SelectOnFocus = True
        Me.txtMaxAlterKachel.SelectSQL = ""
        Me.txtMaxAlterKachel.Size = New System.Drawing.Size(49, 21)
        Me.txtMaxAlterKachel.TabIndex = 3
        Me.txtMaxAlterKachel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxAlterKachel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaxAlterKachel.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMaxAlterKachel.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtMaxAlterKachel.UseSystemPasswortChar = False
        Me.txtMaxAlterKachel.Value = ""
        Me.txtMaxAlterKachel.ValueMember = ""
        '
        'optLoadTiles_New
        '
        Me.optLoadTiles_New.Checked = True
        Me.optLoadTiles_New.Location = New System.Drawing.Point(16, 187)
        Me.optLoadTiles_New.Name = "optLoadTiles_New"
        Me.optLoadTiles_New.Size = New System.Drawing.Size(171, 20)
        Me.optLoadTiles_New.TabIndex = 12
        Me.optLoadTiles_New.Values.Text = "Keine Kacheln erneut laden"
        '
        'optLoadTiles_Age
        '
        Me.optLoadTiles_Age.Location = New System.Drawing.Point(16, 161)
        Me.optLoadTiles_Age.Name = "optLoadTiles_Age"
        Me.optLoadTiles_Age.Size = New System.Drawing.Size(255, 20)
        Me.optLoadTiles_Age.TabIndex = 11
        Me.optLoadTiles_Age.Values.Text = "Nur Kacheln erneut laden, die älter sind als"
        '
        'optLoadTiles_All
        '
        Me.optLoadTiles_All.Location = New System.Drawing.Point(16, 135)
        Me.optLoadTiles_All.Name = "optLoadTiles_All"
        Me.optLoadTiles_All.Size = New System.Drawing.Size(161, 20)
        Me.optLoadTiles_All.TabIndex = 10
        Me.optLoadTiles_All.Values.Text = "Alle Kacheln erneut laden"
        '
        'cmdLoadData_Cancel
        '
        Me.cmdLoadData_Cancel.Location = New System.Drawing.Point(450, 182)
        Me.cmdLoadData_Cancel.Name = "cmdLoadData_Cancel"
        Me.cmdLoadData_Cancel.Size = New System.Drawing.Size(147, 25)
        Me.cmdLoadData_Cancel.TabIndex = 6
        Me.cmdLoadData_Cancel.Values.Text = "Verarbeitung abbrechen"
        Me.cmdLoadData_Cancel.Visible = False
        '
        'cmdLoadData
        '
        Me.cmdLoadData.Location = New System.Drawing.Point(450, 182)
        Me.cmdLoadData.Name = "cmdLoadData"
        Me.cmdLoadData.Size = New System.Drawing.Size(147, 25)
        Me.cmdLoadData.TabIndex = 5
        Me.cmdLoadData.Values.Text = "Kartendaten laden"
        '
        'cboLoadData_Layer
        '
        Me.cboLoadData_Layer.AllowedChars = ""
        Me.cboLoadData_Layer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboLoadData_Layer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLoadData_Layer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLoadData_Layer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLoadData_Layer.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.cboLoadData_Layer.ButtonTabStop = False
        Me.cboLoadData_Layer.ButtonToolTip = ""
        Me.cboLoadData_Layer.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.cboLoadData_Layer.Datasource = Nothing
        Me.cboLoadData_Layer.DisplayMember = ""
        Me.cboLoadData_Layer.DisplayText = ""
        Me.cboLoadData_Layer.EingabeToolTip = ""
        Me.cboLoadData_Layer.IsButtonEnabled = True
        Me.cboLoadData_Layer.IsButtonVisible = False
        Me.cboLoadData_Layer.IsCheckForDistinctValues = True
        Me.cboLoadData_Layer.IsCheckForListItems = False
        Me.cboLoadData_Layer.IsLabelBold = False
        Me.cboLoadData_Layer.IsLabelVisible = True
        Me.cboLoadData_Layer.IsMultiLine = False
        Me.cboLoadData_Layer.IsReadOnly = False
        Me.cboLoadData_Layer.IsShowActiveBackColor = False
        Me.cboLoadData_Layer.IsSorted = True
        Me.cboLoadData_Layer.Label = "Kartenlayer:"
        Me.cboLoadData_Layer.LabelWidth = 120
        Me.cboLoadData_Layer.Location = New System.Drawing.Point(9, 82)
        Me.cboLoadData_Layer.Margin = New System.Windows.Forms.Padding(0)
        Me.cboLoadData_Layer.MaxLength = 0
        Me.cboLoadData_Layer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLoadData_Layer.Name = "cboLoadData_Layer"
        Me.cboLoadData_Layer.OLEDBConnection = Nothing
        Me.cboLoadData_Layer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLoadData_Layer.SelectOnFocus = True
        Me.cboLoadData_Layer.SelectSQL = ""
        Me.cboLoadData_Layer.Size = New System.Drawing.Size(588, 21)
        Me.cboLoadData_Layer.TabIndex = 1
        Me.cboLoadData_Layer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLoadData_Layer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLoadData_Layer.TextBackColor = System.Drawing.Color.White
        Me.cboLoadData_Layer.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboLoadData_Layer.UseSystemPasswortChar = False
        Me.cboLoadData_Layer.Value = ""
        Me.cboLoadData_Layer.ValueMember = ""
        '
        'cboLoadData_ZoomStep
        '
        Me.cboLoadData_ZoomStep.AllowedChars = ""
        Me.cboLoadData_ZoomStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboLoadData_ZoomStep.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLoadData_ZoomStep.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLoadData_ZoomStep.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLoadData_ZoomStep.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.cboLoadData_ZoomStep.ButtonTabStop = False
        Me.cboLoadData_ZoomStep.ButtonToolTip = ""
        Me.cboLoadData_ZoomStep.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.cboLoadData_ZoomStep.Datasource = Nothing
        Me.cboLoadData_ZoomStep.DisplayMember = ""
        Me.cboLoadData_ZoomStep.DisplayText = ""
        Me.cboLoadData_ZoomStep.EingabeToolTip = ""
        Me.cboLoadData_ZoomStep.IsButtonEnabled = True
        Me.cboLoadData_ZoomStep.IsButtonVisible = False
        Me.cboLoadData_ZoomStep.IsCheckForDistinctValues = True
        Me.cboLoadData_ZoomStep.IsCheckForListItems = False
        Me.cboLoadData_ZoomStep.IsLabelBold = False
        Me.cboLoadData_ZoomStep.IsLabelVisible = True
        Me.cboLoadData_ZoomStep.IsMultiLine = False
        Me.cboLoadData_ZoomStep.IsReadOnly = False
        Me.cboLoadData_ZoomStep.IsShowActiveBackColor = False
        Me.cboLoadData_ZoomStep.IsSorted = True
        Me.cboLoadData_ZoomStep.Label = "Zoom Stufe:"
        Me.cboLoadData_ZoomStep.LabelWidth = 120
        Me.cboLoadData_ZoomStep.Location = New System.Drawing.Point(9, 108)
        Me.cboLoadData_ZoomStep.Margin = New System.Windows.Forms.Padding(0)
        Me.cboLoadData_ZoomStep.MaxLength = 0
        Me.cboLoadData_ZoomStep.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLoadData_ZoomStep.Name = "cboLoadData_ZoomStep"
        Me.cboLoadData_ZoomStep.OLEDBConnection = Nothing
        Me.cboLoadData_ZoomStep.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLoadData_ZoomStep.SelectOnFocus = True
        Me.cboLoadData_ZoomStep.SelectSQL = ""
        Me.cboLoadData_ZoomStep.Size = New System.Drawing.Size(588, 21)
        Me.cboLoadData_ZoomStep.TabIndex = 2
        Me.cboLoadData_ZoomStep.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLoadData_ZoomStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLoadData_ZoomStep.TextBackColor = System.Drawing.Color.White
        Me.cboLoadData_ZoomStep.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboLoadData_ZoomStep.UseSystemPasswortChar = False
        Me.cboLoadData_ZoomStep.Value = ""
        Me.cboLoadData_ZoomStep.ValueMember = ""
        '
        'txtLoadData_yMax
        '
        Me.txtLoadData_yMax.AllowedChars = "0123456789,.-"
        Me.txtLoadData_yMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLoadData_yMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLoadData_yMax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLoadData_yMax.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLoadData_yMax.ButtonTabStop = False
        Me.txtLoadData_yMax.ButtonToolTip = ""
        Me.txtLoadData_yMax.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtLoadData_yMax.Datasource = Nothing
        Me.txtLoadData_yMax.DisplayMember = ""
        Me.txtLoadData_yMax.DisplayText = ""
        Me.txtLoadData_yMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLoadData_yMax.EingabeToolTip = ""
        Me.txtLoadData_yMax.IsButtonEnabled = True
        Me.txtLoadData_yMax.IsButtonVisible = False
        Me.txtLoadData_yMax.IsCheckForDistinctValues = True
        Me.txtLoadData_yMax.IsCheckForListItems = False
        Me.txtLoadData_yMax.IsLabelBold = False
        Me.txtLoadData_yMax.IsLabelVisible = True
        Me.txtLoadData_yMax.IsMultiLine = False
        Me.txtLoadData_yMax.IsReadOnly = False
        Me.txtLoadData_yMax.IsShowActiveBackColor = False
        Me.txtLoadData_yMax.IsSorted = True
        Me.txtLoadData_yMax.Label = "yMax (WGS84):"
        Me.txtLoadData_yMax.LabelWidth = 120
        Me.txtLoadData_yMax.Location = New System.Drawing.Point(294, 26)
        Me.txtLoadData_yMax.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLoadData_yMax.MaxLength = 32767
        Me.txtLoadData_yMax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLoadData_yMax.Name = "txtLoadData_yMax"
        Me.txtLoadData_yMax.OLEDBConnection = Nothing
        Me.txtLoadData_yMax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLoadData_yMax.SelectOnFocus = True
        Me.txtLoadData_yMax.SelectSQL = ""
        Me.txtLoadData_yMax.Size = New System.Drawing.Size(294, 21)
        Me.txtLoadData_yMax.TabIndex = 2
        Me.txtLoadData_yMax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLoadData_yMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLoadData_yMax.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLoadData_yMax.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLoadData_yMax.UseSystemPasswortChar = False
        Me.txtLoadData_yMax.Value = ""
        Me.txtLoadData_yMax.ValueMember = ""
        '
        'txtLoadData_xMax
        '
        Me.txtLoadData_xMax.AllowedChars = "0123456789,.-"
        Me.txtLoadData_xMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLoadData_xMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLoadData_xMax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLoadData_xMax.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLoadData_xMax.ButtonTabStop = False
        Me.txtLoadData_xMax.ButtonToolTip = ""
        Me.txtLoadData_xMax.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtLoadData_xMax.Datasource = Nothing
        Me.txtLoadData_xMax.DisplayMember = ""
        Me.txtLoadData_xMax.DisplayText = ""
        Me.txtLoadData_xMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLoadData_xMax.EingabeToolTip = ""
        Me.txtLoadData_xMax.IsButtonEnabled = True
        Me.txtLoadData_xMax.IsButtonVisible = False
        Me.txtLoadData_xMax.IsCheckForDistinctValues = True
        Me.txtLoadData_xMax.IsCheckForListItems = False
        Me.txtLoadData_xMax.IsLabelBold = False
        Me.txtLoadData_xMax.IsLabelVisible = True
        Me.txtLoadData_xMax.IsMultiLine = False
        Me.txtLoadData_xMax.IsReadOnly = False
        Me.txtLoadData_xMax.IsShowActiveBackColor = False
        Me.txtLoadData_xMax.IsSorted = True
        Me.txtLoadData_xMax.Label = "xMax (WGS84):"
        Me.txtLoadData_xMax.LabelWidth = 120
        Me.txtLoadData_xMax.Location = New System.Drawing.Point(294, 0)
        Me.txtLoadData_xMax.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLoadData_xMax.MaxLength = 32767
        Me.txtLoadData_xMax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLoadData_xMax.Name = "txtLoadData_xMax"
        Me.txtLoadData_xMax.OLEDBConnection = Nothing
        Me.txtLoadData_xMax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLoadData_xMax.SelectOnFocus = True
        Me.txtLoadData_xMax.SelectSQL = ""
        Me.txtLoadData_xMax.Size = New System.Drawing.Size(294, 21)
        Me.txtLoadData_xMax.TabIndex = 0
        Me.txtLoadData_xMax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLoadData_xMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLoadData_xMax.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLoadData_xMax.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLoadData_xMax.UseSystemPasswortChar = False
        Me.txtLoadData_xMax.Value = ""
        Me.txtLoadData_xMax.ValueMember = ""
        '
        'txtLoadData_yMin
        '
        Me.txtLoadData_yMin.AllowedChars = "0123456789,.-"
        Me.txtLoadData_yMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLoadData_yMin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLoadData_yMin.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLoadData_yMin.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLoadData_yMin.ButtonTabStop = False
        Me.txtLoadData_yMin.ButtonToolTip = ""
        Me.txtLoadData_yMin.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtLoadData_yMin.Datasource = Nothing
        Me.txtLoadData_yMin.DisplayMember = ""
        Me.txtLoadData_yMin.DisplayText = ""
        Me.txtLoadData_yMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLoadData_yMin.EingabeToolTip = ""
        Me.txtLoadData_yMin.IsButtonEnabled = True
        Me.txtLoadData_yMin.IsButtonVisible = False
        Me.txtLoadData_yMin.IsCheckForDistinctValues = True
        Me.txtLoadData_yMin.IsCheckForListItems = False
        Me.txtLoadData_yMin.IsLabelBold = False
        Me.txtLoadData_yMin.IsLabelVisible = True
        Me.txtLoadData_yMin.IsMultiLine = False
        Me.txtLoadData_yMin.IsReadOnly = False
        Me.txtLoadData_yMin.IsShowActiveBackColor = False
        Me.txtLoadData_yMin.IsSorted = True
        Me.txtLoadData_yMin.Label = "yMin (WGS84):"
        Me.txtLoadData_yMin.LabelWidth = 120
        Me.txtLoadData_yMin.Location = New System.Drawing.Point(0, 26)
        Me.txtLoadData_yMin.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLoadData_yMin.MaxLength = 32767
        Me.txtLoadData_yMin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLoadData_yMin.Name = "txtLoadData_yMin"
        Me.txtLoadData_yMin.OLEDBConnection = Nothing
        Me.txtLoadData_yMin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLoadData_yMin.SelectOnFocus = True
        Me.txtLoadData_yMin.SelectSQL = ""
        Me.txtLoadData_yMin.Size = New System.Drawing.Size(294, 21)
        Me.txtLoadData_yMin.TabIndex = 1
        Me.txtLoadData_yMin.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLoadData_yMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLoadData_yMin.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLoadData_yMin.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLoadData_yMin.UseSystemPasswortChar = False
        Me.txtLoadData_yMin.Value = ""
        Me.txtLoadData_yMin.ValueMember = ""
        '
        'txtLoadData_xMin
        '
        Me.txtLoadData_xMin.AllowedChars = "0123456789,.-"
        Me.txtLoadData_xMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLoadData_xMin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLoadData_xMin.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLoadData_xMin.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLoadData_xMin.ButtonTabStop = False
        Me.txtLoadData_xMin.ButtonToolTip = ""
        Me.txtLoadData_xMin.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtLoadData_xMin.Datasource = Nothing
        Me.txtLoadData_xMin.DisplayMember = ""
        Me.txtLoadData_xMin.DisplayText = ""
        Me.txtLoadData_xMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLoadData_xMin.EingabeToolTip = ""
        Me.txtLoadData_xMin.IsButtonEnabled = True
        Me.txtLoadData_xMin.IsButtonVisible = False
        Me.txtLoadData_xMin.IsCheckForDistinctValues = True
        Me.txtLoadData_xMin.IsCheckForListItems = False
        Me.txtLoadData_xMin.IsLabelBold = False
        Me.txtLoadData_xMin.IsLabelVisible = True
        Me.txtLoadData_xMin.IsMultiLine = False
        Me.txtLoadData_xMin.IsReadOnly = False
        Me.txtLoadData_xMin.IsShowActiveBackColor = False
        Me.txtLoadData_xMin.IsSorted = True
        Me.txtLoadData_xMin.Label = "xMin (WGS84):"
        Me.txtLoadData_xMin.LabelWidth = 120
        Me.txtLoadData_xMin.Location = New System.Drawing.Point(0, 0)
        Me.txtLoadData_xMin.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLoadData_xMin.MaxLength = 32767
        Me.txtLoadData_xMin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLoadData_xMin.Name = "txtLoadData_xMin"
        Me.txtLoadData_xMin.OLEDBConnection = Nothing
        Me.txtLoadData_xMin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLoadData_xMin.SelectOnFocus = True
        Me.txtLoadData_xMin.SelectSQL = ""
        Me.txtLoadData_xMin.Size = New System.Drawing.Size(294, 21)
        Me.txtLoadData_xMin.TabIndex = 0
        Me.txtLoadData_xMin.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLoadData_xMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLoadData_xMin.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLoadData_xMin.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLoadData_xMin.UseSystemPasswortChar = False
        Me.txtLoadData_xMin.Value = ""
        Me.txtLoadData_xMin.ValueMember = ""
        '
        'cmdExportData_Cancel
        '
        Me.cmdExportData_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExportData_Cancel.Location = New System.Drawing.Point(450, 185)
        Me.cmdExportData_Cancel.Name = "cmdExportData_Cancel"
        Me.cmdExportData_Cancel.Size = New System.Drawing.Size(147, 25)
        Me.cmdExportData_Cancel.TabIndex = 6
        Me.cmdExportData_Cancel.Values.Text = "Verarbeitung abbrechen"
        Me.cmdExportData_Cancel.Visible = False
        '
        'cmdExportData
        '
        Me.cmdExportData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExportData.Location = New System.Drawing.Point(450, 185)
        Me.cmdExportData.Name = "cmdExportData"
        Me.cmdExportData.Size = New System.Drawing.Size(147, 25)
        Me.cmdExportData.TabIndex = 5
        Me.cmdExportData.Values.Text = "Kartendaten exportieren"
        '
        'txtExportFile
        '
        Me.txtExportFile.AllowedChars = ""
        Me.txtExportFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtExportFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExportFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtExportFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtExportFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtExportFile.ButtonTabStop = False
        Me.txtExportFile.ButtonToolTip = "Exportdatei auswählen"
        Me.txtExportFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtExportFile.Datasource = Nothing
        Me.txtExportFile.DisplayMember = ""
        Me.txtExportFile.DisplayText = ""
        Me.txtExportFile.EingabeToolTip = ""
        Me.txtExportFile.IsButtonEnabled = True
        Me.txtExportFile.IsButtonVisible = True
        Me.txtExportFile.IsCheckForDistinctValues = True
        Me.txtExportFile.IsCheckForListItems = False
        Me.txtExportFile.IsLabelBold = False
        Me.txtExportFile.IsLabelVisible = True
        Me.txtExportFile.IsMultiLine = False
        Me.txtExportFile.IsReadOnly = False
        Me.txtExportFile.IsShowActiveBackColor = False
        Me.txtExportFile.IsSorted = True
        Me.txtExportFile.Label = "Dateiname:"
        Me.txtExportFile.LabelWidth = 120
        Me.txtExportFile.Location = New System.Drawing.Point(4, 158)
        Me.txtExportFile.Margin = New System.Windows.Forms.Padding(0)
        Me.txtExportFile.MaxLength = 32767
        Me.txtExportFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtExportFile.Name = "txtExportFile"
        Me.txtExportFile.OLEDBConnection = Nothing
        Me.txtExportFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtExportFile.SelectOnFocus = True
        Me.txtExportFile.SelectSQL = ""
        Me.txtExportFile.Size = New System.Drawing.Size(593, 21)
        Me.txtExportFile.TabIndex = 3
        Me.txtExportFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtExportFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExportFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtExportFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtExportFile.UseSystemPasswortChar = False
        Me.txtExportFile.Value = ""
        Me.txtExportFile.ValueMember = ""
        '
        'cboExportData_ZoomStep_Max
        '
        Me.cboExportData_ZoomStep_Max.AllowedChars = ""
        Me.cboExportData_ZoomStep_Max.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboExportData_ZoomStep_Max.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboExportData_ZoomStep_Max.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboExportData_ZoomStep_Max.BackGroundColor = System.Drawing.Color.Empty
        Me.cboExportData_ZoomStep_Max.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.cboExportData_ZoomStep_Max.ButtonTabStop = False
        Me.cboExportData_ZoomStep_Max.ButtonToolTip = ""
        Me.cboExportData_ZoomStep_Max.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.cboExportData_ZoomStep_Max.Datasource = Nothing
        Me.cboExportData_ZoomStep_Max.DisplayMember = ""
        Me.cboExportData_ZoomStep_Max.DisplayText = ""
        Me.cboExportData_ZoomStep_Max.EingabeToolTip = ""
        Me.cboExportData_ZoomStep_Max.IsButtonEnabled = True
        Me.cboExportData_ZoomStep_Max.IsButtonVisible = False
        Me.cboExportData_ZoomStep_Max.IsCheckForDistinctValues = True
        Me.cboExportData_ZoomStep_Max.IsCheckForListItems = False
        Me.cboExportData_ZoomStep_Max.IsLabelBold = False
        Me.cboExportData_ZoomStep_Max.IsLabelVisible = True
        Me.cboExportData_ZoomStep_Max.IsMultiLine = False
        Me.cboExportData_ZoomStep_Max.IsReadOnly = False
        Me.cboExportData_ZoomStep_Max.IsShowActiveBackColor = False
        Me.cboExportData_ZoomStep_Max.IsSorted = True
        Me.cboExportData_ZoomStep_Max.Label = "Zoom Stufe Max:"
        Me.cboExportData_ZoomStep_Max.LabelWidth = 120
        Me.cboExportData_ZoomStep_Max.Location = New System.Drawing.Point(4, 132)
        Me.cboExportData_ZoomStep_Max.Margin = New System.Windows.Forms.Padding(0)
        Me.cboExportData_ZoomStep_Max.MaxLength = 0
        Me.cboExportData_ZoomStep_Max.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboExportData_ZoomStep_Max.Name = "cboExportData_ZoomStep_Max"
        Me.cboExportData_ZoomStep_Max.OLEDBConnection = Nothing
        Me.cboExportData_ZoomStep_Max.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboExportData_ZoomStep_Max.SelectOnFocus = True
        Me.cboExportData_ZoomStep_Max.SelectSQL = ""
        Me.cboExportData_ZoomStep_Max.Size = New System.Drawing.Size(593, 21)
        Me.cboExportData_ZoomStep_Max.TabIndex = 2
        Me.cboExportData_ZoomStep_Max.TextActiveBackColor = System.Drawing.Color.White
        Me.cboExportData_ZoomStep_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboExportData_ZoomStep_Max.TextBackColor = System.Drawing.Color.White
        Me.cboExportData_ZoomStep_Max.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboExportData_ZoomStep_Max.UseSystemPasswortChar = False
        Me.cboExportData_ZoomStep_Max.Value = ""
        Me.cboExportData_ZoomStep_Max.ValueMember = ""
        '
        'cboExportData_ZoomStep_Min
        '
        Me.cboExportData_ZoomStep_Min.AllowedChars = ""
        Me.cboExportData_ZoomStep_Min.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboExportData_ZoomStep_Min.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboExportData_ZoomStep_Min.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboExportData_ZoomStep_Min.BackGroundColor = System.Drawing.Color.Empty
        Me.cboExportData_ZoomStep_Min.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.cboExportData_ZoomStep_Min.ButtonTabStop = False
        Me.cboExportData_ZoomStep_Min.ButtonToolTip = ""
        Me.cboExportData_ZoomStep_Min.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.cboExportData_ZoomStep_Min.Datasource = Nothing
        Me.cboExportData_ZoomStep_Min.DisplayMember = ""
        Me.cboExportData_ZoomStep_Min.DisplayText = ""
        Me.cboExportData_ZoomStep_Min.EingabeToolTip = ""
        Me.cboExportData_ZoomStep_Min.IsButtonEnabled = True
        Me.cboExportData_ZoomStep_Min.IsButtonVisible = False
        Me.cboExportData_ZoomStep_Min.IsCheckForDistinctValues = True
        Me.cboExportData_ZoomStep_Min.IsCheckForListItems = False
        Me.cboExportData_ZoomStep_Min.IsLabelBold = False
        Me.cboExportData_ZoomStep_Min.IsLabelVisible = True
        Me.cboExportData_ZoomStep_Min.IsMultiLine = False
        Me.cboExportData_ZoomStep_Min.IsReadOnly = False
        Me.cboExportData_ZoomStep_Min.IsShowActiveBackColor = False
        Me.cboExportData_ZoomStep_Min.IsSorted = True
        Me.cboExportData_ZoomStep_Min.Label = "Zoom Stufe Min:"
        Me.cboExportData_ZoomStep_Min.LabelWidth = 120
        Me.cboExportData_ZoomStep_Min.Location = New System.Drawing.Point(4, 106)
        Me.cboExportData_ZoomStep_Min.Margin = New System.Windows.Forms.Padding(0)
        Me.cboExportData_ZoomStep_Min.MaxLength = 0
        Me.cboExportData_ZoomStep_Min.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboExportData_ZoomStep_Min.Name = "cboExportData_ZoomStep_Min"
        Me.cboExportData_ZoomStep_Min.OLEDBConnection = Nothing
        Me.cboExportData_ZoomStep_Min.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboExportData_ZoomStep_Min.SelectOnFocus = True
        Me.cboExportData_ZoomStep_Min.SelectSQL = ""
        Me.cboExportData_ZoomStep_Min.Size = New System.Drawing.Size(593, 21)
        Me.cboExportData_ZoomStep_Min.TabIndex = 1
        Me.cboExportData_ZoomStep_Min.TextActiveBackColor = System.Drawing.Color.White
        Me.cboExportData_ZoomStep_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboExportData_ZoomStep_Min.TextBackColor = System.Drawing.Color.White
        Me.cboExportData_ZoomStep_Min.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboExportData_ZoomStep_Min.UseSystemPasswortChar = False
        Me.cboExportData_ZoomStep_Min.Value = ""
        Me.cboExportData_ZoomStep_Min.ValueMember = ""
        '
        'cboExportData_Layer
        '
        Me.cboExportData_Layer.AllowedChars = ""
        Me.cboExportData_Layer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboExportData_Layer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboExportData_Layer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboExportData_Layer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboExportData_Layer.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.cboExportData_Layer.ButtonTabStop = False
        Me.cboExportData_Layer.ButtonToolTip = ""
        Me.cboExportData_Layer.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.cboExportData_Layer.Datasource = Nothing
        Me.cboExportData_Layer.DisplayMember = ""
        Me.cboExportData_Layer.DisplayText = ""
        Me.cboExportData_Layer.EingabeToolTip = ""
        Me.cboExportData_Layer.IsButtonEnabled = True
        Me.cboExportData_Layer.IsButtonVisible = False
        Me.cboExportData_Layer.IsCheckForDistinctValues = True
        Me.cboExportData_Layer.IsCheckForListItems = False
        Me.cboExportData_Layer.IsLabelBold = False
        Me.cboExportData_Layer.IsLabelVisible = True
        Me.cboExportData_Layer.IsMultiLine = False
        Me.cboExportData_Layer.IsReadOnly = False
        Me.cboExportData_Layer.IsShowActiveBackColor = False
        Me.cboExportData_Layer.IsSorted = True
        Me.cboExportData_Layer.Label = "Kartenlayer:"
        Me.cboExportData_Layer.LabelWidth = 120
        Me.cboExportData_Layer.Location = New System.Drawing.Point(4, 80)
        Me.cboExportData_Layer.Margin = New System.Windows.Forms.Padding(0)
        Me.cboExportData_Layer.MaxLength = 0
        Me.cboExportData_Layer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboExportData_Layer.Name = "cboExportData_Layer"
        Me.cboExportData_Layer.OLEDBConnection = Nothing
        Me.cboExportData_Layer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboExportData_Layer.SelectOnFocus = True
        Me.cboExportData_Layer.SelectSQL = ""
        Me.cboExportData_Layer.Size = New System.Drawing.Size(593, 21)
        Me.cboExportData_Layer.TabIndex = 0
        Me.cboExportData_Layer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboExportData_Layer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboExportData_Layer.TextBackColor = System.Drawing.Color.White
        Me.cboExportData_Layer.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboExportData_Layer.UseSystemPasswortChar = False
        Me.cboExportData_Layer.Value = ""
        Me.cboExportData_Layer.ValueMember = ""
        '
        'txtExportData_yMax
        '
        Me.txtExportData_yMax.AllowedChars = "0123456789,.-"
        Me.txtExportData_yMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExportData_yMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtExportData_yMax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtExportData_yMax.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtExportData_yMax.ButtonTabStop = False
        Me.txtExportData_yMax.ButtonToolTip = ""
        Me.txtExportData_yMax.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtExportData_yMax.Datasource = Nothing
        Me.txtExportData_yMax.DisplayMember = ""
        Me.txtExportData_yMax.DisplayText = ""
        Me.txtExportData_yMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExportData_yMax.EingabeToolTip = ""
        Me.txtExportData_yMax.IsButtonEnabled = True
        Me.txtExportData_yMax.IsButtonVisible = False
        Me.txtExportData_yMax.IsCheckForDistinctValues = True
        Me.txtExportData_yMax.IsCheckForListItems = False
        Me.txtExportData_yMax.IsLabelBold = False
        Me.txtExportData_yMax.IsLabelVisible = True
        Me.txtExportData_yMax.IsMultiLine = False
        Me.txtExportData_yMax.IsReadOnly = False
        Me.txtExportData_yMax.IsShowActiveBackColor = False
        Me.txtExportData_yMax.IsSorted = True
        Me.txtExportData_yMax.Label = "yMax (WGS84):"
        Me.txtExportData_yMax.LabelWidth = 120
        Me.txtExportData_yMax.Location = New System.Drawing.Point(296, 26)
        Me.txtExportData_yMax.Margin = New System.Windows.Forms.Padding(0)
        Me.txtExportData_yMax.MaxLength = 32767
        Me.txtExportData_yMax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtExportData_yMax.Name = "txtExportData_yMax"
        Me.txtExportData_yMax.OLEDBConnection = Nothing
        Me.txtExportData_yMax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtExportData_yMax.SelectOnFocus = True
        Me.txtExportData_yMax.SelectSQL = ""
        Me.txtExportData_yMax.Size = New System.Drawing.Size(297, 21)
        Me.txtExportData_yMax.TabIndex = 3
        Me.txtExportData_yMax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtExportData_yMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExportData_yMax.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtExportData_yMax.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtExportData_yMax.UseSystemPasswortChar = False
        Me.txtExportData_yMax.Value = ""
        Me.txtExportData_yMax.ValueMember = ""
        '
        'txtExportData_xMax
        '
        Me.txtExportData_xMax.AllowedChars = "0123456789,.-"
        Me.txtExportData_xMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExportData_xMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtExportData_xMax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtExportData_xMax.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtExportData_xMax.ButtonTabStop = False
        Me.txtExportData_xMax.ButtonToolTip = ""
        Me.txtExportData_xMax.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtExportData_xMax.Datasource = Nothing
        Me.txtExportData_xMax.DisplayMember = ""
        Me.txtExportData_xMax.DisplayText = ""
        Me.txtExportData_xMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExportData_xMax.EingabeToolTip = ""
        Me.txtExportData_xMax.IsButtonEnabled = True
        Me.txtExportData_xMax.IsButtonVisible = False
        Me.txtExportData_xMax.IsCheckForDistinctValues = True
        Me.txtExportData_xMax.IsCheckForListItems = False
        Me.txtExportData_xMax.IsLabelBold = False
        Me.txtExportData_xMax.IsLabelVisible = True
        Me.txtExportData_xMax.IsMultiLine = False
        Me.txtExportData_xMax.IsReadOnly = False
        Me.txtExportData_xMax.IsShowActiveBackColor = False
        Me.txtExportData_xMax.IsSorted = True
        Me.txtExportData_xMax.Label = "xMax (WGS84):"
        Me.txtExportData_xMax.LabelWidth = 120
        Me.txtExportData_xMax.Location = New System.Drawing.Point(296, 0)
        Me.txtExportData_xMax.Margin = New System.Windows.Forms.Padding(0)
        Me.txtExportData_xMax.MaxLength = 32767
        Me.txtExportData_xMax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtExportData_xMax.Name = "txtExportData_xMax"
        Me.txtExportData_xMax.OLEDBConnection = Nothing
        Me.txtExportData_xMax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtExportData_xMax.SelectOnFocus = True
        Me.txtExportData_xMax.SelectSQL = ""
        Me.txtExportData_xMax.Size = New System.Drawing.Size(297, 21)
        Me.txtExportData_xMax.TabIndex = 1
        Me.txtExportData_xMax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtExportData_xMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExportData_xMax.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtExportData_xMax.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtExportData_xMax.UseSystemPasswortChar = False
        Me.txtExportData_xMax.Value = ""
        Me.txtExportData_xMax.ValueMember = ""
        '
        'txtExportData_yMin
        '
        Me.txtExportData_yMin.AllowedChars = "0123456789,.-"
        Me.txtExportData_yMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExportData_yMin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtExportData_yMin.BackGroundColor = System.Drawing.Color.Empty
        Me.txtExportData_yMin.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtExportData_yMin.ButtonTabStop = False
        Me.txtExportData_yMin.ButtonToolTip = ""
        Me.txtExportData_yMin.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtExportData_yMin.Datasource = Nothing
        Me.txtExportData_yMin.DisplayMember = ""
        Me.txtExportData_yMin.DisplayText = ""
        Me.txtExportData_yMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExportData_yMin.EingabeToolTip = ""
        Me.txtExportData_yMin.IsButtonEnabled = True
        Me.txtExportData_yMin.IsButtonVisible = False
        Me.txtExportData_yMin.IsCheckForDistinctValues = True
        Me.txtExportData_yMin.IsCheckForListItems = False
        Me.txtExportData_yMin.IsLabelBold = False
        Me.txtExportData_yMin.IsLabelVisible = True
        Me.txtExportData_yMin.IsMultiLine = False
        Me.txtExportData_yMin.IsReadOnly = False
        Me.txtExportData_yMin.IsShowActiveBackColor = False
        Me.txtExportData_yMin.IsSorted = True
        Me.txtExportData_yMin.Label = "yMin (WGS84):"
        Me.txtExportData_yMin.LabelWidth = 120
        Me.txtExportData_yMin.Location = New System.Drawing.Point(0, 26)
        Me.txtExportData_yMin.Margin = New System.Windows.Forms.Padding(0)
        Me.txtExportData_yMin.MaxLength = 32767
        Me.txtExportData_yMin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtExportData_yMin.Name = "txtExportData_yMin"
        Me.txtExportData_yMin.OLEDBConnection = Nothing
        Me.txtExportData_yMin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtExportData_yMin.SelectOnFocus = True
        Me.txtExportData_yMin.SelectSQL = ""
        Me.txtExportData_yMin.Size = New System.Drawing.Size(296, 21)
        Me.txtExportData_yMin.TabIndex = 2
        Me.txtExportData_yMin.TextActiveBackColor = System.Drawing.Color.White
        Me.txtExportData_yMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExportData_yMin.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtExportData_yMin.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtExportData_yMin.UseSystemPasswortChar = False
        Me.txtExportData_yMin.Value = ""
        Me.txtExportData_yMin.ValueMember = ""
        '
        'txtExportData_xMin
        '
        Me.txtExportData_xMin.AllowedChars = "0123456789,.-"
        Me.txtExportData_xMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExportData_xMin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtExportData_xMin.BackGroundColor = System.Drawing.Color.Empty
        Me.txtExportData_xMin.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtExportData_xMin.ButtonTabStop = False
        Me.txtExportData_xMin.ButtonToolTip = ""
        Me.txtExportData_xMin.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtExportData_xMin.Datasource = Nothing
        Me.txtExportData_xMin.DisplayMember = ""
        Me.txtExportData_xMin.DisplayText = ""
        Me.txtExportData_xMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtExportData_xMin.EingabeToolTip = ""
        Me.txtExportData_xMin.IsButtonEnabled = True
        Me.txtExportData_xMin.IsButtonVisible = False
        Me.txtExportData_xMin.IsCheckForDistinctValues = True
        Me.txtExportData_xMin.IsCheckForListItems = False
        Me.txtExportData_xMin.IsLabelBold = False
        Me.txtExportData_xMin.IsLabelVisible = True
        Me.txtExportData_xMin.IsMultiLine = False
        Me.txtExportData_xMin.IsReadOnly = False
        Me.txtExportData_xMin.IsShowActiveBackColor = False
        Me.txtExportData_xMin.IsSorted = True
        Me.txtExportData_xMin.Label = "xMin (WGS84):"
        Me.txtExportData_xMin.LabelWidth = 120
        Me.txtExportData_xMin.Location = New System.Drawing.Point(0, 0)
        Me.txtExportData_xMin.Margin = New System.Windows.Forms.Padding(0)
        Me.txtExportData_xMin.MaxLength = 32767
        Me.txtExportData_xMin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtExportData_xMin.Name = "txtExportData_xMin"
        Me.txtExportData_xMin.OLEDBConnection = Nothing
        Me.txtExportData_xMin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtExportData_xMin.SelectOnFocus = True
        Me.txtExportData_xMin.SelectSQL = ""
        Me.txtExportData_xMin.Size = New System.Drawing.Size(296, 21)
        Me.txtExportData_xMin.TabIndex = 0
        Me.txtExportData_xMin.TextActiveBackColor = System.Drawing.Color.White
        Me.txtExportData_xMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExportData_xMin.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtExportData_xMin.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtExportData_xMin.UseSystemPasswortChar = False
        Me.txtExportData_xMin.Value = ""
        Me.txtExportData_xMin.ValueMember = ""
        '
        'cmdImportData_Cancel
        '
        Me.cmdImportData_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImportData_Cancel.Location = New System.Drawing.Point(450, 54)
        Me.cmdImportData_Cancel.Name = "cmdImportData_Cancel"
        Me.cmdImportData_Cancel.Size = New System.Drawing.Size(147, 25)
        Me.cmdImportData_Cancel.TabIndex = 3
        Me.cmdImportData_Cancel.Values.Text = "Verarbeitung abbrechen"
        Me.cmdImportData_Cancel.Visible = False
        '
        'cmdImportData
        '
        Me.cmdImportData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImportData.Location = New System.Drawing.Point(450, 54)
        Me.cmdImportData.Name = "cmdImportData"
        Me.cmdImportData.Size = New System.Drawing.Size(147, 25)
        Me.cmdImportData.TabIndex = 2
        Me.cmdImportData.Values.Text = "Kartendaten importieren"
        '
        'txtImportFile
        '
        Me.txtImportFile.AllowedChars = ""
        Me.txtImportFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtImportFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtImportFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtImportFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtImportFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtImportFile.ButtonTabStop = False
        Me.txtImportFile.ButtonToolTip = "Importdatei auswählen"
        Me.txtImportFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtImportFile.Datasource = Nothing
        Me.txtImportFile.DisplayMember = ""
        Me.txtImportFile.DisplayText = ""
        Me.txtImportFile.EingabeToolTip = ""
        Me.txtImportFile.IsButtonEnabled = True
        Me.txtImportFile.IsButtonVisible = True
        Me.txtImportFile.IsCheckForDistinctValues = True
        Me.txtImportFile.IsCheckForListItems = False
        Me.txtImportFile.IsLabelBold = False
        Me.txtImportFile.IsLabelVisible = True
        Me.txtImportFile.IsMultiLine = False
        Me.txtImportFile.IsReadOnly = False
        Me.txtImportFile.IsShowActiveBackColor = False
        Me.txtImportFile.IsSorted = True
        Me.txtImportFile.Label = "Dateiname:"
        Me.txtImportFile.LabelWidth = 120
        Me.txtImportFile.Location = New System.Drawing.Point(9, 27)
        Me.txtImportFile.Margin = New System.Windows.Forms.Padding(0)
        Me.txtImportFile.MaxLength = 32767
        Me.txtImportFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.OLEDBConnection = Nothing
        Me.txtImportFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtImportFile.SelectOnFocus = True
        Me.txtImportFile.SelectSQL = ""
        Me.txtImportFile.Size = New System.Drawing.Size(588, 21)
        Me.txtImportFile.TabIndex = 0
        Me.txtImportFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtImportFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtImportFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtImportFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtImportFile.UseSystemPasswortChar = False
        Me.txtImportFile.Value = ""
        Me.txtImportFile.ValueMember = ""
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgrStatus, Me.lblStatus, Me.cmdCancel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 554)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(913, 22)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 6
        Me.StatusStrip.Text = "StatusStrip"
        '
        'pgrStatus
        '
        Me.pgrStatus.Name = "pgrStatus"
        Me.pgrStatus.Size = New System.Drawing.Size(200, 16)
        Me.pgrStatus.Step = 1
        Me.pgrStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgrStatus.ToolTipText = "Zum Abbrechen bitte anklicken ..."
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(696, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCancel
        '
        Me.cmdCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(150, 20)
        Me.cmdCancel.Text = "Verarbeitung abbrechen"
        Me.cmdCancel.Visible = False
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.KryptonPanel3)
        Me.KryptonPanel.Controls.Add(Me.KryptonPanel2)
        Me.KryptonPanel.Controls.Add(Me.PropertyGrid)
        Me.KryptonPanel.Controls.Add(Me.KryptonPanel1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel.Size = New System.Drawing.Size(913, 576)
        Me.KryptonPanel.TabIndex = 7
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonPanel3.Controls.Add(Me.cmdImportData)
        Me.KryptonPanel3.Controls.Add(Me.cmdImportData_Cancel)
        Me.KryptonPanel3.Controls.Add(Me.KryptonHeader3)
        Me.KryptonPanel3.Controls.Add(Me.txtImportFile)
        Me.KryptonPanel3.Location = New System.Drawing.Point(291, 454)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel3.Size = New System.Drawing.Size(610, 88)
        Me.KryptonPanel3.TabIndex = 17
        '
        'KryptonHeader3
        '
        Me.KryptonHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader3.Name = "KryptonHeader3"
        Me.KryptonHeader3.Size = New System.Drawing.Size(610, 22)
        Me.KryptonHeader3.TabIndex = 5
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Kartendaten importieren"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonPanel2.Controls.Add(Me.cmdExportData)
        Me.KryptonPanel2.Controls.Add(Me.cmdExportData_Cancel)
        Me.KryptonPanel2.Controls.Add(Me.TableLayoutPanel2)
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeader2)
        Me.KryptonPanel2.Controls.Add(Me.txtExportFile)
        Me.KryptonPanel2.Controls.Add(Me.cboExportData_Layer)
        Me.KryptonPanel2.Controls.Add(Me.cboExportData_ZoomStep_Max)
        Me.KryptonPanel2.Controls.Add(Me.cboExportData_ZoomStep_Min)
        Me.KryptonPanel2.Location = New System.Drawing.Point(291, 231)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel2.Size = New System.Drawing.Size(610, 217)
        Me.KryptonPanel2.TabIndex = 16
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtExportData_xMin, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtExportData_yMin, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtExportData_xMax, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtExportData_yMax, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(4, 27)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(593, 53)
        Me.TableLayoutPanel2.TabIndex = 16
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(610, 22)
        Me.KryptonHeader2.TabIndex = 5
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Kartendaten exportieren"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.KryptonPanel1.Controls.Add(Me.cmdLoadData)
        Me.KryptonPanel1.Controls.Add(Me.Label1)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader1)
        Me.KryptonPanel1.Controls.Add(Me.txtMaxAlterKachel)
        Me.KryptonPanel1.Controls.Add(Me.optLoadTiles_New)
        Me.KryptonPanel1.Controls.Add(Me.optLoadTiles_Age)
        Me.KryptonPanel1.Controls.Add(Me.optLoadTiles_All)
        Me.KryptonPanel1.Controls.Add(Me.cmdLoadData_Cancel)
        Me.KryptonPanel1.Controls.Add(Me.cboLoadData_ZoomStep)
        Me.KryptonPanel1.Controls.Add(Me.cboLoadData_Layer)
        Me.KryptonPanel1.Location = New System.Drawing.Point(291, 12)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(610, 213)
        Me.KryptonPanel1.TabIndex = 15
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtLoadData_xMin, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLoadData_yMin, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLoadData_xMax, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLoadData_yMax, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 29)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(588, 53)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(610, 22)
        Me.KryptonHeader1.TabIndex = 5
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Kartendaten laden"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmGMapEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(913, 576)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.KryptonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGMapEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WebTileServer Kartenkonfiguration"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        Me.KryptonPanel3.PerformLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
