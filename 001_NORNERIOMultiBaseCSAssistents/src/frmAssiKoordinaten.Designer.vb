Partial Class frmAssiKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiKoordinaten))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.WizardControlPage1 = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelUserRaster = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optUserRasterRaster = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optUserRasterKein = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optUserRasterQuadrant = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cboUserRasterQuadrant = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtUserRasterRaster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtUserRasterValue = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtUserRasterFile = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.PanelLAEARaster = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optLAEARasterRaster = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optLAEARasterKein = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optLAEARasterQuadrant = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cboLAEAQuadrant = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtLAEARaster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtLAEAValue = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.PanelGeoKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBreite = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtLaenge = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.txtBreite = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.cboEingabeTyp = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboEPSG2 = New NORNERIO.Standard.GIS.Combo_EPSGStyle()
        Me.PanelKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdInsertCoordsFromClipboard = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cboEPSG1 = New NORNERIO.Standard.GIS.Combo_EPSGStyle()
        Me.txtHochwert = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtRechtswert = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.PanelTK25Raster = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupFeinraster1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optTK25RasterKein = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optTK25RasterQuadrant = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.txtTK25Raster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboTK25MinutenRaster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboTK25MTBQ = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.optTK25RasterMinutenraster = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optTK25RasterRaster = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cboTK25MinutenrasterMTBQ = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboTK25MinutenRasterModus = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtTK25MTB = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.ButtonLeiste = New NORNERIO.Standard.Controls.ButtonLeisteStyle()
        Me.txtMTB = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtRaster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Eingabe1 = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Eingabe3 = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Eingabe2 = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.WizardControlPage2 = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.WizardControlPage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControlPage1.SuspendLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.PanelUserRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUserRaster.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.PanelLAEARaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLAEARaster.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.PanelGeoKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGeoKoordinaten.SuspendLayout()
        CType(Me.PanelKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelKoordinaten.SuspendLayout()
        CType(Me.PanelTK25Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTK25Raster.SuspendLayout()
        CType(Me.HeaderGroupFeinraster1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupFeinraster1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupFeinraster1.Panel.SuspendLayout()
        Me.HeaderGroupFeinraster1.SuspendLayout()
        CType(Me.WizardControlPage2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.IsBackStageButton = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(368, 304)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.BackButton.Visible = False
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.IsBackStageButton = False
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(963, 666)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.FinishButton.IsBackStageButton = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(1043, 666)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.IsBackStageButton = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(448, 304)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.IsBackStageButton = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(368, 304)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.NextButton.Visible = False
        Me.WizardControl.SelectedWizardPage = Me.WizardControlPage1
        Me.WizardControl.Size = New System.Drawing.Size(1123, 694)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.WizardControlPage1}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(1052, 4)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(61, 61)
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        Me.PictureBox.Visible = False
        '
        'GradientPanel
        '
        Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
        Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
        Me.GradientPanel.Controls.Add(Me.lblTitle)
        Me.GradientPanel.Controls.Add(Me.lblDescription)
        Me.GradientPanel.Controls.Add(Me.PictureBox)
        Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel.Name = "GradientPanel"
        Me.GradientPanel.Size = New System.Drawing.Size(1123, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(185, 17)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "This is the title of the Wizard Page."
        Me.lblTitle.UseCompatibleTextRendering = True
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(210, 15)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page."
        Me.lblDescription.UseCompatibleTextRendering = True
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.WizardControlPage1)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(1123, 583)
        Me.WizardContainer.TabIndex = 1
        '
        'WizardControlPage1
        '
        Me.WizardControlPage1.BackEnabled = False
        Me.WizardControlPage1.BackVisible = False
        Me.WizardControlPage1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WizardControlPage1.CancelOverFinish = False
        Me.WizardControlPage1.Controls.Add(Me.KryptonPanel)
        Me.WizardControlPage1.Controls.Add(Me.ButtonLeiste)
        Me.WizardControlPage1.Description = "Erfassen Sie Koordinaten, Geographische Koordinaten oder Rasterkoordinaten."
        Me.WizardControlPage1.FullPage = False
        Me.WizardControlPage1.HelpEnabled = False
        Me.WizardControlPage1.HelpVisible = False
        Me.WizardControlPage1.LayoutName = "Card1"
        Me.WizardControlPage1.Location = New System.Drawing.Point(0, 0)
        Me.WizardControlPage1.Name = "WizardControlPage1"
        Me.WizardControlPage1.NextEnabled = False
        Me.WizardControlPage1.NextPage = Nothing
        Me.WizardControlPage1.NextVisible = False
        Me.WizardControlPage1.PreviousPage = Nothing
        Me.WizardControlPage1.Size = New System.Drawing.Size(1123, 583)
        Me.WizardControlPage1.TabIndex = 0
        Me.WizardControlPage1.Title = "Fundpunkt verorten"
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.PanelUserRaster)
        Me.KryptonPanel.Controls.Add(Me.PanelLAEARaster)
        Me.KryptonPanel.Controls.Add(Me.PanelGeoKoordinaten)
        Me.KryptonPanel.Controls.Add(Me.PanelKoordinaten)
        Me.KryptonPanel.Controls.Add(Me.PanelTK25Raster)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 27)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.KryptonPanel.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(1123, 556)
        Me.KryptonPanel.TabIndex = 3
        '
        'PanelUserRaster
        '
        Me.PanelUserRaster.Controls.Add(Me.KryptonHeaderGroup1)
        Me.PanelUserRaster.Controls.Add(Me.txtUserRasterValue)
        Me.PanelUserRaster.Controls.Add(Me.txtUserRasterFile)
        Me.PanelUserRaster.Location = New System.Drawing.Point(271, 207)
        Me.PanelUserRaster.Name = "PanelUserRaster"
        Me.PanelUserRaster.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelUserRaster.Size = New System.Drawing.Size(265, 199)
        Me.PanelUserRaster.TabIndex = 1
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(15, 66)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.optUserRasterRaster)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.optUserRasterKein)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.optUserRasterQuadrant)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cboUserRasterQuadrant)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtUserRasterRaster)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(235, 123)
        Me.KryptonHeaderGroup1.TabIndex = 10
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Feinraster"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'optUserRasterRaster
        '
        Me.optUserRasterRaster.Location = New System.Drawing.Point(16, 62)
        Me.optUserRasterRaster.Name = "optUserRasterRaster"
        Me.optUserRasterRaster.Size = New System.Drawing.Size(80, 20)
        Me.optUserRasterRaster.TabIndex = 3
        Me.optUserRasterRaster.Values.Text = "Rasterwert"
        '
        'optUserRasterKein
        '
        Me.optUserRasterKein.Checked = True
        Me.optUserRasterKein.Location = New System.Drawing.Point(16, 10)
        Me.optUserRasterKein.Name = "optUserRasterKein"
        Me.optUserRasterKein.Size = New System.Drawing.Size(102, 20)
        Me.optUserRasterKein.TabIndex = 0
        Me.optUserRasterKein.Values.Text = "kein Feinraster"
        '
        'optUserRasterQuadrant
        '
        Me.optUserRasterQuadrant.Location = New System.Drawing.Point(16, 36)
        Me.optUserRasterQuadrant.Name = "optUserRasterQuadrant"
        Me.optUserRasterQuadrant.Size = New System.Drawing.Size(74, 20)
        Me.optUserRasterQuadrant.TabIndex = 1
        Me.optUserRasterQuadrant.Values.Text = "Quadrant"
        '
        'cboUserRasterQuadrant
        '
        Me.cboUserRasterQuadrant.AllowedChars = ""
        Me.cboUserRasterQuadrant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUserRasterQuadrant.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboUserRasterQuadrant.BackGroundColor = System.Drawing.Color.Empty
        Me.cboUserRasterQuadrant.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboUserRasterQuadrant.ButtonTabStop = False
        Me.cboUserRasterQuadrant.ButtonToolTip = ""
        Me.cboUserRasterQuadrant.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboUserRasterQuadrant.Datasource = Nothing
        Me.cboUserRasterQuadrant.DisplayMember = ""
        Me.cboUserRasterQuadrant.DisplayText = ""
        Me.cboUserRasterQuadrant.EingabeToolTip = ""
        Me.cboUserRasterQuadrant.IsButtonEnabled = True
        Me.cboUserRasterQuadrant.IsButtonVisible = False
        Me.cboUserRasterQuadrant.IsCheckForDistinctValues = True
        Me.cboUserRasterQuadrant.IsCheckForListItems = True
        Me.cboUserRasterQuadrant.IsLabelBold = False
        Me.cboUserRasterQuadrant.IsLabelVisible = False
        Me.cboUserRasterQuadrant.IsMultiLine = False
        Me.cboUserRasterQuadrant.IsReadOnly = False
        Me.cboUserRasterQuadrant.IsShowActiveBackColor = False
        Me.cboUserRasterQuadrant.IsSorted = False
        Me.cboUserRasterQuadrant.Label = "Quadrant"
        Me.cboUserRasterQuadrant.LabelWidth = 85
        Me.cboUserRasterQuadrant.Location = New System.Drawing.Point(122, 35)
        Me.cboUserRasterQuadrant.Margin = New System.Windows.Forms.Padding(0)
        Me.cboUserRasterQuadrant.MaxLength = 0
        Me.cboUserRasterQuadrant.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboUserRasterQuadrant.Name = "cboUserRasterQuadrant"
        Me.cboUserRasterQuadrant.OLEDBConnection = Nothing
        Me.cboUserRasterQuadrant.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboUserRasterQuadrant.SelectOnFocus = True
        Me.cboUserRasterQuadrant.SelectSQL = ""
        Me.cboUserRasterQuadrant.Size = New System.Drawing.Size(96, 21)
        Me.cboUserRasterQuadrant.TabIndex = 2
        Me.cboUserRasterQuadrant.TextActiveBackColor = System.Drawing.Color.White
        Me.cboUserRasterQuadrant.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboUserRasterQuadrant.TextBackColor = System.Drawing.Color.White
        Me.cboUserRasterQuadrant.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboUserRasterQuadrant.UseSystemPasswortChar = False
        Me.cboUserRasterQuadrant.Value = ""
        Me.cboUserRasterQuadrant.ValueMember = ""
        '
        'txtUserRasterRaster
        '
        Me.txtUserRasterRaster.AllowedChars = "1234"
        Me.txtUserRasterRaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserRasterRaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserRasterRaster.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserRasterRaster.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtUserRasterRaster.ButtonTabStop = False
        Me.txtUserRasterRaster.ButtonToolTip = ""
        Me.txtUserRasterRaster.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtUserRasterRaster.Datasource = Nothing
        Me.txtUserRasterRaster.DisplayMember = ""
        Me.txtUserRasterRaster.DisplayText = ""
        Me.txtUserRasterRaster.EingabeToolTip = ""
        Me.txtUserRasterRaster.IsButtonEnabled = True
        Me.txtUserRasterRaster.IsButtonVisible = False
        Me.txtUserRasterRaster.IsCheckForDistinctValues = True
        Me.txtUserRasterRaster.IsCheckForListItems = False
        Me.txtUserRasterRaster.IsLabelBold = False
        Me.txtUserRasterRaster.IsLabelVisible = False
        Me.txtUserRasterRaster.IsMultiLine = False
        Me.txtUserRasterRaster.IsReadOnly = False
        Me.txtUserRasterRaster.IsShowActiveBackColor = False
        Me.txtUserRasterRaster.IsSorted = True
        Me.txtUserRasterRaster.Label = "Rasterwert"
        Me.txtUserRasterRaster.LabelWidth = 85
        Me.txtUserRasterRaster.Location = New System.Drawing.Point(122, 61)
        Me.txtUserRasterRaster.Margin = New System.Windows.Forms.Padding(0)
        Me.txtUserRasterRaster.MaxLength = 5
        Me.txtUserRasterRaster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserRasterRaster.Name = "txtUserRasterRaster"
        Me.txtUserRasterRaster.OLEDBConnection = Nothing
        Me.txtUserRasterRaster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserRasterRaster.SelectOnFocus = True
        Me.txtUserRasterRaster.SelectSQL = ""
        Me.txtUserRasterRaster.Size = New System.Drawing.Size(96, 21)
        Me.txtUserRasterRaster.TabIndex = 4
        Me.txtUserRasterRaster.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserRasterRaster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserRasterRaster.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtUserRasterRaster.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtUserRasterRaster.UseSystemPasswortChar = False
        Me.txtUserRasterRaster.Value = ""
        Me.txtUserRasterRaster.ValueMember = ""
        '
        'txtUserRasterValue
        '
        Me.txtUserRasterValue.AllowedChars = "1234567890"
        Me.txtUserRasterValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserRasterValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserRasterValue.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserRasterValue.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtUserRasterValue.ButtonTabStop = False
        Me.txtUserRasterValue.ButtonToolTip = ""
        Me.txtUserRasterValue.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtUserRasterValue.Datasource = Nothing
        Me.txtUserRasterValue.DisplayMember = ""
        Me.txtUserRasterValue.DisplayText = ""
        Me.txtUserRasterValue.EingabeToolTip = ""
        Me.txtUserRasterValue.IsButtonEnabled = True
        Me.txtUserRasterValue.IsButtonVisible = False
        Me.txtUserRasterValue.IsCheckForDistinctValues = True
        Me.txtUserRasterValue.IsCheckForListItems = False
        Me.txtUserRasterValue.IsLabelBold = False
        Me.txtUserRasterValue.IsLabelVisible = True
        Me.txtUserRasterValue.IsMultiLine = False
        Me.txtUserRasterValue.IsReadOnly = False
        Me.txtUserRasterValue.IsShowActiveBackColor = False
        Me.txtUserRasterValue.IsSorted = True
        Me.txtUserRasterValue.Label = "Raster Element"
        Me.txtUserRasterValue.LabelWidth = 120
        Me.txtUserRasterValue.Location = New System.Drawing.Point(10, 37)
        Me.txtUserRasterValue.Margin = New System.Windows.Forms.Padding(1)
        Me.txtUserRasterValue.MaxLength = 0
        Me.txtUserRasterValue.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserRasterValue.Name = "txtUserRasterValue"
        Me.txtUserRasterValue.OLEDBConnection = Nothing
        Me.txtUserRasterValue.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserRasterValue.SelectOnFocus = True
        Me.txtUserRasterValue.SelectSQL = ""
        Me.txtUserRasterValue.Size = New System.Drawing.Size(240, 21)
        Me.txtUserRasterValue.TabIndex = 1
        Me.txtUserRasterValue.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserRasterValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserRasterValue.TextBackColor = System.Drawing.Color.White
        Me.txtUserRasterValue.Type = CType(2, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtUserRasterValue.UseSystemPasswortChar = False
        Me.txtUserRasterValue.Value = ""
        Me.txtUserRasterValue.ValueMember = ""
        '
        'txtUserRasterFile
        '
        Me.txtUserRasterFile.AllowedChars = ""
        Me.txtUserRasterFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserRasterFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserRasterFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserRasterFile.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtUserRasterFile.ButtonTabStop = False
        Me.txtUserRasterFile.ButtonToolTip = ""
        Me.txtUserRasterFile.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtUserRasterFile.Datasource = Nothing
        Me.txtUserRasterFile.DisplayMember = ""
        Me.txtUserRasterFile.DisplayText = ""
        Me.txtUserRasterFile.EingabeToolTip = ""
        Me.txtUserRasterFile.IsButtonEnabled = True
        Me.txtUserRasterFile.IsButtonVisible = True
        Me.txtUserRasterFile.IsCheckForDistinctValues = True
        Me.txtUserRasterFile.IsCheckForListItems = False
        Me.txtUserRasterFile.IsLabelBold = False
        Me.txtUserRasterFile.IsLabelVisible = True
        Me.txtUserRasterFile.IsMultiLine = False
        Me.txtUserRasterFile.IsReadOnly = True
        Me.txtUserRasterFile.IsShowActiveBackColor = False
        Me.txtUserRasterFile.IsSorted = True
        Me.txtUserRasterFile.Label = "Raster Datei"
        Me.txtUserRasterFile.LabelWidth = 120
        Me.txtUserRasterFile.Location = New System.Drawing.Point(10, 10)
        Me.txtUserRasterFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtUserRasterFile.MaxLength = 4
        Me.txtUserRasterFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserRasterFile.Name = "txtUserRasterFile"
        Me.txtUserRasterFile.OLEDBConnection = Nothing
        Me.txtUserRasterFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserRasterFile.SelectOnFocus = True
        Me.txtUserRasterFile.SelectSQL = ""
        Me.txtUserRasterFile.Size = New System.Drawing.Size(240, 21)
        Me.txtUserRasterFile.TabIndex = 0
        Me.txtUserRasterFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserRasterFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserRasterFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtUserRasterFile.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtUserRasterFile.UseSystemPasswortChar = False
        Me.txtUserRasterFile.Value = ""
        Me.txtUserRasterFile.ValueMember = ""
        '
        'PanelLAEARaster
        '
        Me.PanelLAEARaster.Controls.Add(Me.KryptonHeaderGroup2)
        Me.PanelLAEARaster.Controls.Add(Me.txtLAEAValue)
        Me.PanelLAEARaster.Location = New System.Drawing.Point(12, 206)
        Me.PanelLAEARaster.Name = "PanelLAEARaster"
        Me.PanelLAEARaster.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelLAEARaster.Size = New System.Drawing.Size(251, 200)
        Me.PanelLAEARaster.TabIndex = 1
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(15, 37)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optLAEARasterRaster)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optLAEARasterKein)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.optLAEARasterQuadrant)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.cboLAEAQuadrant)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtLAEARaster)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(221, 153)
        Me.KryptonHeaderGroup2.TabIndex = 11
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Feinraster"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'optLAEARasterRaster
        '
        Me.optLAEARasterRaster.Location = New System.Drawing.Point(16, 62)
        Me.optLAEARasterRaster.Name = "optLAEARasterRaster"
        Me.optLAEARasterRaster.Size = New System.Drawing.Size(80, 20)
        Me.optLAEARasterRaster.TabIndex = 3
        Me.optLAEARasterRaster.Values.Text = "Rasterwert"
        '
        'optLAEARasterKein
        '
        Me.optLAEARasterKein.Checked = True
        Me.optLAEARasterKein.Location = New System.Drawing.Point(16, 10)
        Me.optLAEARasterKein.Name = "optLAEARasterKein"
        Me.optLAEARasterKein.Size = New System.Drawing.Size(102, 20)
        Me.optLAEARasterKein.TabIndex = 0
        Me.optLAEARasterKein.Values.Text = "kein Feinraster"
        '
        'optLAEARasterQuadrant
        '
        Me.optLAEARasterQuadrant.Location = New System.Drawing.Point(16, 36)
        Me.optLAEARasterQuadrant.Name = "optLAEARasterQuadrant"
        Me.optLAEARasterQuadrant.Size = New System.Drawing.Size(74, 20)
        Me.optLAEARasterQuadrant.TabIndex = 1
        Me.optLAEARasterQuadrant.Values.Text = "Quadrant"
        '
        'cboLAEAQuadrant
        '
        Me.cboLAEAQuadrant.AllowedChars = ""
        Me.cboLAEAQuadrant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLAEAQuadrant.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLAEAQuadrant.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLAEAQuadrant.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboLAEAQuadrant.ButtonTabStop = False
        Me.cboLAEAQuadrant.ButtonToolTip = ""
        Me.cboLAEAQuadrant.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboLAEAQuadrant.Datasource = Nothing
        Me.cboLAEAQuadrant.DisplayMember = ""
        Me.cboLAEAQuadrant.DisplayText = ""
        Me.cboLAEAQuadrant.EingabeToolTip = ""
        Me.cboLAEAQuadrant.IsButtonEnabled = True
        Me.cboLAEAQuadrant.IsButtonVisible = False
        Me.cboLAEAQuadrant.IsCheckForDistinctValues = True
        Me.cboLAEAQuadrant.IsCheckForListItems = True
        Me.cboLAEAQuadrant.IsLabelBold = False
        Me.cboLAEAQuadrant.IsLabelVisible = False
        Me.cboLAEAQuadrant.IsMultiLine = False
        Me.cboLAEAQuadrant.IsReadOnly = False
        Me.cboLAEAQuadrant.IsShowActiveBackColor = False
        Me.cboLAEAQuadrant.IsSorted = False
        Me.cboLAEAQuadrant.Label = "Quadrant"
        Me.cboLAEAQuadrant.LabelWidth = 85
        Me.cboLAEAQuadrant.Location = New System.Drawing.Point(123, 35)
        Me.cboLAEAQuadrant.Margin = New System.Windows.Forms.Padding(1)
        Me.cboLAEAQuadrant.MaxLength = 0
        Me.cboLAEAQuadrant.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLAEAQuadrant.Name = "cboLAEAQuadrant"
        Me.cboLAEAQuadrant.OLEDBConnection = Nothing
        Me.cboLAEAQuadrant.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLAEAQuadrant.SelectOnFocus = True
        Me.cboLAEAQuadrant.SelectSQL = ""
        Me.cboLAEAQuadrant.Size = New System.Drawing.Size(81, 21)
        Me.cboLAEAQuadrant.TabIndex = 2
        Me.cboLAEAQuadrant.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLAEAQuadrant.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLAEAQuadrant.TextBackColor = System.Drawing.Color.White
        Me.cboLAEAQuadrant.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboLAEAQuadrant.UseSystemPasswortChar = False
        Me.cboLAEAQuadrant.Value = ""
        Me.cboLAEAQuadrant.ValueMember = ""
        '
        'txtLAEARaster
        '
        Me.txtLAEARaster.AllowedChars = "1234"
        Me.txtLAEARaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLAEARaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLAEARaster.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLAEARaster.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtLAEARaster.ButtonTabStop = False
        Me.txtLAEARaster.ButtonToolTip = ""
        Me.txtLAEARaster.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtLAEARaster.Datasource = Nothing
        Me.txtLAEARaster.DisplayMember = ""
        Me.txtLAEARaster.DisplayText = ""
        Me.txtLAEARaster.EingabeToolTip = ""
        Me.txtLAEARaster.IsButtonEnabled = True
        Me.txtLAEARaster.IsButtonVisible = False
        Me.txtLAEARaster.IsCheckForDistinctValues = True
        Me.txtLAEARaster.IsCheckForListItems = False
        Me.txtLAEARaster.IsLabelBold = False
        Me.txtLAEARaster.IsLabelVisible = False
        Me.txtLAEARaster.IsMultiLine = False
        Me.txtLAEARaster.IsReadOnly = False
        Me.txtLAEARaster.IsShowActiveBackColor = False
        Me.txtLAEARaster.IsSorted = True
        Me.txtLAEARaster.Label = "Rasterwert"
        Me.txtLAEARaster.LabelWidth = 85
        Me.txtLAEARaster.Location = New System.Drawing.Point(123, 61)
        Me.txtLAEARaster.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLAEARaster.MaxLength = 5
        Me.txtLAEARaster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLAEARaster.Name = "txtLAEARaster"
        Me.txtLAEARaster.OLEDBConnection = Nothing
        Me.txtLAEARaster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLAEARaster.SelectOnFocus = True
        Me.txtLAEARaster.SelectSQL = ""
        Me.txtLAEARaster.Size = New System.Drawing.Size(81, 21)
        Me.txtLAEARaster.TabIndex = 4
        Me.txtLAEARaster.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLAEARaster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLAEARaster.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLAEARaster.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtLAEARaster.UseSystemPasswortChar = False
        Me.txtLAEARaster.Value = ""
        Me.txtLAEARaster.ValueMember = ""
        '
        'txtLAEAValue
        '
        Me.txtLAEAValue.AllowedChars = "1234567890"
        Me.txtLAEAValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLAEAValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLAEAValue.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLAEAValue.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtLAEAValue.ButtonTabStop = False
        Me.txtLAEAValue.ButtonToolTip = "LAEA Raster anzeigen"
        Me.txtLAEAValue.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtLAEAValue.Datasource = Nothing
        Me.txtLAEAValue.DisplayMember = ""
        Me.txtLAEAValue.DisplayText = ""
        Me.txtLAEAValue.EingabeToolTip = ""
        Me.txtLAEAValue.IsButtonEnabled = True
        Me.txtLAEAValue.IsButtonVisible = True
        Me.txtLAEAValue.IsCheckForDistinctValues = True
        Me.txtLAEAValue.IsCheckForListItems = False
        Me.txtLAEAValue.IsLabelBold = False
        Me.txtLAEAValue.IsLabelVisible = True
        Me.txtLAEAValue.IsMultiLine = False
        Me.txtLAEAValue.IsReadOnly = False
        Me.txtLAEAValue.IsShowActiveBackColor = False
        Me.txtLAEAValue.IsSorted = True
        Me.txtLAEAValue.Label = "LAEA Raster"
        Me.txtLAEAValue.LabelWidth = 120
        Me.txtLAEAValue.Location = New System.Drawing.Point(10, 10)
        Me.txtLAEAValue.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLAEAValue.MaxLength = 8
        Me.txtLAEAValue.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLAEAValue.Name = "txtLAEAValue"
        Me.txtLAEAValue.OLEDBConnection = Nothing
        Me.txtLAEAValue.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLAEAValue.SelectOnFocus = True
        Me.txtLAEAValue.SelectSQL = ""
        Me.txtLAEAValue.Size = New System.Drawing.Size(226, 21)
        Me.txtLAEAValue.TabIndex = 0
        Me.txtLAEAValue.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLAEAValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLAEAValue.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLAEAValue.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtLAEAValue.UseSystemPasswortChar = False
        Me.txtLAEAValue.Value = ""
        Me.txtLAEAValue.ValueMember = ""
        '
        'PanelGeoKoordinaten
        '
        Me.PanelGeoKoordinaten.Controls.Add(Me.cmdInsertCoordsFromClipboard)
        Me.PanelGeoKoordinaten.Controls.Add(Me.KryptonLabel3)
        Me.PanelGeoKoordinaten.Controls.Add(Me.lblBreite)
        Me.PanelGeoKoordinaten.Controls.Add(Me.txtLaenge)
        Me.PanelGeoKoordinaten.Controls.Add(Me.txtBreite)
        Me.PanelGeoKoordinaten.Controls.Add(Me.cboEingabeTyp)
        Me.PanelGeoKoordinaten.Controls.Add(Me.cboEPSG2)
        Me.PanelGeoKoordinaten.Location = New System.Drawing.Point(542, 6)
        Me.PanelGeoKoordinaten.Name = "PanelGeoKoordinaten"
        Me.PanelGeoKoordinaten.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelGeoKoordinaten.Size = New System.Drawing.Size(552, 289)
        Me.PanelGeoKoordinaten.TabIndex = 1
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(12, 90)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(83, 20)
        Me.KryptonLabel3.TabIndex = 17
        Me.KryptonLabel3.Values.Text = "Geogr. Länge"
        '
        'lblBreite
        '
        Me.lblBreite.Location = New System.Drawing.Point(12, 64)
        Me.lblBreite.Name = "lblBreite"
        Me.lblBreite.Size = New System.Drawing.Size(82, 20)
        Me.lblBreite.TabIndex = 16
        Me.lblBreite.Values.Text = "Geogr. Breite"
        '
        'txtLaenge
        '
        Me.txtLaenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLaenge.Location = New System.Drawing.Point(130, 90)
        Me.txtLaenge.Mask = "000 ° 00 . 000000"
        Me.txtLaenge.Name = "txtLaenge"
        Me.txtLaenge.Size = New System.Drawing.Size(406, 20)
        Me.txtLaenge.TabIndex = 3
        Me.txtLaenge.Text = "    °    , "
        '
        'txtBreite
        '
        Me.txtBreite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBreite.Location = New System.Drawing.Point(130, 64)
        Me.txtBreite.Mask = "000 ° 00 ' 00 ''"
        Me.txtBreite.Name = "txtBreite"
        Me.txtBreite.Size = New System.Drawing.Size(406, 20)
        Me.txtBreite.TabIndex = 2
        Me.txtBreite.Text = "    °    '    ''"
        '
        'cboEingabeTyp
        '
        Me.cboEingabeTyp.AllowedChars = ""
        Me.cboEingabeTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEingabeTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEingabeTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboEingabeTyp.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboEingabeTyp.ButtonTabStop = False
        Me.cboEingabeTyp.ButtonToolTip = ""
        Me.cboEingabeTyp.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboEingabeTyp.Datasource = Nothing
        Me.cboEingabeTyp.DisplayMember = ""
        Me.cboEingabeTyp.DisplayText = ""
        Me.cboEingabeTyp.EingabeToolTip = ""
        Me.cboEingabeTyp.IsButtonEnabled = True
        Me.cboEingabeTyp.IsButtonVisible = False
        Me.cboEingabeTyp.IsCheckForDistinctValues = True
        Me.cboEingabeTyp.IsCheckForListItems = False
        Me.cboEingabeTyp.IsLabelBold = False
        Me.cboEingabeTyp.IsLabelVisible = True
        Me.cboEingabeTyp.IsMultiLine = False
        Me.cboEingabeTyp.IsReadOnly = False
        Me.cboEingabeTyp.IsShowActiveBackColor = False
        Me.cboEingabeTyp.IsSorted = True
        Me.cboEingabeTyp.Label = "Eingabe-Modus"
        Me.cboEingabeTyp.LabelWidth = 120
        Me.cboEingabeTyp.Location = New System.Drawing.Point(10, 37)
        Me.cboEingabeTyp.Margin = New System.Windows.Forms.Padding(1)
        Me.cboEingabeTyp.MaxLength = 0
        Me.cboEingabeTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboEingabeTyp.Name = "cboEingabeTyp"
        Me.cboEingabeTyp.OLEDBConnection = Nothing
        Me.cboEingabeTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboEingabeTyp.SelectOnFocus = True
        Me.cboEingabeTyp.SelectSQL = ""
        Me.cboEingabeTyp.Size = New System.Drawing.Size(527, 21)
        Me.cboEingabeTyp.TabIndex = 1
        Me.cboEingabeTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEingabeTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboEingabeTyp.TextBackColor = System.Drawing.Color.White
        Me.cboEingabeTyp.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboEingabeTyp.UseSystemPasswortChar = False
        Me.cboEingabeTyp.Value = ""
        Me.cboEingabeTyp.ValueMember = ""
        '
        'cboEPSG2
        '
        Me.cboEPSG2.AllowedSystems = "4326,4314,4258,4178"
        Me.cboEPSG2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG2.EPSG = CType(4326, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        Me.cboEPSG2.IsLabelBold = False
        Me.cboEPSG2.IsLabelVisible = True
        Me.cboEPSG2.Label = "Referenzsystem"
        Me.cboEPSG2.LabelWidth = 120
        Me.cboEPSG2.Location = New System.Drawing.Point(10, 10)
        Me.cboEPSG2.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSG2.Name = "cboEPSG2"
        Me.cboEPSG2.NotAllowedSystems = ""
        Me.cboEPSG2.Size = New System.Drawing.Size(527, 21)
        Me.cboEPSG2.TabIndex = 0
        '
        'PanelKoordinaten
        '
        Me.PanelKoordinaten.Controls.Add(Me.cboEPSG1)
        Me.PanelKoordinaten.Controls.Add(Me.txtHochwert)
        Me.PanelKoordinaten.Controls.Add(Me.txtRechtswert)
        Me.PanelKoordinaten.Location = New System.Drawing.Point(12, 412)
        Me.PanelKoordinaten.Name = "PanelKoordinaten"
        Me.PanelKoordinaten.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelKoordinaten.Size = New System.Drawing.Size(524, 141)
        Me.PanelKoordinaten.TabIndex = 1
        '
        'cmdInsertCoordsFromClipboard
        '
        Me.cmdInsertCoordsFromClipboard.Location = New System.Drawing.Point(130, 116)
        Me.cmdInsertCoordsFromClipboard.Name = "cmdInsertCoordsFromClipboard"
        Me.cmdInsertCoordsFromClipboard.Size = New System.Drawing.Size(258, 25)
        Me.cmdInsertCoordsFromClipboard.TabIndex = 4
        Me.cmdInsertCoordsFromClipboard.Values.Text = "Koordinaten aus Zwischenablage einfügen"
        '
        'cboEPSG1
        '
        Me.cboEPSG1.AllowedSystems = ""
        Me.cboEPSG1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG1.EPSG = CType(31468, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
        Me.cboEPSG1.IsLabelBold = False
        Me.cboEPSG1.IsLabelVisible = True
        Me.cboEPSG1.Label = "Referenzsystem"
        Me.cboEPSG1.LabelWidth = 120
        Me.cboEPSG1.Location = New System.Drawing.Point(10, 10)
        Me.cboEPSG1.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSG1.Name = "cboEPSG1"
        Me.cboEPSG1.NotAllowedSystems = ""
        Me.cboEPSG1.Size = New System.Drawing.Size(499, 21)
        Me.cboEPSG1.TabIndex = 0
        '
        'txtHochwert
        '
        Me.txtHochwert.AllowedChars = "0123456789,."
        Me.txtHochwert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHochwert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHochwert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHochwert.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtHochwert.ButtonTabStop = False
        Me.txtHochwert.ButtonToolTip = ""
        Me.txtHochwert.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtHochwert.Datasource = Nothing
        Me.txtHochwert.DisplayMember = ""
        Me.txtHochwert.DisplayText = ""
        Me.txtHochwert.EingabeToolTip = ""
        Me.txtHochwert.IsButtonEnabled = True
        Me.txtHochwert.IsButtonVisible = False
        Me.txtHochwert.IsCheckForDistinctValues = True
        Me.txtHochwert.IsCheckForListItems = False
        Me.txtHochwert.IsLabelBold = False
        Me.txtHochwert.IsLabelVisible = True
        Me.txtHochwert.IsMultiLine = False
        Me.txtHochwert.IsReadOnly = False
        Me.txtHochwert.IsShowActiveBackColor = False
        Me.txtHochwert.IsSorted = True
        Me.txtHochwert.Label = "Hochwert"
        Me.txtHochwert.LabelWidth = 120
        Me.txtHochwert.Location = New System.Drawing.Point(10, 64)
        Me.txtHochwert.Margin = New System.Windows.Forms.Padding(1)
        Me.txtHochwert.MaxLength = 32767
        Me.txtHochwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHochwert.Name = "txtHochwert"
        Me.txtHochwert.OLEDBConnection = Nothing
        Me.txtHochwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHochwert.SelectOnFocus = True
        Me.txtHochwert.SelectSQL = ""
        Me.txtHochwert.Size = New System.Drawing.Size(499, 21)
        Me.txtHochwert.TabIndex = 2
        Me.txtHochwert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHochwert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHochwert.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtHochwert.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtHochwert.UseSystemPasswortChar = False
        Me.txtHochwert.Value = ""
        Me.txtHochwert.ValueMember = ""
        '
        'txtRechtswert
        '
        Me.txtRechtswert.AllowedChars = "0123456789,."
        Me.txtRechtswert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRechtswert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRechtswert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRechtswert.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtRechtswert.ButtonTabStop = False
        Me.txtRechtswert.ButtonToolTip = ""
        Me.txtRechtswert.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtRechtswert.Datasource = Nothing
        Me.txtRechtswert.DisplayMember = ""
        Me.txtRechtswert.DisplayText = ""
        Me.txtRechtswert.EingabeToolTip = ""
        Me.txtRechtswert.IsButtonEnabled = True
        Me.txtRechtswert.IsButtonVisible = False
        Me.txtRechtswert.IsCheckForDistinctValues = True
        Me.txtRechtswert.IsCheckForListItems = False
        Me.txtRechtswert.IsLabelBold = False
        Me.txtRechtswert.IsLabelVisible = True
        Me.txtRechtswert.IsMultiLine = False
        Me.txtRechtswert.IsReadOnly = False
        Me.txtRechtswert.IsShowActiveBackColor = False
        Me.txtRechtswert.IsSorted = True
        Me.txtRechtswert.Label = "Rechtswert"
        Me.txtRechtswert.LabelWidth = 120
        Me.txtRechtswert.Location = New System.Drawing.Point(10, 37)
        Me.txtRechtswert.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRechtswert.MaxLength = 32767
        Me.txtRechtswert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRechtswert.Name = "txtRechtswert"
        Me.txtRechtswert.OLEDBConnection = Nothing
        Me.txtRechtswert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRechtswert.SelectOnFocus = True
        Me.txtRechtswert.SelectSQL = ""
        Me.txtRechtswert.Size = New System.Drawing.Size(499, 21)
        Me.txtRechtswert.TabIndex = 1
        Me.txtRechtswert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRechtswert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRechtswert.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRechtswert.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtRechtswert.UseSystemPasswortChar = False
        Me.txtRechtswert.Value = ""
        Me.txtRechtswert.ValueMember = ""
        '
        'PanelTK25Raster
        '
        Me.PanelTK25Raster.Controls.Add(Me.HeaderGroupFeinraster1)
        Me.PanelTK25Raster.Controls.Add(Me.txtTK25MTB)
        Me.PanelTK25Raster.Location = New System.Drawing.Point(12, 6)
        Me.PanelTK25Raster.Name = "PanelTK25Raster"
        Me.PanelTK25Raster.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelTK25Raster.Size = New System.Drawing.Size(524, 194)
        Me.PanelTK25Raster.TabIndex = 0
        '
        'HeaderGroupFeinraster1
        '
        Me.HeaderGroupFeinraster1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderGroupFeinraster1.HeaderStylePrimary = CType(1, ComponentFactory.Krypton.Toolkit.HeaderStyle)
        Me.HeaderGroupFeinraster1.HeaderVisibleSecondary = False
        Me.HeaderGroupFeinraster1.Location = New System.Drawing.Point(15, 37)
        Me.HeaderGroupFeinraster1.Name = "HeaderGroupFeinraster1"
        '
        'HeaderGroupFeinraster1.Panel
        '
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.optTK25RasterKein)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.optTK25RasterQuadrant)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.txtTK25Raster)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.cboTK25MinutenRaster)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.cboTK25MTBQ)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.optTK25RasterMinutenraster)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.optTK25RasterRaster)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.cboTK25MinutenrasterMTBQ)
        Me.HeaderGroupFeinraster1.Panel.Controls.Add(Me.cboTK25MinutenRasterModus)
        Me.HeaderGroupFeinraster1.Size = New System.Drawing.Size(494, 147)
        Me.HeaderGroupFeinraster1.TabIndex = 9
        Me.HeaderGroupFeinraster1.ValuesPrimary.Heading = "Feinraster"
        Me.HeaderGroupFeinraster1.ValuesPrimary.Image = Nothing
        '
        'optTK25RasterKein
        '
        Me.optTK25RasterKein.Checked = True
        Me.optTK25RasterKein.Location = New System.Drawing.Point(16, 10)
        Me.optTK25RasterKein.Name = "optTK25RasterKein"
        Me.optTK25RasterKein.Size = New System.Drawing.Size(102, 20)
        Me.optTK25RasterKein.TabIndex = 0
        Me.optTK25RasterKein.Values.Text = "kein Feinraster"
        '
        'optTK25RasterQuadrant
        '
        Me.optTK25RasterQuadrant.Location = New System.Drawing.Point(16, 36)
        Me.optTK25RasterQuadrant.Name = "optTK25RasterQuadrant"
        Me.optTK25RasterQuadrant.Size = New System.Drawing.Size(74, 20)
        Me.optTK25RasterQuadrant.TabIndex = 1
        Me.optTK25RasterQuadrant.Values.Text = "Quadrant"
        '
        'txtTK25Raster
        '
        Me.txtTK25Raster.AllowedChars = "1234"
        Me.txtTK25Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTK25Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTK25Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTK25Raster.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtTK25Raster.ButtonTabStop = False
        Me.txtTK25Raster.ButtonToolTip = ""
        Me.txtTK25Raster.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtTK25Raster.Datasource = Nothing
        Me.txtTK25Raster.DisplayMember = ""
        Me.txtTK25Raster.DisplayText = ""
        Me.txtTK25Raster.EingabeToolTip = ""
        Me.txtTK25Raster.IsButtonEnabled = True
        Me.txtTK25Raster.IsButtonVisible = False
        Me.txtTK25Raster.IsCheckForDistinctValues = True
        Me.txtTK25Raster.IsCheckForListItems = False
        Me.txtTK25Raster.IsLabelBold = False
        Me.txtTK25Raster.IsLabelVisible = False
        Me.txtTK25Raster.IsMultiLine = False
        Me.txtTK25Raster.IsReadOnly = False
        Me.txtTK25Raster.IsShowActiveBackColor = False
        Me.txtTK25Raster.IsSorted = True
        Me.txtTK25Raster.Label = "Rasterwert"
        Me.txtTK25Raster.LabelWidth = 85
        Me.txtTK25Raster.Location = New System.Drawing.Point(123, 61)
        Me.txtTK25Raster.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTK25Raster.MaxLength = 5
        Me.txtTK25Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTK25Raster.Name = "txtTK25Raster"
        Me.txtTK25Raster.OLEDBConnection = Nothing
        Me.txtTK25Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTK25Raster.SelectOnFocus = True
        Me.txtTK25Raster.SelectSQL = ""
        Me.txtTK25Raster.Size = New System.Drawing.Size(354, 21)
        Me.txtTK25Raster.TabIndex = 4
        Me.txtTK25Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTK25Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTK25Raster.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTK25Raster.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtTK25Raster.UseSystemPasswortChar = False
        Me.txtTK25Raster.Value = ""
        Me.txtTK25Raster.ValueMember = ""
        '
        'cboTK25MinutenRaster
        '
        Me.cboTK25MinutenRaster.AllowedChars = ""
        Me.cboTK25MinutenRaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTK25MinutenRaster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTK25MinutenRaster.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboTK25MinutenRaster.ButtonTabStop = False
        Me.cboTK25MinutenRaster.ButtonToolTip = ""
        Me.cboTK25MinutenRaster.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboTK25MinutenRaster.Datasource = Nothing
        Me.cboTK25MinutenRaster.DisplayMember = ""
        Me.cboTK25MinutenRaster.DisplayText = ""
        Me.cboTK25MinutenRaster.EingabeToolTip = ""
        Me.cboTK25MinutenRaster.IsButtonEnabled = True
        Me.cboTK25MinutenRaster.IsButtonVisible = False
        Me.cboTK25MinutenRaster.IsCheckForDistinctValues = True
        Me.cboTK25MinutenRaster.IsCheckForListItems = True
        Me.cboTK25MinutenRaster.IsLabelBold = False
        Me.cboTK25MinutenRaster.IsLabelVisible = False
        Me.cboTK25MinutenRaster.IsMultiLine = False
        Me.cboTK25MinutenRaster.IsReadOnly = False
        Me.cboTK25MinutenRaster.IsShowActiveBackColor = False
        Me.cboTK25MinutenRaster.IsSorted = False
        Me.cboTK25MinutenRaster.Label = "Minutenraster"
        Me.cboTK25MinutenRaster.LabelWidth = 85
        Me.cboTK25MinutenRaster.Location = New System.Drawing.Point(243, 87)
        Me.cboTK25MinutenRaster.Margin = New System.Windows.Forms.Padding(1)
        Me.cboTK25MinutenRaster.MaxLength = 0
        Me.cboTK25MinutenRaster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTK25MinutenRaster.Name = "cboTK25MinutenRaster"
        Me.cboTK25MinutenRaster.OLEDBConnection = Nothing
        Me.cboTK25MinutenRaster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTK25MinutenRaster.SelectOnFocus = True
        Me.cboTK25MinutenRaster.SelectSQL = ""
        Me.cboTK25MinutenRaster.Size = New System.Drawing.Size(119, 21)
        Me.cboTK25MinutenRaster.TabIndex = 7
        Me.cboTK25MinutenRaster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTK25MinutenRaster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTK25MinutenRaster.TextBackColor = System.Drawing.Color.White
        Me.cboTK25MinutenRaster.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboTK25MinutenRaster.UseSystemPasswortChar = False
        Me.cboTK25MinutenRaster.Value = ""
        Me.cboTK25MinutenRaster.ValueMember = ""
        '
        'cboTK25MTBQ
        '
        Me.cboTK25MTBQ.AllowedChars = ""
        Me.cboTK25MTBQ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTK25MTBQ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTK25MTBQ.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTK25MTBQ.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboTK25MTBQ.ButtonTabStop = False
        Me.cboTK25MTBQ.ButtonToolTip = ""
        Me.cboTK25MTBQ.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboTK25MTBQ.Datasource = Nothing
        Me.cboTK25MTBQ.DisplayMember = ""
        Me.cboTK25MTBQ.DisplayText = ""
        Me.cboTK25MTBQ.EingabeToolTip = ""
        Me.cboTK25MTBQ.IsButtonEnabled = True
        Me.cboTK25MTBQ.IsButtonVisible = False
        Me.cboTK25MTBQ.IsCheckForDistinctValues = True
        Me.cboTK25MTBQ.IsCheckForListItems = True
        Me.cboTK25MTBQ.IsLabelBold = False
        Me.cboTK25MTBQ.IsLabelVisible = False
        Me.cboTK25MTBQ.IsMultiLine = False
        Me.cboTK25MTBQ.IsReadOnly = False
        Me.cboTK25MTBQ.IsShowActiveBackColor = False
        Me.cboTK25MTBQ.IsSorted = False
        Me.cboTK25MTBQ.Label = "Quadrant"
        Me.cboTK25MTBQ.LabelWidth = 85
        Me.cboTK25MTBQ.Location = New System.Drawing.Point(123, 35)
        Me.cboTK25MTBQ.Margin = New System.Windows.Forms.Padding(1)
        Me.cboTK25MTBQ.MaxLength = 0
        Me.cboTK25MTBQ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTK25MTBQ.Name = "cboTK25MTBQ"
        Me.cboTK25MTBQ.OLEDBConnection = Nothing
        Me.cboTK25MTBQ.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTK25MTBQ.SelectOnFocus = True
        Me.cboTK25MTBQ.SelectSQL = ""
        Me.cboTK25MTBQ.Size = New System.Drawing.Size(354, 21)
        Me.cboTK25MTBQ.TabIndex = 2
        Me.cboTK25MTBQ.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTK25MTBQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTK25MTBQ.TextBackColor = System.Drawing.Color.White
        Me.cboTK25MTBQ.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboTK25MTBQ.UseSystemPasswortChar = False
        Me.cboTK25MTBQ.Value = ""
        Me.cboTK25MTBQ.ValueMember = ""
        '
        'optTK25RasterMinutenraster
        '
        Me.optTK25RasterMinutenraster.Location = New System.Drawing.Point(16, 88)
        Me.optTK25RasterMinutenraster.Name = "optTK25RasterMinutenraster"
        Me.optTK25RasterMinutenraster.Size = New System.Drawing.Size(99, 20)
        Me.optTK25RasterMinutenraster.TabIndex = 5
        Me.optTK25RasterMinutenraster.Values.Text = "Minutenraster"
        '
        'optTK25RasterRaster
        '
        Me.optTK25RasterRaster.Location = New System.Drawing.Point(16, 62)
        Me.optTK25RasterRaster.Name = "optTK25RasterRaster"
        Me.optTK25RasterRaster.Size = New System.Drawing.Size(80, 20)
        Me.optTK25RasterRaster.TabIndex = 3
        Me.optTK25RasterRaster.Values.Text = "Rasterwert"
        '
        'cboTK25MinutenrasterMTBQ
        '
        Me.cboTK25MinutenrasterMTBQ.AllowedChars = ""
        Me.cboTK25MinutenrasterMTBQ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTK25MinutenrasterMTBQ.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTK25MinutenrasterMTBQ.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboTK25MinutenrasterMTBQ.ButtonTabStop = False
        Me.cboTK25MinutenrasterMTBQ.ButtonToolTip = ""
        Me.cboTK25MinutenrasterMTBQ.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboTK25MinutenrasterMTBQ.Datasource = Nothing
        Me.cboTK25MinutenrasterMTBQ.DisplayMember = ""
        Me.cboTK25MinutenrasterMTBQ.DisplayText = ""
        Me.cboTK25MinutenrasterMTBQ.EingabeToolTip = ""
        Me.cboTK25MinutenrasterMTBQ.IsButtonEnabled = True
        Me.cboTK25MinutenrasterMTBQ.IsButtonVisible = False
        Me.cboTK25MinutenrasterMTBQ.IsCheckForDistinctValues = True
        Me.cboTK25MinutenrasterMTBQ.IsCheckForListItems = True
        Me.cboTK25MinutenrasterMTBQ.IsLabelBold = False
        Me.cboTK25MinutenrasterMTBQ.IsLabelVisible = False
        Me.cboTK25MinutenrasterMTBQ.IsMultiLine = False
        Me.cboTK25MinutenrasterMTBQ.IsReadOnly = False
        Me.cboTK25MinutenrasterMTBQ.IsShowActiveBackColor = False
        Me.cboTK25MinutenrasterMTBQ.IsSorted = False
        Me.cboTK25MinutenrasterMTBQ.Label = "Quadrant"
        Me.cboTK25MinutenrasterMTBQ.LabelWidth = 85
        Me.cboTK25MinutenrasterMTBQ.Location = New System.Drawing.Point(123, 87)
        Me.cboTK25MinutenrasterMTBQ.Margin = New System.Windows.Forms.Padding(1)
        Me.cboTK25MinutenrasterMTBQ.MaxLength = 0
        Me.cboTK25MinutenrasterMTBQ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTK25MinutenrasterMTBQ.Name = "cboTK25MinutenrasterMTBQ"
        Me.cboTK25MinutenrasterMTBQ.OLEDBConnection = Nothing
        Me.cboTK25MinutenrasterMTBQ.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTK25MinutenrasterMTBQ.SelectOnFocus = True
        Me.cboTK25MinutenrasterMTBQ.SelectSQL = ""
        Me.cboTK25MinutenrasterMTBQ.Size = New System.Drawing.Size(118, 21)
        Me.cboTK25MinutenrasterMTBQ.TabIndex = 6
        Me.cboTK25MinutenrasterMTBQ.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTK25MinutenrasterMTBQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTK25MinutenrasterMTBQ.TextBackColor = System.Drawing.Color.White
        Me.cboTK25MinutenrasterMTBQ.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboTK25MinutenrasterMTBQ.UseSystemPasswortChar = False
        Me.cboTK25MinutenrasterMTBQ.Value = ""
        Me.cboTK25MinutenrasterMTBQ.ValueMember = ""
        '
        'cboTK25MinutenRasterModus
        '
        Me.cboTK25MinutenRasterModus.AllowedChars = ""
        Me.cboTK25MinutenRasterModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTK25MinutenRasterModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTK25MinutenRasterModus.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.cboTK25MinutenRasterModus.ButtonTabStop = False
        Me.cboTK25MinutenRasterModus.ButtonToolTip = ""
        Me.cboTK25MinutenRasterModus.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.cboTK25MinutenRasterModus.Datasource = Nothing
        Me.cboTK25MinutenRasterModus.DisplayMember = ""
        Me.cboTK25MinutenRasterModus.DisplayText = ""
        Me.cboTK25MinutenRasterModus.EingabeToolTip = ""
        Me.cboTK25MinutenRasterModus.IsButtonEnabled = True
        Me.cboTK25MinutenRasterModus.IsButtonVisible = False
        Me.cboTK25MinutenRasterModus.IsCheckForDistinctValues = True
        Me.cboTK25MinutenRasterModus.IsCheckForListItems = True
        Me.cboTK25MinutenRasterModus.IsLabelBold = False
        Me.cboTK25MinutenRasterModus.IsLabelVisible = False
        Me.cboTK25MinutenRasterModus.IsMultiLine = False
        Me.cboTK25MinutenRasterModus.IsReadOnly = False
        Me.cboTK25MinutenRasterModus.IsShowActiveBackColor = False
        Me.cboTK25MinutenRasterModus.IsSorted = False
        Me.cboTK25MinutenRasterModus.Label = "Quadrant"
        Me.cboTK25MinutenRasterModus.LabelWidth = 85
        Me.cboTK25MinutenRasterModus.Location = New System.Drawing.Point(364, 87)
        Me.cboTK25MinutenRasterModus.Margin = New System.Windows.Forms.Padding(1)
        Me.cboTK25MinutenRasterModus.MaxLength = 0
        Me.cboTK25MinutenRasterModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTK25MinutenRasterModus.Name = "cboTK25MinutenRasterModus"
        Me.cboTK25MinutenRasterModus.OLEDBConnection = Nothing
        Me.cboTK25MinutenRasterModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTK25MinutenRasterModus.SelectOnFocus = True
        Me.cboTK25MinutenRasterModus.SelectSQL = ""
        Me.cboTK25MinutenRasterModus.Size = New System.Drawing.Size(113, 21)
        Me.cboTK25MinutenRasterModus.TabIndex = 8
        Me.cboTK25MinutenRasterModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTK25MinutenRasterModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTK25MinutenRasterModus.TextBackColor = System.Drawing.Color.White
        Me.cboTK25MinutenRasterModus.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.cboTK25MinutenRasterModus.UseSystemPasswortChar = False
        Me.cboTK25MinutenRasterModus.Value = ""
        Me.cboTK25MinutenRasterModus.ValueMember = ""
        '
        'txtTK25MTB
        '
        Me.txtTK25MTB.AllowedChars = "1234567890"
        Me.txtTK25MTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTK25MTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTK25MTB.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTK25MTB.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtTK25MTB.ButtonTabStop = False
        Me.txtTK25MTB.ButtonToolTip = "Messtischblätter anzeigen"
        Me.txtTK25MTB.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtTK25MTB.Datasource = Nothing
        Me.txtTK25MTB.DisplayMember = ""
        Me.txtTK25MTB.DisplayText = ""
        Me.txtTK25MTB.EingabeToolTip = ""
        Me.txtTK25MTB.IsButtonEnabled = True
        Me.txtTK25MTB.IsButtonVisible = True
        Me.txtTK25MTB.IsCheckForDistinctValues = True
        Me.txtTK25MTB.IsCheckForListItems = False
        Me.txtTK25MTB.IsLabelBold = False
        Me.txtTK25MTB.IsLabelVisible = True
        Me.txtTK25MTB.IsMultiLine = False
        Me.txtTK25MTB.IsReadOnly = False
        Me.txtTK25MTB.IsShowActiveBackColor = False
        Me.txtTK25MTB.IsSorted = True
        Me.txtTK25MTB.Label = "Messtischblatt"
        Me.txtTK25MTB.LabelWidth = 120
        Me.txtTK25MTB.Location = New System.Drawing.Point(10, 10)
        Me.txtTK25MTB.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTK25MTB.MaxLength = 4
        Me.txtTK25MTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTK25MTB.Name = "txtTK25MTB"
        Me.txtTK25MTB.OLEDBConnection = Nothing
        Me.txtTK25MTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTK25MTB.SelectOnFocus = True
        Me.txtTK25MTB.SelectSQL = ""
        Me.txtTK25MTB.Size = New System.Drawing.Size(499, 21)
        Me.txtTK25MTB.TabIndex = 0
        Me.txtTK25MTB.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTK25MTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTK25MTB.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTK25MTB.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtTK25MTB.UseSystemPasswortChar = False
        Me.txtTK25MTB.Value = ""
        Me.txtTK25MTB.ValueMember = ""
        '
        'ButtonLeiste
        '
        Me.ButtonLeiste.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonLeiste.Location = New System.Drawing.Point(0, 0)
        Me.ButtonLeiste.MaximumSize = New System.Drawing.Size(2000, 27)
        Me.ButtonLeiste.MinimumSize = New System.Drawing.Size(25, 27)
        Me.ButtonLeiste.Name = "ButtonLeiste"
        Me.ButtonLeiste.Size = New System.Drawing.Size(1123, 27)
        Me.ButtonLeiste.TabIndex = 7
        '
        'txtMTB
        '
        Me.txtMTB.AllowedChars = "1234567890"
        Me.txtMTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMTB.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMTB.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtMTB.ButtonTabStop = False
        Me.txtMTB.ButtonToolTip = ""
        Me.txtMTB.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtMTB.Datasource = Nothing
        Me.txtMTB.DisplayMember = ""
        Me.txtMTB.DisplayText = ""
        Me.txtMTB.EingabeToolTip = ""
        Me.txtMTB.IsButtonEnabled = True
        Me.txtMTB.IsButtonVisible = False
        Me.txtMTB.IsCheckForDistinctValues = True
        Me.txtMTB.IsCheckForListItems = False
        Me.txtMTB.IsLabelBold = False
        Me.txtMTB.IsLabelVisible = True
        Me.txtMTB.IsMultiLine = False
        Me.txtMTB.IsReadOnly = False
        Me.txtMTB.IsShowActiveBackColor = False
        Me.txtMTB.IsSorted = True
        Me.txtMTB.Label = "Messtischblatt"
        Me.txtMTB.LabelWidth = 85
        Me.txtMTB.Location = New System.Drawing.Point(11, 23)
        Me.txtMTB.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMTB.MaxLength = 4
        Me.txtMTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.OLEDBConnection = Nothing
        Me.txtMTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMTB.SelectOnFocus = True
        Me.txtMTB.SelectSQL = ""
        Me.txtMTB.Size = New System.Drawing.Size(479, 21)
        Me.txtMTB.TabIndex = 0
        Me.txtMTB.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMTB.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMTB.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtMTB.UseSystemPasswortChar = False
        Me.txtMTB.Value = ""
        Me.txtMTB.ValueMember = ""
        '
        'txtRaster
        '
        Me.txtRaster.AllowedChars = "1234"
        Me.txtRaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRaster.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRaster.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.txtRaster.ButtonTabStop = False
        Me.txtRaster.ButtonToolTip = ""
        Me.txtRaster.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.txtRaster.Datasource = Nothing
        Me.txtRaster.DisplayMember = ""
        Me.txtRaster.DisplayText = ""
        Me.txtRaster.EingabeToolTip = ""
        Me.txtRaster.IsButtonEnabled = True
        Me.txtRaster.IsButtonVisible = False
        Me.txtRaster.IsCheckForDistinctValues = True
        Me.txtRaster.IsCheckForListItems = False
        Me.txtRaster.IsLabelBold = False
        Me.txtRaster.IsLabelVisible = True
        Me.txtRaster.IsMultiLine = False
        Me.txtRaster.IsReadOnly = False
        Me.txtRaster.IsShowActiveBackColor = False
        Me.txtRaster.IsSorted = True
        Me.txtRaster.Label = "Raster"
        Me.txtRaster.LabelWidth = 85
        Me.txtRaster.Location = New System.Drawing.Point(11, 87)
        Me.txtRaster.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRaster.MaxLength = 5
        Me.txtRaster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRaster.Name = "txtRaster"
        Me.txtRaster.OLEDBConnection = Nothing
        Me.txtRaster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRaster.SelectOnFocus = True
        Me.txtRaster.SelectSQL = ""
        Me.txtRaster.Size = New System.Drawing.Size(479, 21)
        Me.txtRaster.TabIndex = 2
        Me.txtRaster.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRaster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRaster.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRaster.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.txtRaster.UseSystemPasswortChar = False
        Me.txtRaster.Value = ""
        Me.txtRaster.ValueMember = ""
        '
        'Eingabe1
        '
        Me.Eingabe1.AllowedChars = "1234567890"
        Me.Eingabe1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Eingabe1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.Eingabe1.BackGroundColor = System.Drawing.Color.Empty
        Me.Eingabe1.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.Eingabe1.ButtonTabStop = False
        Me.Eingabe1.ButtonToolTip = ""
        Me.Eingabe1.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.Eingabe1.Datasource = Nothing
        Me.Eingabe1.DisplayMember = ""
        Me.Eingabe1.DisplayText = ""
        Me.Eingabe1.EingabeToolTip = ""
        Me.Eingabe1.IsButtonEnabled = True
        Me.Eingabe1.IsButtonVisible = False
        Me.Eingabe1.IsCheckForDistinctValues = True
        Me.Eingabe1.IsCheckForListItems = False
        Me.Eingabe1.IsLabelBold = False
        Me.Eingabe1.IsLabelVisible = True
        Me.Eingabe1.IsMultiLine = False
        Me.Eingabe1.IsReadOnly = False
        Me.Eingabe1.IsShowActiveBackColor = False
        Me.Eingabe1.IsSorted = True
        Me.Eingabe1.Label = "LAEA Raster"
        Me.Eingabe1.LabelWidth = 85
        Me.Eingabe1.Location = New System.Drawing.Point(11, 55)
        Me.Eingabe1.Margin = New System.Windows.Forms.Padding(0)
        Me.Eingabe1.MaxLength = 4
        Me.Eingabe1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.Eingabe1.Name = "Eingabe1"
        Me.Eingabe1.OLEDBConnection = Nothing
        Me.Eingabe1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.Eingabe1.SelectOnFocus = True
        Me.Eingabe1.SelectSQL = ""
        Me.Eingabe1.Size = New System.Drawing.Size(479, 21)
        Me.Eingabe1.TabIndex = 6
        Me.Eingabe1.TextActiveBackColor = System.Drawing.Color.White
        Me.Eingabe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Eingabe1.TextBackColor = System.Drawing.SystemColors.Window
        Me.Eingabe1.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.Eingabe1.UseSystemPasswortChar = False
        Me.Eingabe1.Value = ""
        Me.Eingabe1.ValueMember = ""
        '
        'Eingabe3
        '
        Me.Eingabe3.AllowedChars = ""
        Me.Eingabe3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Eingabe3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.Eingabe3.BackGroundColor = System.Drawing.Color.Empty
        Me.Eingabe3.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.Eingabe3.ButtonTabStop = False
        Me.Eingabe3.ButtonToolTip = ""
        Me.Eingabe3.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.Eingabe3.Datasource = Nothing
        Me.Eingabe3.DisplayMember = ""
        Me.Eingabe3.DisplayText = ""
        Me.Eingabe3.EingabeToolTip = ""
        Me.Eingabe3.IsButtonEnabled = True
        Me.Eingabe3.IsButtonVisible = False
        Me.Eingabe3.IsCheckForDistinctValues = True
        Me.Eingabe3.IsCheckForListItems = True
        Me.Eingabe3.IsLabelBold = False
        Me.Eingabe3.IsLabelVisible = True
        Me.Eingabe3.IsMultiLine = False
        Me.Eingabe3.IsReadOnly = False
        Me.Eingabe3.IsShowActiveBackColor = False
        Me.Eingabe3.IsSorted = False
        Me.Eingabe3.Label = "Quadrant"
        Me.Eingabe3.LabelWidth = 85
        Me.Eingabe3.Location = New System.Drawing.Point(11, 87)
        Me.Eingabe3.Margin = New System.Windows.Forms.Padding(0)
        Me.Eingabe3.MaxLength = 0
        Me.Eingabe3.MinimumSize = New System.Drawing.Size(0, 21)
        Me.Eingabe3.Name = "Eingabe3"
        Me.Eingabe3.OLEDBConnection = Nothing
        Me.Eingabe3.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.Eingabe3.SelectOnFocus = True
        Me.Eingabe3.SelectSQL = ""
        Me.Eingabe3.Size = New System.Drawing.Size(479, 21)
        Me.Eingabe3.TabIndex = 7
        Me.Eingabe3.TextActiveBackColor = System.Drawing.Color.White
        Me.Eingabe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Eingabe3.TextBackColor = System.Drawing.Color.White
        Me.Eingabe3.Type = CType(3, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.Eingabe3.UseSystemPasswortChar = False
        Me.Eingabe3.Value = ""
        Me.Eingabe3.ValueMember = ""
        '
        'Eingabe2
        '
        Me.Eingabe2.AllowedChars = "1234"
        Me.Eingabe2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Eingabe2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.Eingabe2.BackGroundColor = System.Drawing.Color.Empty
        Me.Eingabe2.ButtonImage = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eButtonImage)
        Me.Eingabe2.ButtonTabStop = False
        Me.Eingabe2.ButtonToolTip = ""
        Me.Eingabe2.CheckListItemsMode = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode)
        Me.Eingabe2.Datasource = Nothing
        Me.Eingabe2.DisplayMember = ""
        Me.Eingabe2.DisplayText = ""
        Me.Eingabe2.EingabeToolTip = ""
        Me.Eingabe2.IsButtonEnabled = True
        Me.Eingabe2.IsButtonVisible = False
        Me.Eingabe2.IsCheckForDistinctValues = True
        Me.Eingabe2.IsCheckForListItems = False
        Me.Eingabe2.IsLabelBold = False
        Me.Eingabe2.IsLabelVisible = True
        Me.Eingabe2.IsMultiLine = False
        Me.Eingabe2.IsReadOnly = False
        Me.Eingabe2.IsShowActiveBackColor = False
        Me.Eingabe2.IsSorted = True
        Me.Eingabe2.Label = "Raster"
        Me.Eingabe2.LabelWidth = 85
        Me.Eingabe2.Location = New System.Drawing.Point(11, 118)
        Me.Eingabe2.Margin = New System.Windows.Forms.Padding(0)
        Me.Eingabe2.MaxLength = 5
        Me.Eingabe2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.Eingabe2.Name = "Eingabe2"
        Me.Eingabe2.OLEDBConnection = Nothing
        Me.Eingabe2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.Eingabe2.SelectOnFocus = True
        Me.Eingabe2.SelectSQL = ""
        Me.Eingabe2.Size = New System.Drawing.Size(479, 21)
        Me.Eingabe2.TabIndex = 8
        Me.Eingabe2.TextActiveBackColor = System.Drawing.Color.White
        Me.Eingabe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Eingabe2.TextBackColor = System.Drawing.SystemColors.Window
        Me.Eingabe2.Type = CType(1, NORNERIO.Standard.Controls.EingabeStyle.eType)
        Me.Eingabe2.UseSystemPasswortChar = False
        Me.Eingabe2.Value = ""
        Me.Eingabe2.ValueMember = ""
        '
        'WizardControlPage2
        '
        Me.WizardControlPage2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WizardControlPage2.Description = "This is the description of the Wizard Page"
        Me.WizardControlPage2.FullPage = False
        Me.WizardControlPage2.LayoutName = "Card2"
        Me.WizardControlPage2.Location = New System.Drawing.Point(0, 0)
        Me.WizardControlPage2.Name = "WizardControlPage2"
        Me.WizardControlPage2.NextPage = Nothing
        Me.WizardControlPage2.PreviousPage = Nothing
        Me.WizardControlPage2.Size = New System.Drawing.Size(528, 221)
        Me.WizardControlPage2.TabIndex = 1
        Me.WizardControlPage2.Title = "Page Title"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = CType(2, ComponentFactory.Krypton.Toolkit.PaletteModeManager)
        '
        'frmAssiKoordinaten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.WizardControl.CancelButton
        Me.ClientSize = New System.Drawing.Size(1123, 694)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiKoordinaten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assistent zum Verorten von Beobachtungspunkten"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.WizardControlPage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControlPage1.ResumeLayout(False)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.PanelUserRaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUserRaster.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.PanelLAEARaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLAEARaster.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup2.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.PanelGeoKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGeoKoordinaten.ResumeLayout(False)
        Me.PanelGeoKoordinaten.PerformLayout()
        CType(Me.PanelKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelKoordinaten.ResumeLayout(False)
        CType(Me.PanelTK25Raster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTK25Raster.ResumeLayout(False)
        CType(Me.HeaderGroupFeinraster1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupFeinraster1.Panel.ResumeLayout(False)
        Me.HeaderGroupFeinraster1.Panel.PerformLayout()
        CType(Me.HeaderGroupFeinraster1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupFeinraster1.ResumeLayout(False)
        CType(Me.WizardControlPage2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents WizardControlPage1 As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelUserRaster As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optUserRasterRaster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optUserRasterKein As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optUserRasterQuadrant As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboUserRasterQuadrant As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtUserRasterRaster As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtUserRasterValue As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtUserRasterFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents PanelLAEARaster As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optLAEARasterRaster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optLAEARasterKein As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optLAEARasterQuadrant As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboLAEAQuadrant As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLAEARaster As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtLAEAValue As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents PanelGeoKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblBreite As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtLaenge As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents txtBreite As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents cboEingabeTyp As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboEPSG2 As NORNERIO.Standard.GIS.Combo_EPSGStyle
    Friend WithEvents PanelKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdInsertCoordsFromClipboard As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cboEPSG1 As NORNERIO.Standard.GIS.Combo_EPSGStyle
    Friend WithEvents txtHochwert As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtRechtswert As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents PanelTK25Raster As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroupFeinraster1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optTK25RasterKein As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optTK25RasterQuadrant As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtTK25Raster As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboTK25MinutenRaster As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboTK25MTBQ As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents optTK25RasterMinutenraster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optTK25RasterRaster As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboTK25MinutenrasterMTBQ As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboTK25MinutenRasterModus As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtTK25MTB As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents ButtonLeiste As NORNERIO.Standard.Controls.ButtonLeisteStyle
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtRaster As NORNERIO.Standard.Controls.EingabeStyle


    Friend WithEvents Eingabe1 As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Eingabe3 As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Eingabe2 As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents WizardControlPage2 As Syncfusion.Windows.Forms.Tools.WizardControlPage


End Class
