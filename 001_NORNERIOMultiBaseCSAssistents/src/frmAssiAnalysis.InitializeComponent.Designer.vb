Partial Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Datasource = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.panChartDrawMode = New System.Windows.Forms.Panel()
        Me.optAddSerieToChart = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optNeuesDiagramm = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Rasterfrequenz = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboRasterIntersectsMode = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartZeitraum4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkJoinSynonymeRasterfrequenz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboArtenTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartZeitraum3 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartZeitraum2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartZeitraum1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_Bundesland()
        Me.Page_GroupList = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkSystemCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFamily = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPullus = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEuring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuartiertyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweisdaten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLetzterFund = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweisjahre = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSysCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSchutzstatus = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArtengruppe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAutor = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_GroupListOptions = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkJoinSynonymeGroupList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_RasterAuswertung = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkJoinSynonymeRasterliste = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboBundesland_Raster = New NORNERIO.Standard.GIS.Combo_Bundesland()
        Me.cboRasterGenauigkeit_Raster = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboRaster_Raster = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Orogramm = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkHeightShowNoValue = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHeightShowHeigher = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHeightShowLower = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtStepHeight = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMaxHeight = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMinHeight = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_ShapeFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtShapeField = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboEPSGShape = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_ShapeElements = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupShapeElements = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdGebietsliste_ShapeElements_CheckAll = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGebietsliste_ShapeElements_CheckNone = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstGebietsliste_ShapeElements = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.Page_ShapeFields = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupShapeFields = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdGebietsliste_ShapeFields_CheckAll = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGebietsliste_ShapeFields_CheckNone = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstGebietsliste_ShapeFields = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        Me.panChartDrawMode.SuspendLayout()
        CType(Me.Page_Rasterfrequenz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Rasterfrequenz.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        CType(Me.Page_GroupList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_GroupList.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
        CType(Me.Page_GroupListOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_GroupListOptions.SuspendLayout()
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel9.SuspendLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup3.Panel.SuspendLayout()
        Me.KryptonHeaderGroup3.SuspendLayout()
        CType(Me.Page_RasterAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_RasterAuswertung.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.Page_Orogramm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Orogramm.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel8.SuspendLayout()
        CType(Me.KryptonHeaderGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup5.Panel.SuspendLayout()
        Me.KryptonHeaderGroup5.SuspendLayout()
        CType(Me.Page_ShapeElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeElements.SuspendLayout()
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel7.SuspendLayout()
        CType(Me.HeaderGroupShapeElements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupShapeElements.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupShapeElements.Panel.SuspendLayout()
        Me.HeaderGroupShapeElements.SuspendLayout()
        CType(Me.Page_ShapeFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFields.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.HeaderGroupShapeFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupShapeFields.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupShapeFields.Panel.SuspendLayout()
        Me.HeaderGroupShapeFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl.BackButton
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(279, 347)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        'WizardControl.CancelButton
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(199, 347)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'WizardControl.FinishButton
        '
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(434, 347)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        '
        'WizardControl.HelpButton
        '
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(434, 347)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        'WizardControl.NextButton
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(354, 347)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Datasource
        Me.WizardControl.Size = New System.Drawing.Size(514, 375)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datasource, Me.Page_Rasterfrequenz, Me.Page_GroupList, Me.Page_GroupListOptions, Me.Page_RasterAuswertung, Me.Page_Orogramm, Me.Page_ShapeFile, Me.Page_ShapeElements, Me.Page_ShapeFields}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(443, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(514, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(65, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Page Title"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(417, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_Rasterfrequenz)
        Me.WizardContainer.Controls.Add(Me.Page_GroupList)
        Me.WizardContainer.Controls.Add(Me.Page_GroupListOptions)
        Me.WizardContainer.Controls.Add(Me.Page_RasterAuswertung)
        Me.WizardContainer.Controls.Add(Me.Page_Orogramm)
        Me.WizardContainer.Controls.Add(Me.Page_ShapeFile)
        Me.WizardContainer.Controls.Add(Me.Page_ShapeElements)
        Me.WizardContainer.Controls.Add(Me.Page_ShapeFields)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(514, 264)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datasource
        '
        Me.Page_Datasource.BackEnabled = False
        Me.Page_Datasource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datasource.CancelOverFinish = False
        Me.Page_Datasource.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datasource.HelpEnabled = False
        Me.Page_Datasource.HelpVisible = False
        Me.Page_Datasource.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.NextEnabled = False
        Me.Page_Datasource.Size = New System.Drawing.Size(514, 264)
        Me.Page_Datasource.TabIndex = 0
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel4.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel4.TabIndex = 4
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.panChartDrawMode)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(490, 255)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
        '
        'panChartDrawMode
        '
        Me.panChartDrawMode.BackColor = System.Drawing.SystemColors.Window
        Me.panChartDrawMode.Controls.Add(Me.optAddSerieToChart)
        Me.panChartDrawMode.Controls.Add(Me.optNeuesDiagramm)
        Me.panChartDrawMode.Location = New System.Drawing.Point(2, 75)
        Me.panChartDrawMode.Name = "panChartDrawMode"
        Me.panChartDrawMode.Size = New System.Drawing.Size(301, 86)
        Me.panChartDrawMode.TabIndex = 3
        '
        'optAddSerieToChart
        '
        Me.optAddSerieToChart.Location = New System.Drawing.Point(10, 26)
        Me.optAddSerieToChart.Name = "optAddSerieToChart"
        Me.optAddSerieToChart.Size = New System.Drawing.Size(246, 20)
        Me.optAddSerieToChart.TabIndex = 2
        Me.optAddSerieToChart.Values.Text = "Zum bestehenden Diagramm hinzufügen"
        '
        'optNeuesDiagramm
        '
        Me.optNeuesDiagramm.Checked = True
        Me.optNeuesDiagramm.Location = New System.Drawing.Point(10, 0)
        Me.optNeuesDiagramm.Name = "optNeuesDiagramm"
        Me.optNeuesDiagramm.Size = New System.Drawing.Size(169, 20)
        Me.optNeuesDiagramm.TabIndex = 1
        Me.optNeuesDiagramm.Values.Text = "Neues Diagramm zeichnen"
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(12, 37)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(133, 20)
        Me.optDataBase.TabIndex = 2
        Me.optDataBase.Values.Text = "Gesamte Datenbank"
        '
        'optFilter
        '
        Me.optFilter.Checked = True
        Me.optFilter.Location = New System.Drawing.Point(12, 11)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Size = New System.Drawing.Size(101, 20)
        Me.optFilter.TabIndex = 1
        Me.optFilter.Values.Text = "Aktueller Filter"
        '
        'Page_Rasterfrequenz
        '
        Me.Page_Rasterfrequenz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Rasterfrequenz.CancelOverFinish = False
        Me.Page_Rasterfrequenz.Controls.Add(Me.KryptonPanel1)
        Me.Page_Rasterfrequenz.HelpVisible = False
        Me.Page_Rasterfrequenz.Location = New System.Drawing.Point(0, 0)
        Me.Page_Rasterfrequenz.Name = "Page_Rasterfrequenz"
        Me.Page_Rasterfrequenz.Size = New System.Drawing.Size(514, 264)
        Me.Page_Rasterfrequenz.TabIndex = 1
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel1.TabIndex = 5
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.cboRasterIntersectsMode)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtStartZeitraum4)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkJoinSynonymeRasterfrequenz)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.cboArtenTyp)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtStartZeitraum3)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtStartZeitraum2)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtStartZeitraum1)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.cboBundesland)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(490, 255)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Parameterwerte Rasterfrequenzberechnung"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'cboRasterIntersectsMode
        '
        Me.cboRasterIntersectsMode.AccessibleName = "Rasterzuordnung"
        Me.cboRasterIntersectsMode.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterIntersectsMode.AllowedChars = ""
        Me.cboRasterIntersectsMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRasterIntersectsMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterIntersectsMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRasterIntersectsMode.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterIntersectsMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRasterIntersectsMode.ButtonImageUser = Nothing
        Me.cboRasterIntersectsMode.ButtonTabStop = False
        Me.cboRasterIntersectsMode.ButtonToolTip = ""
        Me.cboRasterIntersectsMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRasterIntersectsMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboRasterIntersectsMode.ContextMenuInt = Nothing
        Me.cboRasterIntersectsMode.DisplayMember = ""
        Me.cboRasterIntersectsMode.DisplayText = ""
        Me.cboRasterIntersectsMode.DropDownWidth = 80
        Me.cboRasterIntersectsMode.EingabeToolTip = ""
        Me.cboRasterIntersectsMode.Einheit = "Label1"
        Me.cboRasterIntersectsMode.EinheitWidth = 30
        Me.cboRasterIntersectsMode.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboRasterIntersectsMode.FileDialog_FilterIndex = 1
        Me.cboRasterIntersectsMode.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboRasterIntersectsMode.FileDialog_ShowNewFolderButton = True
        Me.cboRasterIntersectsMode.ForeColor = System.Drawing.Color.Coral
        Me.cboRasterIntersectsMode.IsButtonEnabled = True
        Me.cboRasterIntersectsMode.IsButtonVisible = False
        Me.cboRasterIntersectsMode.IsCheckForDistinctValues = True
        Me.cboRasterIntersectsMode.IsCheckForListItems = False
        Me.cboRasterIntersectsMode.IsDisableEvents = False
        Me.cboRasterIntersectsMode.IsEinheitVisible = False
        Me.cboRasterIntersectsMode.IsLabelBold = False
        Me.cboRasterIntersectsMode.IsLabelVisible = True
        Me.cboRasterIntersectsMode.IsMultiLine = False
        Me.cboRasterIntersectsMode.IsReadOnly = False
        Me.cboRasterIntersectsMode.IsShowActiveBackColor = False
        Me.cboRasterIntersectsMode.IsShowReadOnlyBackColor = True
        Me.cboRasterIntersectsMode.IsSorted = True
        Me.cboRasterIntersectsMode.IsUseAdjustWidthComboBox = True
        Me.cboRasterIntersectsMode.Label = "Rasterzuordnung"
        Me.cboRasterIntersectsMode.LabelWidth = 180
        Me.cboRasterIntersectsMode.Location = New System.Drawing.Point(11, 37)
        Me.cboRasterIntersectsMode.MaxLength = 0
        Me.cboRasterIntersectsMode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterIntersectsMode.Name = "cboRasterIntersectsMode"
        Me.cboRasterIntersectsMode.OLEDBConnection = Nothing
        Me.cboRasterIntersectsMode.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterIntersectsMode.SelectOnFocus = True
        Me.cboRasterIntersectsMode.SelectSQL = ""
        Me.cboRasterIntersectsMode.Size = New System.Drawing.Size(458, 21)
        Me.cboRasterIntersectsMode.TabIndex = 1
        Me.cboRasterIntersectsMode.TagExt = Nothing
        Me.cboRasterIntersectsMode.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterIntersectsMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterIntersectsMode.TextBackColor = System.Drawing.Color.White
        Me.cboRasterIntersectsMode.TextBorderColor = Nothing
        Me.cboRasterIntersectsMode.TextColor = System.Drawing.Color.Black
        Me.cboRasterIntersectsMode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboRasterIntersectsMode.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRasterIntersectsMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboRasterIntersectsMode.Value = ""
        Me.cboRasterIntersectsMode.ValueMember = ""
        '
        'txtStartZeitraum4
        '
        Me.txtStartZeitraum4.AccessibleName = "Startjahr Zeitraum 4"
        Me.txtStartZeitraum4.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum4.AllowedChars = "0123456789"
        Me.txtStartZeitraum4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartZeitraum4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartZeitraum4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartZeitraum4.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartZeitraum4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartZeitraum4.ButtonImageUser = Nothing
        Me.txtStartZeitraum4.ButtonTabStop = False
        Me.txtStartZeitraum4.ButtonToolTip = ""
        Me.txtStartZeitraum4.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartZeitraum4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartZeitraum4.ContextMenuInt = Nothing
        Me.txtStartZeitraum4.DisplayMember = ""
        Me.txtStartZeitraum4.DisplayText = ""
        Me.txtStartZeitraum4.DropDownWidth = 80
        Me.txtStartZeitraum4.EingabeToolTip = ""
        Me.txtStartZeitraum4.Einheit = "Label1"
        Me.txtStartZeitraum4.EinheitWidth = 30
        Me.txtStartZeitraum4.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartZeitraum4.FileDialog_FilterIndex = 1
        Me.txtStartZeitraum4.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartZeitraum4.FileDialog_ShowNewFolderButton = True
        Me.txtStartZeitraum4.ForeColor = System.Drawing.Color.Coral
        Me.txtStartZeitraum4.IsButtonEnabled = True
        Me.txtStartZeitraum4.IsButtonVisible = False
        Me.txtStartZeitraum4.IsCheckForDistinctValues = True
        Me.txtStartZeitraum4.IsCheckForListItems = False
        Me.txtStartZeitraum4.IsDisableEvents = False
        Me.txtStartZeitraum4.IsEinheitVisible = False
        Me.txtStartZeitraum4.IsLabelBold = False
        Me.txtStartZeitraum4.IsLabelVisible = True
        Me.txtStartZeitraum4.IsMultiLine = False
        Me.txtStartZeitraum4.IsReadOnly = False
        Me.txtStartZeitraum4.IsShowActiveBackColor = False
        Me.txtStartZeitraum4.IsShowReadOnlyBackColor = True
        Me.txtStartZeitraum4.IsSorted = True
        Me.txtStartZeitraum4.IsUseAdjustWidthComboBox = True
        Me.txtStartZeitraum4.Label = "Startjahr Zeitraum 4"
        Me.txtStartZeitraum4.LabelWidth = 180
        Me.txtStartZeitraum4.Location = New System.Drawing.Point(11, 172)
        Me.txtStartZeitraum4.MaxLength = 4
        Me.txtStartZeitraum4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartZeitraum4.Name = "txtStartZeitraum4"
        Me.txtStartZeitraum4.OLEDBConnection = Nothing
        Me.txtStartZeitraum4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartZeitraum4.SelectOnFocus = True
        Me.txtStartZeitraum4.SelectSQL = ""
        Me.txtStartZeitraum4.Size = New System.Drawing.Size(458, 21)
        Me.txtStartZeitraum4.TabIndex = 6
        Me.txtStartZeitraum4.TagExt = Nothing
        Me.txtStartZeitraum4.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartZeitraum4.TextBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum4.TextBorderColor = Nothing
        Me.txtStartZeitraum4.TextColor = System.Drawing.Color.Black
        Me.txtStartZeitraum4.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartZeitraum4.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartZeitraum4.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartZeitraum4.Value = ""
        Me.txtStartZeitraum4.ValueMember = ""
        '
        'chkJoinSynonymeRasterfrequenz
        '
        Me.chkJoinSynonymeRasterfrequenz.Location = New System.Drawing.Point(18, 199)
        Me.chkJoinSynonymeRasterfrequenz.Name = "chkJoinSynonymeRasterfrequenz"
        Me.chkJoinSynonymeRasterfrequenz.Size = New System.Drawing.Size(280, 20)
        Me.chkJoinSynonymeRasterfrequenz.TabIndex = 7
        Me.chkJoinSynonymeRasterfrequenz.Values.Text = "Synonyme mit gültigen Arten zusammenfassen"
        '
        'cboArtenTyp
        '
        Me.cboArtenTyp.AccessibleName = "Auswertungsebene"
        Me.cboArtenTyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboArtenTyp.AllowedChars = ""
        Me.cboArtenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArtenTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArtenTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboArtenTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboArtenTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboArtenTyp.ButtonImageUser = Nothing
        Me.cboArtenTyp.ButtonTabStop = False
        Me.cboArtenTyp.ButtonToolTip = ""
        Me.cboArtenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArtenTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboArtenTyp.ContextMenuInt = Nothing
        Me.cboArtenTyp.DisplayMember = ""
        Me.cboArtenTyp.DisplayText = ""
        Me.cboArtenTyp.DropDownWidth = 80
        Me.cboArtenTyp.EingabeToolTip = ""
        Me.cboArtenTyp.Einheit = "Label1"
        Me.cboArtenTyp.EinheitWidth = 30
        Me.cboArtenTyp.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboArtenTyp.FileDialog_FilterIndex = 1
        Me.cboArtenTyp.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboArtenTyp.FileDialog_ShowNewFolderButton = True
        Me.cboArtenTyp.ForeColor = System.Drawing.Color.Coral
        Me.cboArtenTyp.IsButtonEnabled = True
        Me.cboArtenTyp.IsButtonVisible = False
        Me.cboArtenTyp.IsCheckForDistinctValues = True
        Me.cboArtenTyp.IsCheckForListItems = False
        Me.cboArtenTyp.IsDisableEvents = False
        Me.cboArtenTyp.IsEinheitVisible = False
        Me.cboArtenTyp.IsLabelBold = False
        Me.cboArtenTyp.IsLabelVisible = True
        Me.cboArtenTyp.IsMultiLine = False
        Me.cboArtenTyp.IsReadOnly = False
        Me.cboArtenTyp.IsShowActiveBackColor = False
        Me.cboArtenTyp.IsShowReadOnlyBackColor = True
        Me.cboArtenTyp.IsSorted = True
        Me.cboArtenTyp.IsUseAdjustWidthComboBox = True
        Me.cboArtenTyp.Label = "Auswertungsebene"
        Me.cboArtenTyp.LabelWidth = 180
        Me.cboArtenTyp.Location = New System.Drawing.Point(11, 64)
        Me.cboArtenTyp.MaxLength = 0
        Me.cboArtenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArtenTyp.Name = "cboArtenTyp"
        Me.cboArtenTyp.OLEDBConnection = Nothing
        Me.cboArtenTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboArtenTyp.SelectOnFocus = True
        Me.cboArtenTyp.SelectSQL = ""
        Me.cboArtenTyp.Size = New System.Drawing.Size(458, 21)
        Me.cboArtenTyp.TabIndex = 2
        Me.cboArtenTyp.TagExt = Nothing
        Me.cboArtenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArtenTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboArtenTyp.TextBackColor = System.Drawing.Color.White
        Me.cboArtenTyp.TextBorderColor = Nothing
        Me.cboArtenTyp.TextColor = System.Drawing.Color.Black
        Me.cboArtenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboArtenTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboArtenTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboArtenTyp.Value = ""
        Me.cboArtenTyp.ValueMember = ""
        '
        'txtStartZeitraum3
        '
        Me.txtStartZeitraum3.AccessibleName = "Startjahr Zeitraum 3"
        Me.txtStartZeitraum3.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum3.AllowedChars = "0123456789"
        Me.txtStartZeitraum3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartZeitraum3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartZeitraum3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartZeitraum3.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartZeitraum3.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartZeitraum3.ButtonImageUser = Nothing
        Me.txtStartZeitraum3.ButtonTabStop = False
        Me.txtStartZeitraum3.ButtonToolTip = ""
        Me.txtStartZeitraum3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartZeitraum3.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartZeitraum3.ContextMenuInt = Nothing
        Me.txtStartZeitraum3.DisplayMember = ""
        Me.txtStartZeitraum3.DisplayText = ""
        Me.txtStartZeitraum3.DropDownWidth = 80
        Me.txtStartZeitraum3.EingabeToolTip = ""
        Me.txtStartZeitraum3.Einheit = "Label1"
        Me.txtStartZeitraum3.EinheitWidth = 30
        Me.txtStartZeitraum3.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartZeitraum3.FileDialog_FilterIndex = 1
        Me.txtStartZeitraum3.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartZeitraum3.FileDialog_ShowNewFolderButton = True
        Me.txtStartZeitraum3.ForeColor = System.Drawing.Color.Coral
        Me.txtStartZeitraum3.IsButtonEnabled = True
        Me.txtStartZeitraum3.IsButtonVisible = False
        Me.txtStartZeitraum3.IsCheckForDistinctValues = True
        Me.txtStartZeitraum3.IsCheckForListItems = False
        Me.txtStartZeitraum3.IsDisableEvents = False
        Me.txtStartZeitraum3.IsEinheitVisible = False
        Me.txtStartZeitraum3.IsLabelBold = False
        Me.txtStartZeitraum3.IsLabelVisible = True
        Me.txtStartZeitraum3.IsMultiLine = False
        Me.txtStartZeitraum3.IsReadOnly = False
        Me.txtStartZeitraum3.IsShowActiveBackColor = False
        Me.txtStartZeitraum3.IsShowReadOnlyBackColor = True
        Me.txtStartZeitraum3.IsSorted = True
        Me.txtStartZeitraum3.IsUseAdjustWidthComboBox = True
        Me.txtStartZeitraum3.Label = "Startjahr Zeitraum 3"
        Me.txtStartZeitraum3.LabelWidth = 180
        Me.txtStartZeitraum3.Location = New System.Drawing.Point(11, 145)
        Me.txtStartZeitraum3.MaxLength = 4
        Me.txtStartZeitraum3.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartZeitraum3.Name = "txtStartZeitraum3"
        Me.txtStartZeitraum3.OLEDBConnection = Nothing
        Me.txtStartZeitraum3.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartZeitraum3.SelectOnFocus = True
        Me.txtStartZeitraum3.SelectSQL = ""
        Me.txtStartZeitraum3.Size = New System.Drawing.Size(458, 21)
        Me.txtStartZeitraum3.TabIndex = 5
        Me.txtStartZeitraum3.TagExt = Nothing
        Me.txtStartZeitraum3.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartZeitraum3.TextBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum3.TextBorderColor = Nothing
        Me.txtStartZeitraum3.TextColor = System.Drawing.Color.Black
        Me.txtStartZeitraum3.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartZeitraum3.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartZeitraum3.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartZeitraum3.Value = ""
        Me.txtStartZeitraum3.ValueMember = ""
        '
        'txtStartZeitraum2
        '
        Me.txtStartZeitraum2.AccessibleName = "Startjahr Zeitraum 2"
        Me.txtStartZeitraum2.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum2.AllowedChars = "0123456789"
        Me.txtStartZeitraum2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartZeitraum2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartZeitraum2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartZeitraum2.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartZeitraum2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartZeitraum2.ButtonImageUser = Nothing
        Me.txtStartZeitraum2.ButtonTabStop = False
        Me.txtStartZeitraum2.ButtonToolTip = ""
        Me.txtStartZeitraum2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartZeitraum2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartZeitraum2.ContextMenuInt = Nothing
        Me.txtStartZeitraum2.DisplayMember = ""
        Me.txtStartZeitraum2.DisplayText = ""
        Me.txtStartZeitraum2.DropDownWidth = 80
        Me.txtStartZeitraum2.EingabeToolTip = ""
        Me.txtStartZeitraum2.Einheit = "Label1"
        Me.txtStartZeitraum2.EinheitWidth = 30
        Me.txtStartZeitraum2.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartZeitraum2.FileDialog_FilterIndex = 1
        Me.txtStartZeitraum2.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartZeitraum2.FileDialog_ShowNewFolderButton = True
        Me.txtStartZeitraum2.ForeColor = System.Drawing.Color.Coral
        Me.txtStartZeitraum2.IsButtonEnabled = True
        Me.txtStartZeitraum2.IsButtonVisible = False
        Me.txtStartZeitraum2.IsCheckForDistinctValues = True
        Me.txtStartZeitraum2.IsCheckForListItems = False
        Me.txtStartZeitraum2.IsDisableEvents = False
        Me.txtStartZeitraum2.IsEinheitVisible = False
        Me.txtStartZeitraum2.IsLabelBold = False
        Me.txtStartZeitraum2.IsLabelVisible = True
        Me.txtStartZeitraum2.IsMultiLine = False
        Me.txtStartZeitraum2.IsReadOnly = False
        Me.txtStartZeitraum2.IsShowActiveBackColor = False
        Me.txtStartZeitraum2.IsShowReadOnlyBackColor = True
        Me.txtStartZeitraum2.IsSorted = True
        Me.txtStartZeitraum2.IsUseAdjustWidthComboBox = True
        Me.txtStartZeitraum2.Label = "Startjahr Zeitraum 2"
        Me.txtStartZeitraum2.LabelWidth = 180
        Me.txtStartZeitraum2.Location = New System.Drawing.Point(11, 118)
        Me.txtStartZeitraum2.MaxLength = 4
        Me.txtStartZeitraum2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartZeitraum2.Name = "txtStartZeitraum2"
        Me.txtStartZeitraum2.OLEDBConnection = Nothing
        Me.txtStartZeitraum2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartZeitraum2.SelectOnFocus = True
        Me.txtStartZeitraum2.SelectSQL = ""
        Me.txtStartZeitraum2.Size = New System.Drawing.Size(458, 21)
        Me.txtStartZeitraum2.TabIndex = 4
        Me.txtStartZeitraum2.TagExt = Nothing
        Me.txtStartZeitraum2.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartZeitraum2.TextBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum2.TextBorderColor = Nothing
        Me.txtStartZeitraum2.TextColor = System.Drawing.Color.Black
        Me.txtStartZeitraum2.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartZeitraum2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartZeitraum2.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartZeitraum2.Value = ""
        Me.txtStartZeitraum2.ValueMember = ""
        '
        'txtStartZeitraum1
        '
        Me.txtStartZeitraum1.AccessibleName = "Startjahr Zeitraum 1"
        Me.txtStartZeitraum1.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum1.AllowedChars = "0123456789"
        Me.txtStartZeitraum1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartZeitraum1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartZeitraum1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartZeitraum1.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartZeitraum1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartZeitraum1.ButtonImageUser = Nothing
        Me.txtStartZeitraum1.ButtonTabStop = False
        Me.txtStartZeitraum1.ButtonToolTip = ""
        Me.txtStartZeitraum1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartZeitraum1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartZeitraum1.ContextMenuInt = Nothing
        Me.txtStartZeitraum1.DisplayMember = ""
        Me.txtStartZeitraum1.DisplayText = ""
        Me.txtStartZeitraum1.DropDownWidth = 80
        Me.txtStartZeitraum1.EingabeToolTip = ""
        Me.txtStartZeitraum1.Einheit = "Label1"
        Me.txtStartZeitraum1.EinheitWidth = 30
        Me.txtStartZeitraum1.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartZeitraum1.FileDialog_FilterIndex = 1
        Me.txtStartZeitraum1.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartZeitraum1.FileDialog_ShowNewFolderButton = True
        Me.txtStartZeitraum1.ForeColor = System.Drawing.Color.Coral
        Me.txtStartZeitraum1.IsButtonEnabled = True
        Me.txtStartZeitraum1.IsButtonVisible = False
        Me.txtStartZeitraum1.IsCheckForDistinctValues = True
        Me.txtStartZeitraum1.IsCheckForListItems = False
        Me.txtStartZeitraum1.IsDisableEvents = False
        Me.txtStartZeitraum1.IsEinheitVisible = False
        Me.txtStartZeitraum1.IsLabelBold = False
        Me.txtStartZeitraum1.IsLabelVisible = True
        Me.txtStartZeitraum1.IsMultiLine = False
        Me.txtStartZeitraum1.IsReadOnly = False
        Me.txtStartZeitraum1.IsShowActiveBackColor = False
        Me.txtStartZeitraum1.IsShowReadOnlyBackColor = True
        Me.txtStartZeitraum1.IsSorted = True
        Me.txtStartZeitraum1.IsUseAdjustWidthComboBox = True
        Me.txtStartZeitraum1.Label = "Startjahr Zeitraum 1"
        Me.txtStartZeitraum1.LabelWidth = 180
        Me.txtStartZeitraum1.Location = New System.Drawing.Point(11, 91)
        Me.txtStartZeitraum1.MaxLength = 4
        Me.txtStartZeitraum1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartZeitraum1.Name = "txtStartZeitraum1"
        Me.txtStartZeitraum1.OLEDBConnection = Nothing
        Me.txtStartZeitraum1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartZeitraum1.SelectOnFocus = True
        Me.txtStartZeitraum1.SelectSQL = ""
        Me.txtStartZeitraum1.Size = New System.Drawing.Size(458, 21)
        Me.txtStartZeitraum1.TabIndex = 3
        Me.txtStartZeitraum1.TagExt = Nothing
        Me.txtStartZeitraum1.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartZeitraum1.TextBackColor = System.Drawing.Color.White
        Me.txtStartZeitraum1.TextBorderColor = Nothing
        Me.txtStartZeitraum1.TextColor = System.Drawing.Color.Black
        Me.txtStartZeitraum1.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartZeitraum1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartZeitraum1.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartZeitraum1.Value = ""
        Me.txtStartZeitraum1.ValueMember = ""
        '
        'cboBundesland
        '
        Me.cboBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBundesland.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.SchleswigHolstein
        Me.cboBundesland.IncludeAWZ = False
        Me.cboBundesland.IncludeDL = False
        Me.cboBundesland.IncludeNoItem = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = True
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.IsShowActiveBackColor = False
        Me.cboBundesland.IsShowReadOnlyBackColor = True
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.LabelWidth = 180
        Me.cboBundesland.Location = New System.Drawing.Point(11, 8)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(458, 23)
        Me.cboBundesland.TabIndex = 0
        Me.cboBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBorderColor = Nothing
        Me.cboBundesland.TextColor = System.Drawing.Color.Black
        Me.cboBundesland.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBundesland.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'Page_GroupList
        '
        Me.Page_GroupList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_GroupList.CancelOverFinish = False
        Me.Page_GroupList.Controls.Add(Me.KryptonPanel2)
        Me.Page_GroupList.HelpVisible = False
        Me.Page_GroupList.Location = New System.Drawing.Point(0, 0)
        Me.Page_GroupList.Name = "Page_GroupList"
        Me.Page_GroupList.Size = New System.Drawing.Size(514, 264)
        Me.Page_GroupList.TabIndex = 2
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel2.TabIndex = 6
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox3.HeaderVisibleSecondary = False
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        '
        'KryptonGroupBox3.Panel
        '
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkSystemCode)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkFamily)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkPullus)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkEuring)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkQuartiertyp)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkNachweisdaten)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkLetzterFund)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkNachweisjahre)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkReproduktion)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkHerkunft)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkBeobachter)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkSysCode)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkSchutzstatus)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkArtengruppe)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkAutor)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(490, 255)
        Me.KryptonGroupBox3.TabIndex = 3
        Me.KryptonGroupBox3.ValuesPrimary.Heading = "Ausgabeoptionen festlegen"
        Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
        '
        'chkSystemCode
        '
        Me.chkSystemCode.Location = New System.Drawing.Point(19, 90)
        Me.chkSystemCode.Name = "chkSystemCode"
        Me.chkSystemCode.Size = New System.Drawing.Size(96, 20)
        Me.chkSystemCode.TabIndex = 3
        Me.chkSystemCode.Values.Text = "System-Code"
        '
        'chkFamily
        '
        Me.chkFamily.Location = New System.Drawing.Point(19, 64)
        Me.chkFamily.Name = "chkFamily"
        Me.chkFamily.Size = New System.Drawing.Size(62, 20)
        Me.chkFamily.TabIndex = 2
        Me.chkFamily.Values.Text = "Familie"
        '
        'chkPullus
        '
        Me.chkPullus.Location = New System.Drawing.Point(217, 194)
        Me.chkPullus.Name = "chkPullus"
        Me.chkPullus.Size = New System.Drawing.Size(103, 20)
        Me.chkPullus.TabIndex = 14
        Me.chkPullus.Values.Text = "Anzahl (Pullus)"
        '
        'chkEuring
        '
        Me.chkEuring.Location = New System.Drawing.Point(19, 116)
        Me.chkEuring.Name = "chkEuring"
        Me.chkEuring.Size = New System.Drawing.Size(58, 20)
        Me.chkEuring.TabIndex = 4
        Me.chkEuring.Values.Text = "Euring"
        '
        'chkQuartiertyp
        '
        Me.chkQuartiertyp.Location = New System.Drawing.Point(217, 90)
        Me.chkQuartiertyp.Name = "chkQuartiertyp"
        Me.chkQuartiertyp.Size = New System.Drawing.Size(86, 20)
        Me.chkQuartiertyp.TabIndex = 10
        Me.chkQuartiertyp.Values.Text = "Quartiertyp"
        '
        'chkNachweisdaten
        '
        Me.chkNachweisdaten.Location = New System.Drawing.Point(217, 116)
        Me.chkNachweisdaten.Name = "chkNachweisdaten"
        Me.chkNachweisdaten.Size = New System.Drawing.Size(107, 20)
        Me.chkNachweisdaten.TabIndex = 11
        Me.chkNachweisdaten.Values.Text = "Nachweisdaten"
        '
        'chkLetzterFund
        '
        Me.chkLetzterFund.Location = New System.Drawing.Point(217, 168)
        Me.chkLetzterFund.Name = "chkLetzterFund"
        Me.chkLetzterFund.Size = New System.Drawing.Size(91, 20)
        Me.chkLetzterFund.TabIndex = 13
        Me.chkLetzterFund.Values.Text = "Letzter Fund"
        '
        'chkNachweisjahre
        '
        Me.chkNachweisjahre.Location = New System.Drawing.Point(217, 142)
        Me.chkNachweisjahre.Name = "chkNachweisjahre"
        Me.chkNachweisjahre.Size = New System.Drawing.Size(102, 20)
        Me.chkNachweisjahre.TabIndex = 12
        Me.chkNachweisjahre.Values.Text = "Nachweisjahre"
        '
        'chkReproduktion
        '
        Me.chkReproduktion.Location = New System.Drawing.Point(217, 64)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(98, 20)
        Me.chkReproduktion.TabIndex = 9
        Me.chkReproduktion.Values.Text = "Reproduktion"
        '
        'chkHerkunft
        '
        Me.chkHerkunft.Location = New System.Drawing.Point(217, 38)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
        Me.chkHerkunft.TabIndex = 8
        Me.chkHerkunft.Values.Text = "Herkunft"
        '
        'chkBeobachter
        '
        Me.chkBeobachter.Location = New System.Drawing.Point(217, 12)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(85, 20)
        Me.chkBeobachter.TabIndex = 7
        Me.chkBeobachter.Values.Text = "Beobachter"
        '
        'chkSysCode
        '
        Me.chkSysCode.Location = New System.Drawing.Point(19, 168)
        Me.chkSysCode.Name = "chkSysCode"
        Me.chkSysCode.Size = New System.Drawing.Size(70, 20)
        Me.chkSysCode.TabIndex = 6
        Me.chkSysCode.Values.Text = "SysCode"
        '
        'chkSchutzstatus
        '
        Me.chkSchutzstatus.Location = New System.Drawing.Point(19, 142)
        Me.chkSchutzstatus.Name = "chkSchutzstatus"
        Me.chkSchutzstatus.Size = New System.Drawing.Size(92, 20)
        Me.chkSchutzstatus.TabIndex = 5
        Me.chkSchutzstatus.Values.Text = "Schutzstatus"
        '
        'chkArtengruppe
        '
        Me.chkArtengruppe.Location = New System.Drawing.Point(19, 38)
        Me.chkArtengruppe.Name = "chkArtengruppe"
        Me.chkArtengruppe.Size = New System.Drawing.Size(93, 20)
        Me.chkArtengruppe.TabIndex = 1
        Me.chkArtengruppe.Values.Text = "Artengruppe"
        '
        'chkAutor
        '
        Me.chkAutor.Location = New System.Drawing.Point(19, 12)
        Me.chkAutor.Name = "chkAutor"
        Me.chkAutor.Size = New System.Drawing.Size(54, 20)
        Me.chkAutor.TabIndex = 0
        Me.chkAutor.Values.Text = "Autor"
        '
        'Page_GroupListOptions
        '
        Me.Page_GroupListOptions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_GroupListOptions.CancelOverFinish = False
        Me.Page_GroupListOptions.Controls.Add(Me.KryptonPanel9)
        Me.Page_GroupListOptions.HelpVisible = False
        Me.Page_GroupListOptions.Location = New System.Drawing.Point(0, 0)
        Me.Page_GroupListOptions.Name = "Page_GroupListOptions"
        Me.Page_GroupListOptions.Size = New System.Drawing.Size(514, 264)
        Me.Page_GroupListOptions.TabIndex = 3
        '
        'KryptonPanel9
        '
        Me.KryptonPanel9.Controls.Add(Me.KryptonHeaderGroup3)
        Me.KryptonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel9.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel9.Name = "KryptonPanel9"
        Me.KryptonPanel9.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel9.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel9.TabIndex = 7
        '
        'KryptonHeaderGroup3
        '
        Me.KryptonHeaderGroup3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup3.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup3.Name = "KryptonHeaderGroup3"
        '
        'KryptonHeaderGroup3.Panel
        '
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.chkJoinSynonymeGroupList)
        Me.KryptonHeaderGroup3.Size = New System.Drawing.Size(490, 255)
        Me.KryptonHeaderGroup3.TabIndex = 3
        Me.KryptonHeaderGroup3.ValuesPrimary.Heading = "Weitere Optionen festlegen"
        Me.KryptonHeaderGroup3.ValuesPrimary.Image = Nothing
        '
        'chkJoinSynonymeGroupList
        '
        Me.chkJoinSynonymeGroupList.Location = New System.Drawing.Point(19, 12)
        Me.chkJoinSynonymeGroupList.Name = "chkJoinSynonymeGroupList"
        Me.chkJoinSynonymeGroupList.Size = New System.Drawing.Size(280, 20)
        Me.chkJoinSynonymeGroupList.TabIndex = 9
        Me.chkJoinSynonymeGroupList.Values.Text = "Synonyme mit gültigen Arten zusammenfassen"
        '
        'Page_RasterAuswertung
        '
        Me.Page_RasterAuswertung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_RasterAuswertung.CancelOverFinish = False
        Me.Page_RasterAuswertung.Controls.Add(Me.KryptonPanel3)
        Me.Page_RasterAuswertung.HelpVisible = False
        Me.Page_RasterAuswertung.Location = New System.Drawing.Point(0, 0)
        Me.Page_RasterAuswertung.Name = "Page_RasterAuswertung"
        Me.Page_RasterAuswertung.Size = New System.Drawing.Size(514, 264)
        Me.Page_RasterAuswertung.TabIndex = 3
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel3.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel3.TabIndex = 6
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkJoinSynonymeRasterliste)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cboBundesland_Raster)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cboRasterGenauigkeit_Raster)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cboRaster_Raster)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(490, 255)
        Me.KryptonHeaderGroup1.TabIndex = 3
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Parameterwerte Rasterauswertung"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'chkJoinSynonymeRasterliste
        '
        Me.chkJoinSynonymeRasterliste.Location = New System.Drawing.Point(18, 89)
        Me.chkJoinSynonymeRasterliste.Name = "chkJoinSynonymeRasterliste"
        Me.chkJoinSynonymeRasterliste.Size = New System.Drawing.Size(280, 20)
        Me.chkJoinSynonymeRasterliste.TabIndex = 3
        Me.chkJoinSynonymeRasterliste.Values.Text = "Synonyme mit gültigen Arten zusammenfassen"
        '
        'cboBundesland_Raster
        '
        Me.cboBundesland_Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBundesland_Raster.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Thueringen
        Me.cboBundesland_Raster.IncludeAWZ = False
        Me.cboBundesland_Raster.IncludeDL = True
        Me.cboBundesland_Raster.IncludeNoItem = False
        Me.cboBundesland_Raster.IsLabelBold = False
        Me.cboBundesland_Raster.IsLabelVisible = True
        Me.cboBundesland_Raster.IsReadOnly = False
        Me.cboBundesland_Raster.IsShowActiveBackColor = False
        Me.cboBundesland_Raster.IsShowReadOnlyBackColor = True
        Me.cboBundesland_Raster.Label = "Bundesland"
        Me.cboBundesland_Raster.LabelWidth = 180
        Me.cboBundesland_Raster.Location = New System.Drawing.Point(11, 8)
        Me.cboBundesland_Raster.Name = "cboBundesland_Raster"
        Me.cboBundesland_Raster.Size = New System.Drawing.Size(462, 23)
        Me.cboBundesland_Raster.TabIndex = 0
        Me.cboBundesland_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBundesland_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland_Raster.TextBorderColor = Nothing
        Me.cboBundesland_Raster.TextColor = System.Drawing.Color.Black
        Me.cboBundesland_Raster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBundesland_Raster.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'cboRasterGenauigkeit_Raster
        '
        Me.cboRasterGenauigkeit_Raster.AccessibleName = "Rasterweite"
        Me.cboRasterGenauigkeit_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterGenauigkeit_Raster.AllowedChars = "0123456789"
        Me.cboRasterGenauigkeit_Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRasterGenauigkeit_Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterGenauigkeit_Raster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRasterGenauigkeit_Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterGenauigkeit_Raster.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRasterGenauigkeit_Raster.ButtonImageUser = Nothing
        Me.cboRasterGenauigkeit_Raster.ButtonTabStop = False
        Me.cboRasterGenauigkeit_Raster.ButtonToolTip = ""
        Me.cboRasterGenauigkeit_Raster.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRasterGenauigkeit_Raster.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboRasterGenauigkeit_Raster.ContextMenuInt = Nothing
        Me.cboRasterGenauigkeit_Raster.DisplayMember = ""
        Me.cboRasterGenauigkeit_Raster.DisplayText = ""
        Me.cboRasterGenauigkeit_Raster.DropDownWidth = 80
        Me.cboRasterGenauigkeit_Raster.EingabeToolTip = ""
        Me.cboRasterGenauigkeit_Raster.Einheit = "Label1"
        Me.cboRasterGenauigkeit_Raster.EinheitWidth = 30
        Me.cboRasterGenauigkeit_Raster.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboRasterGenauigkeit_Raster.FileDialog_FilterIndex = 1
        Me.cboRasterGenauigkeit_Raster.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboRasterGenauigkeit_Raster.FileDialog_ShowNewFolderButton = True
        Me.cboRasterGenauigkeit_Raster.ForeColor = System.Drawing.Color.Coral
        Me.cboRasterGenauigkeit_Raster.IsButtonEnabled = True
        Me.cboRasterGenauigkeit_Raster.IsButtonVisible = False
        Me.cboRasterGenauigkeit_Raster.IsCheckForDistinctValues = True
        Me.cboRasterGenauigkeit_Raster.IsCheckForListItems = False
        Me.cboRasterGenauigkeit_Raster.IsDisableEvents = False
        Me.cboRasterGenauigkeit_Raster.IsEinheitVisible = False
        Me.cboRasterGenauigkeit_Raster.IsLabelBold = False
        Me.cboRasterGenauigkeit_Raster.IsLabelVisible = True
        Me.cboRasterGenauigkeit_Raster.IsMultiLine = False
        Me.cboRasterGenauigkeit_Raster.IsReadOnly = False
        Me.cboRasterGenauigkeit_Raster.IsShowActiveBackColor = False
        Me.cboRasterGenauigkeit_Raster.IsShowReadOnlyBackColor = True
        Me.cboRasterGenauigkeit_Raster.IsSorted = True
        Me.cboRasterGenauigkeit_Raster.IsUseAdjustWidthComboBox = True
        Me.cboRasterGenauigkeit_Raster.Label = "Rasterweite"
        Me.cboRasterGenauigkeit_Raster.LabelWidth = 180
        Me.cboRasterGenauigkeit_Raster.Location = New System.Drawing.Point(11, 62)
        Me.cboRasterGenauigkeit_Raster.MaxLength = 0
        Me.cboRasterGenauigkeit_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterGenauigkeit_Raster.Name = "cboRasterGenauigkeit_Raster"
        Me.cboRasterGenauigkeit_Raster.OLEDBConnection = Nothing
        Me.cboRasterGenauigkeit_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterGenauigkeit_Raster.SelectOnFocus = True
        Me.cboRasterGenauigkeit_Raster.SelectSQL = ""
        Me.cboRasterGenauigkeit_Raster.Size = New System.Drawing.Size(462, 21)
        Me.cboRasterGenauigkeit_Raster.TabIndex = 2
        Me.cboRasterGenauigkeit_Raster.TagExt = Nothing
        Me.cboRasterGenauigkeit_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterGenauigkeit_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Raster.TextBorderColor = Nothing
        Me.cboRasterGenauigkeit_Raster.TextColor = System.Drawing.Color.Black
        Me.cboRasterGenauigkeit_Raster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboRasterGenauigkeit_Raster.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRasterGenauigkeit_Raster.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboRasterGenauigkeit_Raster.Value = ""
        Me.cboRasterGenauigkeit_Raster.ValueMember = ""
        '
        'cboRaster_Raster
        '
        Me.cboRaster_Raster.AccessibleName = "Raster"
        Me.cboRaster_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRaster_Raster.AllowedChars = "0123456789"
        Me.cboRaster_Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRaster_Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRaster_Raster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRaster_Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRaster_Raster.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRaster_Raster.ButtonImageUser = Nothing
        Me.cboRaster_Raster.ButtonTabStop = False
        Me.cboRaster_Raster.ButtonToolTip = ""
        Me.cboRaster_Raster.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRaster_Raster.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboRaster_Raster.ContextMenuInt = Nothing
        Me.cboRaster_Raster.DisplayMember = ""
        Me.cboRaster_Raster.DisplayText = ""
        Me.cboRaster_Raster.DropDownWidth = 80
        Me.cboRaster_Raster.EingabeToolTip = ""
        Me.cboRaster_Raster.Einheit = "Label1"
        Me.cboRaster_Raster.EinheitWidth = 30
        Me.cboRaster_Raster.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboRaster_Raster.FileDialog_FilterIndex = 1
        Me.cboRaster_Raster.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboRaster_Raster.FileDialog_ShowNewFolderButton = True
        Me.cboRaster_Raster.ForeColor = System.Drawing.Color.Coral
        Me.cboRaster_Raster.IsButtonEnabled = True
        Me.cboRaster_Raster.IsButtonVisible = False
        Me.cboRaster_Raster.IsCheckForDistinctValues = True
        Me.cboRaster_Raster.IsCheckForListItems = False
        Me.cboRaster_Raster.IsDisableEvents = False
        Me.cboRaster_Raster.IsEinheitVisible = False
        Me.cboRaster_Raster.IsLabelBold = False
        Me.cboRaster_Raster.IsLabelVisible = True
        Me.cboRaster_Raster.IsMultiLine = False
        Me.cboRaster_Raster.IsReadOnly = False
        Me.cboRaster_Raster.IsShowActiveBackColor = False
        Me.cboRaster_Raster.IsShowReadOnlyBackColor = True
        Me.cboRaster_Raster.IsSorted = True
        Me.cboRaster_Raster.IsUseAdjustWidthComboBox = True
        Me.cboRaster_Raster.Label = "Raster"
        Me.cboRaster_Raster.LabelWidth = 180
        Me.cboRaster_Raster.Location = New System.Drawing.Point(11, 35)
        Me.cboRaster_Raster.MaxLength = 0
        Me.cboRaster_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRaster_Raster.Name = "cboRaster_Raster"
        Me.cboRaster_Raster.OLEDBConnection = Nothing
        Me.cboRaster_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRaster_Raster.SelectOnFocus = True
        Me.cboRaster_Raster.SelectSQL = ""
        Me.cboRaster_Raster.Size = New System.Drawing.Size(462, 21)
        Me.cboRaster_Raster.TabIndex = 1
        Me.cboRaster_Raster.TagExt = Nothing
        Me.cboRaster_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRaster_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRaster_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRaster_Raster.TextBorderColor = Nothing
        Me.cboRaster_Raster.TextColor = System.Drawing.Color.Black
        Me.cboRaster_Raster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboRaster_Raster.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRaster_Raster.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboRaster_Raster.Value = ""
        Me.cboRaster_Raster.ValueMember = ""
        '
        'Page_Orogramm
        '
        Me.Page_Orogramm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Orogramm.CancelOverFinish = False
        Me.Page_Orogramm.Controls.Add(Me.KryptonPanel5)
        Me.Page_Orogramm.HelpVisible = False
        Me.Page_Orogramm.Location = New System.Drawing.Point(0, 0)
        Me.Page_Orogramm.Name = "Page_Orogramm"
        Me.Page_Orogramm.Size = New System.Drawing.Size(514, 264)
        Me.Page_Orogramm.TabIndex = 4
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel5.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel5.TabIndex = 7
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.chkHeightShowNoValue)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.chkHeightShowHeigher)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.chkHeightShowLower)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtStepHeight)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtMaxHeight)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtMinHeight)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(490, 255)
        Me.KryptonHeaderGroup2.TabIndex = 3
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Parameterwerte Orogramm"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'chkHeightShowNoValue
        '
        Me.chkHeightShowNoValue.Location = New System.Drawing.Point(18, 141)
        Me.chkHeightShowNoValue.Name = "chkHeightShowNoValue"
        Me.chkHeightShowNoValue.Size = New System.Drawing.Size(273, 20)
        Me.chkHeightShowNoValue.TabIndex = 13
        Me.chkHeightShowNoValue.Values.Text = "Beobachtungen ohne Höhenangabe anzeigen"
        '
        'chkHeightShowHeigher
        '
        Me.chkHeightShowHeigher.Location = New System.Drawing.Point(18, 115)
        Me.chkHeightShowHeigher.Name = "chkHeightShowHeigher"
        Me.chkHeightShowHeigher.Size = New System.Drawing.Size(234, 20)
        Me.chkHeightShowHeigher.TabIndex = 12
        Me.chkHeightShowHeigher.Values.Text = "Werte oberhalb der Endhöhe anzeigen"
        '
        'chkHeightShowLower
        '
        Me.chkHeightShowLower.Location = New System.Drawing.Point(18, 89)
        Me.chkHeightShowLower.Name = "chkHeightShowLower"
        Me.chkHeightShowLower.Size = New System.Drawing.Size(243, 20)
        Me.chkHeightShowLower.TabIndex = 11
        Me.chkHeightShowLower.Values.Text = "Werte unterhalb der Starthöhe anzeigen"
        '
        'txtStepHeight
        '
        Me.txtStepHeight.AccessibleName = "Abstufung"
        Me.txtStepHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStepHeight.AllowedChars = "0123456789"
        Me.txtStepHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStepHeight.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStepHeight.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStepHeight.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStepHeight.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStepHeight.ButtonImageUser = Nothing
        Me.txtStepHeight.ButtonTabStop = False
        Me.txtStepHeight.ButtonToolTip = ""
        Me.txtStepHeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStepHeight.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStepHeight.ContextMenuInt = Nothing
        Me.txtStepHeight.DisplayMember = ""
        Me.txtStepHeight.DisplayText = ""
        Me.txtStepHeight.DropDownWidth = 80
        Me.txtStepHeight.EingabeToolTip = ""
        Me.txtStepHeight.Einheit = "m"
        Me.txtStepHeight.EinheitWidth = 20
        Me.txtStepHeight.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStepHeight.FileDialog_FilterIndex = 1
        Me.txtStepHeight.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStepHeight.FileDialog_ShowNewFolderButton = True
        Me.txtStepHeight.ForeColor = System.Drawing.Color.Coral
        Me.txtStepHeight.IsButtonEnabled = True
        Me.txtStepHeight.IsButtonVisible = False
        Me.txtStepHeight.IsCheckForDistinctValues = True
        Me.txtStepHeight.IsCheckForListItems = False
        Me.txtStepHeight.IsDisableEvents = False
        Me.txtStepHeight.IsEinheitVisible = True
        Me.txtStepHeight.IsLabelBold = False
        Me.txtStepHeight.IsLabelVisible = True
        Me.txtStepHeight.IsMultiLine = False
        Me.txtStepHeight.IsReadOnly = False
        Me.txtStepHeight.IsShowActiveBackColor = False
        Me.txtStepHeight.IsShowReadOnlyBackColor = True
        Me.txtStepHeight.IsSorted = True
        Me.txtStepHeight.IsUseAdjustWidthComboBox = True
        Me.txtStepHeight.Label = "Abstufung"
        Me.txtStepHeight.LabelWidth = 120
        Me.txtStepHeight.Location = New System.Drawing.Point(11, 62)
        Me.txtStepHeight.MaxLength = 4
        Me.txtStepHeight.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStepHeight.Name = "txtStepHeight"
        Me.txtStepHeight.OLEDBConnection = Nothing
        Me.txtStepHeight.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStepHeight.SelectOnFocus = True
        Me.txtStepHeight.SelectSQL = ""
        Me.txtStepHeight.Size = New System.Drawing.Size(461, 21)
        Me.txtStepHeight.TabIndex = 10
        Me.txtStepHeight.TagExt = Nothing
        Me.txtStepHeight.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStepHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStepHeight.TextBackColor = System.Drawing.Color.White
        Me.txtStepHeight.TextBorderColor = Nothing
        Me.txtStepHeight.TextColor = System.Drawing.Color.Black
        Me.txtStepHeight.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStepHeight.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStepHeight.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStepHeight.Value = ""
        Me.txtStepHeight.ValueMember = ""
        '
        'txtMaxHeight
        '
        Me.txtMaxHeight.AccessibleName = "Endhöhe"
        Me.txtMaxHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMaxHeight.AllowedChars = "0123456789"
        Me.txtMaxHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMaxHeight.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxHeight.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaxHeight.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxHeight.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMaxHeight.ButtonImageUser = Nothing
        Me.txtMaxHeight.ButtonTabStop = False
        Me.txtMaxHeight.ButtonToolTip = ""
        Me.txtMaxHeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMaxHeight.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMaxHeight.ContextMenuInt = Nothing
        Me.txtMaxHeight.DisplayMember = ""
        Me.txtMaxHeight.DisplayText = ""
        Me.txtMaxHeight.DropDownWidth = 80
        Me.txtMaxHeight.EingabeToolTip = ""
        Me.txtMaxHeight.Einheit = "m"
        Me.txtMaxHeight.EinheitWidth = 20
        Me.txtMaxHeight.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMaxHeight.FileDialog_FilterIndex = 1
        Me.txtMaxHeight.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMaxHeight.FileDialog_ShowNewFolderButton = True
        Me.txtMaxHeight.ForeColor = System.Drawing.Color.Coral
        Me.txtMaxHeight.IsButtonEnabled = True
        Me.txtMaxHeight.IsButtonVisible = False
        Me.txtMaxHeight.IsCheckForDistinctValues = True
        Me.txtMaxHeight.IsCheckForListItems = False
        Me.txtMaxHeight.IsDisableEvents = False
        Me.txtMaxHeight.IsEinheitVisible = True
        Me.txtMaxHeight.IsLabelBold = False
        Me.txtMaxHeight.IsLabelVisible = True
        Me.txtMaxHeight.IsMultiLine = False
        Me.txtMaxHeight.IsReadOnly = False
        Me.txtMaxHeight.IsShowActiveBackColor = False
        Me.txtMaxHeight.IsShowReadOnlyBackColor = True
        Me.txtMaxHeight.IsSorted = True
        Me.txtMaxHeight.IsUseAdjustWidthComboBox = True
        Me.txtMaxHeight.Label = "Endhöhe"
        Me.txtMaxHeight.LabelWidth = 120
        Me.txtMaxHeight.Location = New System.Drawing.Point(11, 35)
        Me.txtMaxHeight.MaxLength = 4
        Me.txtMaxHeight.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxHeight.Name = "txtMaxHeight"
        Me.txtMaxHeight.OLEDBConnection = Nothing
        Me.txtMaxHeight.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxHeight.SelectOnFocus = True
        Me.txtMaxHeight.SelectSQL = ""
        Me.txtMaxHeight.Size = New System.Drawing.Size(461, 21)
        Me.txtMaxHeight.TabIndex = 9
        Me.txtMaxHeight.TagExt = Nothing
        Me.txtMaxHeight.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaxHeight.TextBackColor = System.Drawing.Color.White
        Me.txtMaxHeight.TextBorderColor = Nothing
        Me.txtMaxHeight.TextColor = System.Drawing.Color.Black
        Me.txtMaxHeight.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMaxHeight.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMaxHeight.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMaxHeight.Value = ""
        Me.txtMaxHeight.ValueMember = ""
        '
        'txtMinHeight
        '
        Me.txtMinHeight.AccessibleName = "Starthöhe"
        Me.txtMinHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMinHeight.AllowedChars = "0123456789"
        Me.txtMinHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMinHeight.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinHeight.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMinHeight.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMinHeight.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMinHeight.ButtonImageUser = Nothing
        Me.txtMinHeight.ButtonTabStop = False
        Me.txtMinHeight.ButtonToolTip = ""
        Me.txtMinHeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMinHeight.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMinHeight.ContextMenuInt = Nothing
        Me.txtMinHeight.DisplayMember = ""
        Me.txtMinHeight.DisplayText = ""
        Me.txtMinHeight.DropDownWidth = 80
        Me.txtMinHeight.EingabeToolTip = ""
        Me.txtMinHeight.Einheit = "m"
        Me.txtMinHeight.EinheitWidth = 20
        Me.txtMinHeight.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMinHeight.FileDialog_FilterIndex = 1
        Me.txtMinHeight.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMinHeight.FileDialog_ShowNewFolderButton = True
        Me.txtMinHeight.ForeColor = System.Drawing.Color.Coral
        Me.txtMinHeight.IsButtonEnabled = True
        Me.txtMinHeight.IsButtonVisible = False
        Me.txtMinHeight.IsCheckForDistinctValues = True
        Me.txtMinHeight.IsCheckForListItems = False
        Me.txtMinHeight.IsDisableEvents = False
        Me.txtMinHeight.IsEinheitVisible = True
        Me.txtMinHeight.IsLabelBold = False
        Me.txtMinHeight.IsLabelVisible = True
        Me.txtMinHeight.IsMultiLine = False
        Me.txtMinHeight.IsReadOnly = False
        Me.txtMinHeight.IsShowActiveBackColor = False
        Me.txtMinHeight.IsShowReadOnlyBackColor = True
        Me.txtMinHeight.IsSorted = True
        Me.txtMinHeight.IsUseAdjustWidthComboBox = True
        Me.txtMinHeight.Label = "Starthöhe"
        Me.txtMinHeight.LabelWidth = 120
        Me.txtMinHeight.Location = New System.Drawing.Point(11, 8)
        Me.txtMinHeight.MaxLength = 4
        Me.txtMinHeight.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMinHeight.Name = "txtMinHeight"
        Me.txtMinHeight.OLEDBConnection = Nothing
        Me.txtMinHeight.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMinHeight.SelectOnFocus = True
        Me.txtMinHeight.SelectSQL = ""
        Me.txtMinHeight.Size = New System.Drawing.Size(461, 21)
        Me.txtMinHeight.TabIndex = 8
        Me.txtMinHeight.TagExt = Nothing
        Me.txtMinHeight.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMinHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMinHeight.TextBackColor = System.Drawing.Color.White
        Me.txtMinHeight.TextBorderColor = Nothing
        Me.txtMinHeight.TextColor = System.Drawing.Color.Black
        Me.txtMinHeight.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMinHeight.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMinHeight.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMinHeight.Value = ""
        Me.txtMinHeight.ValueMember = ""
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFile.CancelOverFinish = False
        Me.Page_ShapeFile.Controls.Add(Me.KryptonPanel8)
        Me.Page_ShapeFile.HelpVisible = False
        Me.Page_ShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(514, 264)
        Me.Page_ShapeFile.TabIndex = 5
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonHeaderGroup5)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel8.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel8.TabIndex = 7
        '
        'KryptonHeaderGroup5
        '
        Me.KryptonHeaderGroup5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup5.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup5.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup5.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup5.Name = "KryptonHeaderGroup5"
        '
        'KryptonHeaderGroup5.Panel
        '
        Me.KryptonHeaderGroup5.Panel.Controls.Add(Me.txtShapeField)
        Me.KryptonHeaderGroup5.Panel.Controls.Add(Me.cboEPSGShape)
        Me.KryptonHeaderGroup5.Panel.Controls.Add(Me.txtShapeFile)
        Me.KryptonHeaderGroup5.Size = New System.Drawing.Size(490, 255)
        Me.KryptonHeaderGroup5.TabIndex = 3
        Me.KryptonHeaderGroup5.ValuesPrimary.Heading = "Polygon-Shape-Datei auswählen"
        Me.KryptonHeaderGroup5.ValuesPrimary.Image = Nothing
        '
        'txtShapeField
        '
        Me.txtShapeField.AccessibleName = "Attributfeld"
        Me.txtShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtShapeField.AllowedChars = ""
        Me.txtShapeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeField.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeField.ButtonImageUser = Nothing
        Me.txtShapeField.ButtonTabStop = False
        Me.txtShapeField.ButtonToolTip = ""
        Me.txtShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeField.ContextMenuInt = Nothing
        Me.txtShapeField.DisplayMember = ""
        Me.txtShapeField.DisplayText = ""
        Me.txtShapeField.DropDownWidth = 80
        Me.txtShapeField.EingabeToolTip = ""
        Me.txtShapeField.Einheit = "Label1"
        Me.txtShapeField.EinheitWidth = 30
        Me.txtShapeField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeField.FileDialog_FilterIndex = 1
        Me.txtShapeField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeField.FileDialog_ShowNewFolderButton = True
        Me.txtShapeField.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeField.IsButtonEnabled = True
        Me.txtShapeField.IsButtonVisible = False
        Me.txtShapeField.IsCheckForDistinctValues = True
        Me.txtShapeField.IsCheckForListItems = False
        Me.txtShapeField.IsDisableEvents = False
        Me.txtShapeField.IsEinheitVisible = False
        Me.txtShapeField.IsLabelBold = False
        Me.txtShapeField.IsLabelVisible = True
        Me.txtShapeField.IsMultiLine = False
        Me.txtShapeField.IsReadOnly = False
        Me.txtShapeField.IsShowActiveBackColor = False
        Me.txtShapeField.IsShowReadOnlyBackColor = True
        Me.txtShapeField.IsSorted = True
        Me.txtShapeField.IsUseAdjustWidthComboBox = True
        Me.txtShapeField.Label = "Attributfeld"
        Me.txtShapeField.LabelWidth = 160
        Me.txtShapeField.Location = New System.Drawing.Point(11, 64)
        Me.txtShapeField.MaxLength = 0
        Me.txtShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeField.Name = "txtShapeField"
        Me.txtShapeField.OLEDBConnection = Nothing
        Me.txtShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeField.SelectOnFocus = True
        Me.txtShapeField.SelectSQL = ""
        Me.txtShapeField.Size = New System.Drawing.Size(461, 21)
        Me.txtShapeField.TabIndex = 9
        Me.txtShapeField.TagExt = Nothing
        Me.txtShapeField.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeField.TextBackColor = System.Drawing.Color.White
        Me.txtShapeField.TextBorderColor = Nothing
        Me.txtShapeField.TextColor = System.Drawing.Color.Black
        Me.txtShapeField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeField.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtShapeField.Value = ""
        Me.txtShapeField.ValueMember = ""
        '
        'cboEPSGShape
        '
        Me.cboEPSGShape.AllowedSystems = ""
        Me.cboEPSGShape.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauss_Krueger3_Pulkovo42_83
        Me.cboEPSGShape.IsLabelBold = False
        Me.cboEPSGShape.IsLabelVisible = True
        Me.cboEPSGShape.IsReadOnly = False
        Me.cboEPSGShape.IsShowActiveBackColor = False
        Me.cboEPSGShape.IsShowReadOnlyBackColor = True
        Me.cboEPSGShape.Label = "Referenzsystem"
        Me.cboEPSGShape.LabelWidth = 160
        Me.cboEPSGShape.Location = New System.Drawing.Point(11, 36)
        Me.cboEPSGShape.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSGShape.Name = "cboEPSGShape"
        Me.cboEPSGShape.NotAllowedSystems = ""
        Me.cboEPSGShape.Size = New System.Drawing.Size(461, 21)
        Me.cboEPSGShape.TabIndex = 8
        Me.cboEPSGShape.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEPSGShape.TextBackColor = System.Drawing.Color.White
        Me.cboEPSGShape.TextBorderColor = Nothing
        Me.cboEPSGShape.TextColor = System.Drawing.Color.Black
        Me.cboEPSGShape.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboEPSGShape.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleName = "Polygon-Shape-Datei"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonImageUser = Nothing
        Me.txtShapeFile.ButtonTabStop = False
        Me.txtShapeFile.ButtonToolTip = ""
        Me.txtShapeFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeFile.ContextMenuInt = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.DropDownWidth = 80
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.Einheit = "Label1"
        Me.txtShapeFile.EinheitWidth = 30
        Me.txtShapeFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeFile.FileDialog_FilterIndex = 1
        Me.txtShapeFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeFile.FileDialog_ShowNewFolderButton = True
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = True
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsDisableEvents = False
        Me.txtShapeFile.IsEinheitVisible = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = True
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = False
        Me.txtShapeFile.IsShowActiveBackColor = False
        Me.txtShapeFile.IsShowReadOnlyBackColor = True
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.IsUseAdjustWidthComboBox = True
        Me.txtShapeFile.Label = "Polygon-Shape-Datei"
        Me.txtShapeFile.LabelWidth = 160
        Me.txtShapeFile.Location = New System.Drawing.Point(11, 8)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(461, 21)
        Me.txtShapeFile.TabIndex = 7
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextBorderColor = Nothing
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'Page_ShapeElements
        '
        Me.Page_ShapeElements.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeElements.CancelOverFinish = False
        Me.Page_ShapeElements.Controls.Add(Me.KryptonPanel7)
        Me.Page_ShapeElements.HelpVisible = False
        Me.Page_ShapeElements.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeElements.Name = "Page_ShapeElements"
        Me.Page_ShapeElements.Size = New System.Drawing.Size(514, 264)
        Me.Page_ShapeElements.TabIndex = 6
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.HeaderGroupShapeElements)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel7.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel7.TabIndex = 7
        '
        'HeaderGroupShapeElements
        '
        Me.HeaderGroupShapeElements.AllowButtonSpecToolTips = True
        Me.HeaderGroupShapeElements.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.HeaderGroupShapeElements.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdGebietsliste_ShapeElements_CheckAll, Me.cmdGebietsliste_ShapeElements_CheckNone})
        Me.HeaderGroupShapeElements.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupShapeElements.Location = New System.Drawing.Point(12, 6)
        Me.HeaderGroupShapeElements.Name = "HeaderGroupShapeElements"
        '
        'HeaderGroupShapeElements.Panel
        '
        Me.HeaderGroupShapeElements.Panel.Controls.Add(Me.lstGebietsliste_ShapeElements)
        Me.HeaderGroupShapeElements.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderGroupShapeElements.Size = New System.Drawing.Size(490, 255)
        Me.HeaderGroupShapeElements.TabIndex = 3
        Me.HeaderGroupShapeElements.ValuesPrimary.Heading = "Elemente für die Auswertung auswählen"
        Me.HeaderGroupShapeElements.ValuesPrimary.Image = Nothing
        Me.HeaderGroupShapeElements.ValuesSecondary.Description = "Description"
        Me.HeaderGroupShapeElements.ValuesSecondary.Heading = "Heading"
        '
        'cmdGebietsliste_ShapeElements_CheckAll
        '
        Me.cmdGebietsliste_ShapeElements_CheckAll.ToolTipTitle = "Alle enthaltenen Elemente auswählen"
        Me.cmdGebietsliste_ShapeElements_CheckAll.UniqueName = "b2c9b3699b764214a757726ba15cbc5b"
        '
        'cmdGebietsliste_ShapeElements_CheckNone
        '
        Me.cmdGebietsliste_ShapeElements_CheckNone.ToolTipTitle = "Auswahl aufheben"
        Me.cmdGebietsliste_ShapeElements_CheckNone.UniqueName = "7ef23450feb346a381af6b15f66c3ace"
        '
        'lstGebietsliste_ShapeElements
        '
        Me.lstGebietsliste_ShapeElements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGebietsliste_ShapeElements.Location = New System.Drawing.Point(10, 10)
        Me.lstGebietsliste_ShapeElements.Name = "lstGebietsliste_ShapeElements"
        Me.lstGebietsliste_ShapeElements.Size = New System.Drawing.Size(468, 191)
        Me.lstGebietsliste_ShapeElements.TabIndex = 0
        '
        'Page_ShapeFields
        '
        Me.Page_ShapeFields.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFields.CancelOverFinish = False
        Me.Page_ShapeFields.Controls.Add(Me.KryptonPanel6)
        Me.Page_ShapeFields.HelpVisible = False
        Me.Page_ShapeFields.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFields.Name = "Page_ShapeFields"
        Me.Page_ShapeFields.Size = New System.Drawing.Size(514, 264)
        Me.Page_ShapeFields.TabIndex = 7
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.HeaderGroupShapeFields)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel6.Size = New System.Drawing.Size(514, 264)
        Me.KryptonPanel6.TabIndex = 7
        '
        'HeaderGroupShapeFields
        '
        Me.HeaderGroupShapeFields.AllowButtonSpecToolTips = True
        Me.HeaderGroupShapeFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.HeaderGroupShapeFields.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdGebietsliste_ShapeFields_CheckAll, Me.cmdGebietsliste_ShapeFields_CheckNone})
        Me.HeaderGroupShapeFields.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupShapeFields.Location = New System.Drawing.Point(12, 6)
        Me.HeaderGroupShapeFields.Name = "HeaderGroupShapeFields"
        '
        'HeaderGroupShapeFields.Panel
        '
        Me.HeaderGroupShapeFields.Panel.Controls.Add(Me.lstGebietsliste_ShapeFields)
        Me.HeaderGroupShapeFields.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderGroupShapeFields.Size = New System.Drawing.Size(490, 255)
        Me.HeaderGroupShapeFields.TabIndex = 3
        Me.HeaderGroupShapeFields.ValuesPrimary.Heading = "Attributfelder für die Auswertung"
        Me.HeaderGroupShapeFields.ValuesPrimary.Image = Nothing
        Me.HeaderGroupShapeFields.ValuesSecondary.Description = "Description"
        Me.HeaderGroupShapeFields.ValuesSecondary.Heading = "Heading"
        '
        'cmdGebietsliste_ShapeFields_CheckAll
        '
        Me.cmdGebietsliste_ShapeFields_CheckAll.ToolTipTitle = "Alle Attributfelder auswählen"
        Me.cmdGebietsliste_ShapeFields_CheckAll.UniqueName = "2ad702e9cd6a4d628cc3549f5037321a"
        '
        'cmdGebietsliste_ShapeFields_CheckNone
        '
        Me.cmdGebietsliste_ShapeFields_CheckNone.ToolTipTitle = "Auswahl aufheben"
        Me.cmdGebietsliste_ShapeFields_CheckNone.UniqueName = "06dcb29f1f2d478bbea66d71a8da583f"
        '
        'lstGebietsliste_ShapeFields
        '
        Me.lstGebietsliste_ShapeFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGebietsliste_ShapeFields.Location = New System.Drawing.Point(10, 10)
        Me.lstGebietsliste_ShapeFields.Name = "lstGebietsliste_ShapeFields"
        Me.lstGebietsliste_ShapeFields.Size = New System.Drawing.Size(468, 191)
        Me.lstGebietsliste_ShapeFields.TabIndex = 1
        '
        'frmAssiAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 375)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiAnalysis"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = cApplicationName
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        Me.KryptonGroupBox2.Panel.PerformLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        Me.panChartDrawMode.ResumeLayout(False)
        Me.panChartDrawMode.PerformLayout()
        CType(Me.Page_Rasterfrequenz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Rasterfrequenz.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        Me.KryptonGroupBox1.Panel.PerformLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        CType(Me.Page_GroupList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_GroupList.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        Me.KryptonGroupBox3.Panel.PerformLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
        CType(Me.Page_GroupListOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_GroupListOptions.ResumeLayout(False)
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel9.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup3.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.ResumeLayout(False)
        CType(Me.Page_RasterAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_RasterAuswertung.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.Page_Orogramm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Orogramm.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup2.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel8.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup5.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup5.ResumeLayout(False)
        CType(Me.Page_ShapeElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeElements.ResumeLayout(False)
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel7.ResumeLayout(False)
        CType(Me.HeaderGroupShapeElements.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupShapeElements.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupShapeElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupShapeElements.ResumeLayout(False)
        CType(Me.Page_ShapeFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFields.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.HeaderGroupShapeFields.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupShapeFields.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupShapeFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupShapeFields.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
