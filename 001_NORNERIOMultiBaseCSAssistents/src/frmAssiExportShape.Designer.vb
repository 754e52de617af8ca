Partial Class frmAssiExportShape
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wichtig für den Designer.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportShape))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Datasource = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_DataFilter = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonGroupBox6 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBeringung = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_ShapeFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkAddWorkerItems = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtLayerName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Referenzsystem = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.Page_Properties_Transponierte_Orte = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Elementauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdSaveFields = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdOpenFields = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.TreeListView = New WinControls.ListView.TreeListView()
        Me.txtStandardFields = New System.Windows.Forms.TextBox()
        Me.Page_Properties_BatBase = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtBatBase_ZentralY = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBatBase_ZentralX = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkBatBase_Zentralpunkt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtBatBase_OrtstypAggregieren = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.chkBatBase_UseAllDataFromRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtBatBase_Exportmodus = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Properties_Herausgabe = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox7 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkExportBehoerdenintern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Properties_Verbreitungsgebiet = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox8 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboBuffer = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Raster = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel10 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox10 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboRasterModus_Raster = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboRasterGenauigkeit_Raster = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboRaster_Raster = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Raster_Beobachtungen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel11 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox11 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.opt_LowToleranz_UseRasterGenauigkeit = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.opt_LowToleranz_UseBeobachtung = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.opt_LowToleranz_NoExport = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonGroupBox12 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboRasterGenauigkeit_Beobachtungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Samson = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel12 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox9 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkSamsonUseBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSamsonUseBewertungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtJahrSamson = New NORNERIO.Standard.Controls.Eingabe()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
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
        CType(Me.Page_DataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataFilter.SuspendLayout()
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel7.SuspendLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox5.Panel.SuspendLayout()
        Me.KryptonGroupBox5.SuspendLayout()
        CType(Me.KryptonGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox6.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox6.Panel.SuspendLayout()
        Me.KryptonGroupBox6.SuspendLayout()
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShapeFile.Panel.SuspendLayout()
        Me.grpShapeFile.SuspendLayout()
        CType(Me.Page_Referenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Referenzsystem.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.Panel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Page_Properties_Transponierte_Orte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Transponierte_Orte.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        CType(Me.Page_Elementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Elementauswahl.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.Panel.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Page_Properties_BatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_BatBase.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
        CType(Me.Page_Properties_Herausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Herausgabe.SuspendLayout()
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel8.SuspendLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox7.Panel.SuspendLayout()
        Me.KryptonGroupBox7.SuspendLayout()
        CType(Me.Page_Properties_Verbreitungsgebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Verbreitungsgebiet.SuspendLayout()
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel9.SuspendLayout()
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox8.Panel.SuspendLayout()
        Me.KryptonGroupBox8.SuspendLayout()
        CType(Me.Page_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Raster.SuspendLayout()
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel10.SuspendLayout()
        CType(Me.KryptonGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox10.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox10.Panel.SuspendLayout()
        Me.KryptonGroupBox10.SuspendLayout()
        CType(Me.Page_Raster_Beobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Raster_Beobachtungen.SuspendLayout()
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel11.SuspendLayout()
        CType(Me.KryptonGroupBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox11.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox11.Panel.SuspendLayout()
        Me.KryptonGroupBox11.SuspendLayout()
        CType(Me.KryptonGroupBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox12.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox12.Panel.SuspendLayout()
        Me.KryptonGroupBox12.SuspendLayout()
        CType(Me.Page_Samson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Samson.SuspendLayout()
        CType(Me.KryptonPanel12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel12.SuspendLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox9.Panel.SuspendLayout()
        Me.KryptonGroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(404, 399)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(324, 399)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(559, 399)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(479, 399)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_DataFilter
        Me.WizardControl.Size = New System.Drawing.Size(639, 427)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datasource, Me.Page_DataFilter, Me.Page_ShapeFile, Me.Page_Referenzsystem, Me.Page_Properties_Transponierte_Orte, Me.Page_Elementauswahl, Me.Page_Properties_BatBase, Me.Page_Properties_Herausgabe, Me.Page_Properties_Verbreitungsgebiet, Me.Page_Raster, Me.Page_Raster_Beobachtungen, Me.Page_Samson}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(568, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(639, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(122, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Datenfilter festlegen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(542, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Hier können Sie einen Filter für die Eingangsdaten festlegen."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_DataFilter)
        Me.WizardContainer.Controls.Add(Me.Page_ShapeFile)
        Me.WizardContainer.Controls.Add(Me.Page_Referenzsystem)
        Me.WizardContainer.Controls.Add(Me.Page_Properties_Transponierte_Orte)
        Me.WizardContainer.Controls.Add(Me.Page_Elementauswahl)
        Me.WizardContainer.Controls.Add(Me.Page_Properties_BatBase)
        Me.WizardContainer.Controls.Add(Me.Page_Properties_Herausgabe)
        Me.WizardContainer.Controls.Add(Me.Page_Properties_Verbreitungsgebiet)
        Me.WizardContainer.Controls.Add(Me.Page_Raster)
        Me.WizardContainer.Controls.Add(Me.Page_Raster_Beobachtungen)
        Me.WizardContainer.Controls.Add(Me.Page_Samson)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(639, 316)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datasource
        '
        Me.Page_Datasource.BackEnabled = False
        Me.Page_Datasource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datasource.CancelOverFinish = False
        Me.Page_Datasource.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datasource.FinishEnabled = False
        Me.Page_Datasource.HelpVisible = False
        Me.Page_Datasource.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(639, 316)
        Me.Page_Datasource.TabIndex = 3
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel4.TabIndex = 3
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(615, 307)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(11, 34)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(133, 20)
        Me.optDataBase.TabIndex = 2
        Me.optDataBase.Values.Text = "Gesamte Datenbank"
        '
        'optFilter
        '
        Me.optFilter.Checked = True
        Me.optFilter.Location = New System.Drawing.Point(11, 8)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Size = New System.Drawing.Size(101, 20)
        Me.optFilter.TabIndex = 1
        Me.optFilter.Values.Text = "Aktueller Filter"
        '
        'Page_DataFilter
        '
        Me.Page_DataFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_DataFilter.CancelOverFinish = False
        Me.Page_DataFilter.Controls.Add(Me.KryptonPanel7)
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.HelpVisible = False
        Me.Page_DataFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(639, 316)
        Me.Page_DataFilter.TabIndex = 4
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox5)
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox6)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel7.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel7.TabIndex = 6
        '
        'KryptonGroupBox5
        '
        Me.KryptonGroupBox5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox5.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox5.HeaderVisibleSecondary = False
        Me.KryptonGroupBox5.Location = New System.Drawing.Point(12, 103)
        Me.KryptonGroupBox5.Name = "KryptonGroupBox5"
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.txtWinterEnde)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.txtWinterStart)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboZeitraumModus)
        Me.KryptonGroupBox5.Size = New System.Drawing.Size(615, 210)
        Me.KryptonGroupBox5.TabIndex = 4
        Me.KryptonGroupBox5.ValuesPrimary.Heading = "Zeitraum des Winterquartieres für Arten festlegen"
        Me.KryptonGroupBox5.ValuesPrimary.Image = Nothing
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AccessibleName = "Winterquartier Ende"
        Me.txtWinterEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterEnde.AllowedChars = "0123456789."
        Me.txtWinterEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWinterEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWinterEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWinterEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWinterEnde.ButtonImageUser = Nothing
        Me.txtWinterEnde.ButtonTabStop = False
        Me.txtWinterEnde.ButtonToolTip = ""
        Me.txtWinterEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWinterEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWinterEnde.ContextMenuInt = Nothing
        Me.txtWinterEnde.DisplayMember = ""
        Me.txtWinterEnde.DisplayText = ""
        Me.txtWinterEnde.DropDownWidth = 80
        Me.txtWinterEnde.EingabeToolTip = ""
        Me.txtWinterEnde.Einheit = "Label1"
        Me.txtWinterEnde.EinheitWidth = 30
        Me.txtWinterEnde.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWinterEnde.FileDialog_FilterIndex = 1
        Me.txtWinterEnde.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWinterEnde.FileDialog_ShowNewFolderButton = True
        Me.txtWinterEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtWinterEnde.IsButtonEnabled = True
        Me.txtWinterEnde.IsButtonVisible = False
        Me.txtWinterEnde.IsCheckForDistinctValues = True
        Me.txtWinterEnde.IsCheckForListItems = False
        Me.txtWinterEnde.IsDisableEvents = False
        Me.txtWinterEnde.IsEinheitVisible = False
        Me.txtWinterEnde.IsLabelBold = False
        Me.txtWinterEnde.IsLabelVisible = True
        Me.txtWinterEnde.IsMultiLine = False
        Me.txtWinterEnde.IsReadOnly = False
        Me.txtWinterEnde.IsShowActiveBackColor = False
        Me.txtWinterEnde.IsShowReadOnlyBackColor = True
        Me.txtWinterEnde.IsSorted = True
        Me.txtWinterEnde.IsUseAdjustWidthComboBox = True
        Me.txtWinterEnde.Label = "Winterquartier Ende"
        Me.txtWinterEnde.LabelWidth = 140
        Me.txtWinterEnde.Location = New System.Drawing.Point(11, 64)
        Me.txtWinterEnde.MaxLength = 0
        Me.txtWinterEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.OLEDBConnection = Nothing
        Me.txtWinterEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWinterEnde.SelectOnFocus = True
        Me.txtWinterEnde.SelectSQL = ""
        Me.txtWinterEnde.Size = New System.Drawing.Size(587, 21)
        Me.txtWinterEnde.TabIndex = 4
        Me.txtWinterEnde.TagExt = Nothing
        Me.txtWinterEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterEnde.TextBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextBorderColor = Nothing
        Me.txtWinterEnde.TextColor = System.Drawing.Color.Black
        Me.txtWinterEnde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtWinterEnde.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWinterEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtWinterEnde.Value = ""
        Me.txtWinterEnde.ValueMember = ""
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AccessibleName = "Winterquartier Start"
        Me.txtWinterStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterStart.AllowedChars = "0123456789."
        Me.txtWinterStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWinterStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWinterStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWinterStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWinterStart.ButtonImageUser = Nothing
        Me.txtWinterStart.ButtonTabStop = False
        Me.txtWinterStart.ButtonToolTip = ""
        Me.txtWinterStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWinterStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWinterStart.ContextMenuInt = Nothing
        Me.txtWinterStart.DisplayMember = ""
        Me.txtWinterStart.DisplayText = ""
        Me.txtWinterStart.DropDownWidth = 80
        Me.txtWinterStart.EingabeToolTip = ""
        Me.txtWinterStart.Einheit = "Label1"
        Me.txtWinterStart.EinheitWidth = 30
        Me.txtWinterStart.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWinterStart.FileDialog_FilterIndex = 1
        Me.txtWinterStart.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWinterStart.FileDialog_ShowNewFolderButton = True
        Me.txtWinterStart.ForeColor = System.Drawing.Color.Coral
        Me.txtWinterStart.IsButtonEnabled = True
        Me.txtWinterStart.IsButtonVisible = False
        Me.txtWinterStart.IsCheckForDistinctValues = True
        Me.txtWinterStart.IsCheckForListItems = False
        Me.txtWinterStart.IsDisableEvents = False
        Me.txtWinterStart.IsEinheitVisible = False
        Me.txtWinterStart.IsLabelBold = False
        Me.txtWinterStart.IsLabelVisible = True
        Me.txtWinterStart.IsMultiLine = False
        Me.txtWinterStart.IsReadOnly = False
        Me.txtWinterStart.IsShowActiveBackColor = False
        Me.txtWinterStart.IsShowReadOnlyBackColor = True
        Me.txtWinterStart.IsSorted = True
        Me.txtWinterStart.IsUseAdjustWidthComboBox = True
        Me.txtWinterStart.Label = "Winterquartier Start"
        Me.txtWinterStart.LabelWidth = 140
        Me.txtWinterStart.Location = New System.Drawing.Point(11, 37)
        Me.txtWinterStart.MaxLength = 0
        Me.txtWinterStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.OLEDBConnection = Nothing
        Me.txtWinterStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWinterStart.SelectOnFocus = True
        Me.txtWinterStart.SelectSQL = ""
        Me.txtWinterStart.Size = New System.Drawing.Size(587, 21)
        Me.txtWinterStart.TabIndex = 3
        Me.txtWinterStart.TagExt = Nothing
        Me.txtWinterStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterStart.TextBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextBorderColor = Nothing
        Me.txtWinterStart.TextColor = System.Drawing.Color.Black
        Me.txtWinterStart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtWinterStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWinterStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtWinterStart.Value = ""
        Me.txtWinterStart.ValueMember = ""
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AccessibleName = "Modus"
        Me.cboZeitraumModus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboZeitraumModus.AllowedChars = ""
        Me.cboZeitraumModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboZeitraumModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboZeitraumModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboZeitraumModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboZeitraumModus.ButtonImageUser = Nothing
        Me.cboZeitraumModus.ButtonTabStop = False
        Me.cboZeitraumModus.ButtonToolTip = ""
        Me.cboZeitraumModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboZeitraumModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboZeitraumModus.ContextMenuInt = Nothing
        Me.cboZeitraumModus.DisplayMember = ""
        Me.cboZeitraumModus.DisplayText = ""
        Me.cboZeitraumModus.DropDownWidth = 80
        Me.cboZeitraumModus.EingabeToolTip = ""
        Me.cboZeitraumModus.Einheit = "Label1"
        Me.cboZeitraumModus.EinheitWidth = 30
        Me.cboZeitraumModus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboZeitraumModus.FileDialog_FilterIndex = 1
        Me.cboZeitraumModus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboZeitraumModus.FileDialog_ShowNewFolderButton = True
        Me.cboZeitraumModus.ForeColor = System.Drawing.Color.Coral
        Me.cboZeitraumModus.IsButtonEnabled = True
        Me.cboZeitraumModus.IsButtonVisible = False
        Me.cboZeitraumModus.IsCheckForDistinctValues = True
        Me.cboZeitraumModus.IsCheckForListItems = False
        Me.cboZeitraumModus.IsDisableEvents = False
        Me.cboZeitraumModus.IsEinheitVisible = False
        Me.cboZeitraumModus.IsLabelBold = False
        Me.cboZeitraumModus.IsLabelVisible = True
        Me.cboZeitraumModus.IsMultiLine = False
        Me.cboZeitraumModus.IsReadOnly = False
        Me.cboZeitraumModus.IsShowActiveBackColor = False
        Me.cboZeitraumModus.IsShowReadOnlyBackColor = True
        Me.cboZeitraumModus.IsSorted = True
        Me.cboZeitraumModus.IsUseAdjustWidthComboBox = True
        Me.cboZeitraumModus.Label = "Modus"
        Me.cboZeitraumModus.LabelWidth = 140
        Me.cboZeitraumModus.Location = New System.Drawing.Point(12, 10)
        Me.cboZeitraumModus.MaxLength = 0
        Me.cboZeitraumModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.OLEDBConnection = Nothing
        Me.cboZeitraumModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboZeitraumModus.SelectOnFocus = True
        Me.cboZeitraumModus.SelectSQL = ""
        Me.cboZeitraumModus.Size = New System.Drawing.Size(586, 21)
        Me.cboZeitraumModus.TabIndex = 2
        Me.cboZeitraumModus.TagExt = Nothing
        Me.cboZeitraumModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboZeitraumModus.TextBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextBorderColor = Nothing
        Me.cboZeitraumModus.TextColor = System.Drawing.Color.Black
        Me.cboZeitraumModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboZeitraumModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboZeitraumModus.Value = ""
        Me.cboZeitraumModus.ValueMember = ""
        '
        'KryptonGroupBox6
        '
        Me.KryptonGroupBox6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox6.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox6.HeaderVisibleSecondary = False
        Me.KryptonGroupBox6.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox6.Name = "KryptonGroupBox6"
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cboWiederfund)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cboBeringung)
        Me.KryptonGroupBox6.Size = New System.Drawing.Size(615, 91)
        Me.KryptonGroupBox6.TabIndex = 3
        Me.KryptonGroupBox6.ValuesPrimary.Heading = "Zeitraum für zu verwendende Daten"
        Me.KryptonGroupBox6.ValuesPrimary.Image = Nothing
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AccessibleName = "Wiederfund"
        Me.cboWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboWiederfund.AllowedChars = ""
        Me.cboWiederfund.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboWiederfund.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboWiederfund.BackGroundColor = System.Drawing.Color.Empty
        Me.cboWiederfund.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboWiederfund.ButtonImageUser = Nothing
        Me.cboWiederfund.ButtonTabStop = False
        Me.cboWiederfund.ButtonToolTip = ""
        Me.cboWiederfund.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboWiederfund.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboWiederfund.ContextMenuInt = Nothing
        Me.cboWiederfund.DisplayMember = ""
        Me.cboWiederfund.DisplayText = ""
        Me.cboWiederfund.DropDownWidth = 80
        Me.cboWiederfund.EingabeToolTip = ""
        Me.cboWiederfund.Einheit = "Label1"
        Me.cboWiederfund.EinheitWidth = 30
        Me.cboWiederfund.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboWiederfund.FileDialog_FilterIndex = 1
        Me.cboWiederfund.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboWiederfund.FileDialog_ShowNewFolderButton = True
        Me.cboWiederfund.ForeColor = System.Drawing.Color.Coral
        Me.cboWiederfund.IsButtonEnabled = True
        Me.cboWiederfund.IsButtonVisible = False
        Me.cboWiederfund.IsCheckForDistinctValues = True
        Me.cboWiederfund.IsCheckForListItems = False
        Me.cboWiederfund.IsDisableEvents = False
        Me.cboWiederfund.IsEinheitVisible = False
        Me.cboWiederfund.IsLabelBold = False
        Me.cboWiederfund.IsLabelVisible = True
        Me.cboWiederfund.IsMultiLine = False
        Me.cboWiederfund.IsReadOnly = False
        Me.cboWiederfund.IsShowActiveBackColor = False
        Me.cboWiederfund.IsShowReadOnlyBackColor = True
        Me.cboWiederfund.IsSorted = True
        Me.cboWiederfund.IsUseAdjustWidthComboBox = True
        Me.cboWiederfund.Label = "Wiederfund"
        Me.cboWiederfund.LabelWidth = 140
        Me.cboWiederfund.Location = New System.Drawing.Point(11, 37)
        Me.cboWiederfund.MaxLength = 0
        Me.cboWiederfund.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.OLEDBConnection = Nothing
        Me.cboWiederfund.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboWiederfund.SelectOnFocus = True
        Me.cboWiederfund.SelectSQL = ""
        Me.cboWiederfund.Size = New System.Drawing.Size(587, 21)
        Me.cboWiederfund.TabIndex = 2
        Me.cboWiederfund.TagExt = Nothing
        Me.cboWiederfund.TextActiveBackColor = System.Drawing.Color.White
        Me.cboWiederfund.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboWiederfund.TextBackColor = System.Drawing.Color.White
        Me.cboWiederfund.TextBorderColor = Nothing
        Me.cboWiederfund.TextColor = System.Drawing.Color.Black
        Me.cboWiederfund.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboWiederfund.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboWiederfund.Value = ""
        Me.cboWiederfund.ValueMember = ""
        '
        'cboBeringung
        '
        Me.cboBeringung.AccessibleName = "Beringung"
        Me.cboBeringung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBeringung.AllowedChars = ""
        Me.cboBeringung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBeringung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBeringung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBeringung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBeringung.ButtonImageUser = Nothing
        Me.cboBeringung.ButtonTabStop = False
        Me.cboBeringung.ButtonToolTip = ""
        Me.cboBeringung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBeringung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboBeringung.ContextMenuInt = Nothing
        Me.cboBeringung.DisplayMember = ""
        Me.cboBeringung.DisplayText = ""
        Me.cboBeringung.DropDownWidth = 80
        Me.cboBeringung.EingabeToolTip = ""
        Me.cboBeringung.Einheit = "Label1"
        Me.cboBeringung.EinheitWidth = 30
        Me.cboBeringung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBeringung.FileDialog_FilterIndex = 1
        Me.cboBeringung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBeringung.FileDialog_ShowNewFolderButton = True
        Me.cboBeringung.ForeColor = System.Drawing.Color.Coral
        Me.cboBeringung.IsButtonEnabled = True
        Me.cboBeringung.IsButtonVisible = False
        Me.cboBeringung.IsCheckForDistinctValues = True
        Me.cboBeringung.IsCheckForListItems = False
        Me.cboBeringung.IsDisableEvents = False
        Me.cboBeringung.IsEinheitVisible = False
        Me.cboBeringung.IsLabelBold = False
        Me.cboBeringung.IsLabelVisible = True
        Me.cboBeringung.IsMultiLine = False
        Me.cboBeringung.IsReadOnly = False
        Me.cboBeringung.IsShowActiveBackColor = False
        Me.cboBeringung.IsShowReadOnlyBackColor = True
        Me.cboBeringung.IsSorted = True
        Me.cboBeringung.IsUseAdjustWidthComboBox = True
        Me.cboBeringung.Label = "Beringung"
        Me.cboBeringung.LabelWidth = 140
        Me.cboBeringung.Location = New System.Drawing.Point(12, 10)
        Me.cboBeringung.MaxLength = 0
        Me.cboBeringung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.OLEDBConnection = Nothing
        Me.cboBeringung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBeringung.SelectOnFocus = True
        Me.cboBeringung.SelectSQL = ""
        Me.cboBeringung.Size = New System.Drawing.Size(586, 21)
        Me.cboBeringung.TabIndex = 1
        Me.cboBeringung.TagExt = Nothing
        Me.cboBeringung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeringung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBeringung.TextBackColor = System.Drawing.Color.White
        Me.cboBeringung.TextBorderColor = Nothing
        Me.cboBeringung.TextColor = System.Drawing.Color.Black
        Me.cboBeringung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboBeringung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboBeringung.Value = ""
        Me.cboBeringung.ValueMember = ""
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFile.CancelOverFinish = False
        Me.Page_ShapeFile.Controls.Add(Me.KryptonPanel1)
        Me.Page_ShapeFile.FinishEnabled = False
        Me.Page_ShapeFile.HelpEnabled = False
        Me.Page_ShapeFile.HelpVisible = False
        Me.Page_ShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(639, 316)
        Me.Page_ShapeFile.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.grpShapeFile)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel1.TabIndex = 1
        '
        'grpShapeFile
        '
        Me.grpShapeFile.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.grpShapeFile.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpShapeFile.HeaderVisibleSecondary = False
        Me.grpShapeFile.Location = New System.Drawing.Point(12, 6)
        Me.grpShapeFile.Name = "grpShapeFile"
        Me.grpShapeFile.Panel.Controls.Add(Me.chkAddWorkerItems)
        Me.grpShapeFile.Panel.Controls.Add(Me.txtLayerName)
        Me.grpShapeFile.Panel.Controls.Add(Me.txtShapeFile)
        Me.grpShapeFile.Size = New System.Drawing.Size(615, 307)
        Me.grpShapeFile.TabIndex = 3
        Me.grpShapeFile.ValuesPrimary.Heading = "Ausgabe Datei festlegen"
        Me.grpShapeFile.ValuesPrimary.Image = Nothing
        '
        'chkAddWorkerItems
        '
        Me.chkAddWorkerItems.Location = New System.Drawing.Point(19, 64)
        Me.chkAddWorkerItems.Name = "chkAddWorkerItems"
        Me.chkAddWorkerItems.Size = New System.Drawing.Size(373, 20)
        Me.chkAddWorkerItems.TabIndex = 8
        Me.chkAddWorkerItems.Values.Text = "Export über den MultiBaseCS Service durchführen (Batch Export)"
        '
        'txtLayerName
        '
        Me.txtLayerName.AccessibleName = "Layername"
        Me.txtLayerName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLayerName.AllowedChars = ""
        Me.txtLayerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLayerName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLayerName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLayerName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLayerName.ButtonImageUser = Nothing
        Me.txtLayerName.ButtonTabStop = False
        Me.txtLayerName.ButtonToolTip = ""
        Me.txtLayerName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLayerName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtLayerName.ContextMenuInt = Nothing
        Me.txtLayerName.DisplayMember = ""
        Me.txtLayerName.DisplayText = ""
        Me.txtLayerName.DropDownWidth = 80
        Me.txtLayerName.EingabeToolTip = ""
        Me.txtLayerName.Einheit = "Label1"
        Me.txtLayerName.EinheitWidth = 30
        Me.txtLayerName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLayerName.FileDialog_FilterIndex = 1
        Me.txtLayerName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLayerName.FileDialog_ShowNewFolderButton = True
        Me.txtLayerName.ForeColor = System.Drawing.Color.Coral
        Me.txtLayerName.IsButtonEnabled = True
        Me.txtLayerName.IsButtonVisible = False
        Me.txtLayerName.IsCheckForDistinctValues = True
        Me.txtLayerName.IsCheckForListItems = False
        Me.txtLayerName.IsDisableEvents = False
        Me.txtLayerName.IsEinheitVisible = False
        Me.txtLayerName.IsLabelBold = False
        Me.txtLayerName.IsLabelVisible = True
        Me.txtLayerName.IsMultiLine = False
        Me.txtLayerName.IsReadOnly = False
        Me.txtLayerName.IsShowActiveBackColor = False
        Me.txtLayerName.IsShowReadOnlyBackColor = True
        Me.txtLayerName.IsSorted = True
        Me.txtLayerName.IsUseAdjustWidthComboBox = True
        Me.txtLayerName.Label = "Layername"
        Me.txtLayerName.LabelWidth = 120
        Me.txtLayerName.Location = New System.Drawing.Point(12, 37)
        Me.txtLayerName.MaxLength = 32767
        Me.txtLayerName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.OLEDBConnection = Nothing
        Me.txtLayerName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLayerName.SelectOnFocus = True
        Me.txtLayerName.SelectSQL = ""
        Me.txtLayerName.Size = New System.Drawing.Size(590, 21)
        Me.txtLayerName.TabIndex = 1
        Me.txtLayerName.TagExt = Nothing
        Me.txtLayerName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLayerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLayerName.TextBackColor = System.Drawing.Color.White
        Me.txtLayerName.TextBorderColor = Nothing
        Me.txtLayerName.TextColor = System.Drawing.Color.Black
        Me.txtLayerName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtLayerName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtLayerName.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtLayerName.Value = ""
        Me.txtLayerName.ValueMember = ""
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleName = "Ausgabedatei"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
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
        Me.txtShapeFile.Label = "Ausgabedatei"
        Me.txtShapeFile.LabelWidth = 120
        Me.txtShapeFile.Location = New System.Drawing.Point(12, 10)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(590, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextBorderColor = Nothing
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'Page_Referenzsystem
        '
        Me.Page_Referenzsystem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Referenzsystem.CancelOverFinish = False
        Me.Page_Referenzsystem.Controls.Add(Me.KryptonPanel2)
        Me.Page_Referenzsystem.FinishEnabled = False
        Me.Page_Referenzsystem.HelpVisible = False
        Me.Page_Referenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.Page_Referenzsystem.Name = "Page_Referenzsystem"
        Me.Page_Referenzsystem.Size = New System.Drawing.Size(639, 316)
        Me.Page_Referenzsystem.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel2.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox2.HeaderVisibleSecondary = False
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Panel.Controls.Add(Me.cboEPSG)
        Me.GroupBox2.Size = New System.Drawing.Size(615, 307)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.ValuesPrimary.Heading = "Referenzsystem auswählen"
        Me.GroupBox2.ValuesPrimary.Image = Nothing
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.EPSG_2397
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = False
        Me.cboEPSG.IsReadOnly = False
        Me.cboEPSG.IsShowActiveBackColor = False
        Me.cboEPSG.IsShowReadOnlyBackColor = True
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(12, 10)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(590, 21)
        Me.cboEPSG.TabIndex = 1
        Me.cboEPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBorderColor = Nothing
        Me.cboEPSG.TextColor = System.Drawing.Color.Black
        Me.cboEPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboEPSG.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'Page_Properties_Transponierte_Orte
        '
        Me.Page_Properties_Transponierte_Orte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Transponierte_Orte.CancelOverFinish = False
        Me.Page_Properties_Transponierte_Orte.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties_Transponierte_Orte.HelpVisible = False
        Me.Page_Properties_Transponierte_Orte.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Transponierte_Orte.Name = "Page_Properties_Transponierte_Orte"
        Me.Page_Properties_Transponierte_Orte.NextEnabled = False
        Me.Page_Properties_Transponierte_Orte.Size = New System.Drawing.Size(639, 316)
        Me.Page_Properties_Transponierte_Orte.TabIndex = 4
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel5.TabIndex = 4
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrBis)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrVon)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(615, 307)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Transponierte Ausgabe"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AccessibleName = "Endjahr"
        Me.txtJahrBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrBis.AllowedChars = "0123456789"
        Me.txtJahrBis.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtJahrBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrBis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahrBis.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrBis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahrBis.ButtonImageUser = Nothing
        Me.txtJahrBis.ButtonTabStop = False
        Me.txtJahrBis.ButtonToolTip = ""
        Me.txtJahrBis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahrBis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahrBis.ContextMenuInt = Nothing
        Me.txtJahrBis.DisplayMember = ""
        Me.txtJahrBis.DisplayText = ""
        Me.txtJahrBis.DropDownWidth = 80
        Me.txtJahrBis.EingabeToolTip = ""
        Me.txtJahrBis.Einheit = "Label1"
        Me.txtJahrBis.EinheitWidth = 30
        Me.txtJahrBis.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahrBis.FileDialog_FilterIndex = 1
        Me.txtJahrBis.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahrBis.FileDialog_ShowNewFolderButton = True
        Me.txtJahrBis.ForeColor = System.Drawing.Color.Coral
        Me.txtJahrBis.IsButtonEnabled = True
        Me.txtJahrBis.IsButtonVisible = False
        Me.txtJahrBis.IsCheckForDistinctValues = True
        Me.txtJahrBis.IsCheckForListItems = False
        Me.txtJahrBis.IsDisableEvents = False
        Me.txtJahrBis.IsEinheitVisible = False
        Me.txtJahrBis.IsLabelBold = False
        Me.txtJahrBis.IsLabelVisible = True
        Me.txtJahrBis.IsMultiLine = False
        Me.txtJahrBis.IsReadOnly = False
        Me.txtJahrBis.IsShowActiveBackColor = False
        Me.txtJahrBis.IsShowReadOnlyBackColor = True
        Me.txtJahrBis.IsSorted = True
        Me.txtJahrBis.IsUseAdjustWidthComboBox = True
        Me.txtJahrBis.Label = "Endjahr"
        Me.txtJahrBis.LabelWidth = 120
        Me.txtJahrBis.Location = New System.Drawing.Point(12, 37)
        Me.txtJahrBis.MaxLength = 0
        Me.txtJahrBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.OLEDBConnection = Nothing
        Me.txtJahrBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrBis.SelectOnFocus = True
        Me.txtJahrBis.SelectSQL = ""
        Me.txtJahrBis.Size = New System.Drawing.Size(586, 21)
        Me.txtJahrBis.TabIndex = 7
        Me.txtJahrBis.TagExt = Nothing
        Me.txtJahrBis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrBis.TextBackColor = System.Drawing.Color.White
        Me.txtJahrBis.TextBorderColor = Nothing
        Me.txtJahrBis.TextColor = System.Drawing.Color.Black
        Me.txtJahrBis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtJahrBis.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahrBis.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtJahrBis.Value = ""
        Me.txtJahrBis.ValueMember = ""
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AccessibleName = "Startjahr"
        Me.txtJahrVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrVon.AllowedChars = "0123456789"
        Me.txtJahrVon.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtJahrVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrVon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahrVon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrVon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahrVon.ButtonImageUser = Nothing
        Me.txtJahrVon.ButtonTabStop = False
        Me.txtJahrVon.ButtonToolTip = ""
        Me.txtJahrVon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahrVon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahrVon.ContextMenuInt = Nothing
        Me.txtJahrVon.DisplayMember = ""
        Me.txtJahrVon.DisplayText = ""
        Me.txtJahrVon.DropDownWidth = 80
        Me.txtJahrVon.EingabeToolTip = ""
        Me.txtJahrVon.Einheit = "Label1"
        Me.txtJahrVon.EinheitWidth = 30
        Me.txtJahrVon.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahrVon.FileDialog_FilterIndex = 1
        Me.txtJahrVon.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahrVon.FileDialog_ShowNewFolderButton = True
        Me.txtJahrVon.ForeColor = System.Drawing.Color.Coral
        Me.txtJahrVon.IsButtonEnabled = True
        Me.txtJahrVon.IsButtonVisible = False
        Me.txtJahrVon.IsCheckForDistinctValues = True
        Me.txtJahrVon.IsCheckForListItems = False
        Me.txtJahrVon.IsDisableEvents = False
        Me.txtJahrVon.IsEinheitVisible = False
        Me.txtJahrVon.IsLabelBold = False
        Me.txtJahrVon.IsLabelVisible = True
        Me.txtJahrVon.IsMultiLine = False
        Me.txtJahrVon.IsReadOnly = False
        Me.txtJahrVon.IsShowActiveBackColor = False
        Me.txtJahrVon.IsShowReadOnlyBackColor = True
        Me.txtJahrVon.IsSorted = True
        Me.txtJahrVon.IsUseAdjustWidthComboBox = True
        Me.txtJahrVon.Label = "Startjahr"
        Me.txtJahrVon.LabelWidth = 120
        Me.txtJahrVon.Location = New System.Drawing.Point(12, 10)
        Me.txtJahrVon.MaxLength = 0
        Me.txtJahrVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.OLEDBConnection = Nothing
        Me.txtJahrVon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrVon.SelectOnFocus = True
        Me.txtJahrVon.SelectSQL = ""
        Me.txtJahrVon.Size = New System.Drawing.Size(586, 21)
        Me.txtJahrVon.TabIndex = 6
        Me.txtJahrVon.TagExt = Nothing
        Me.txtJahrVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrVon.TextBackColor = System.Drawing.Color.White
        Me.txtJahrVon.TextBorderColor = Nothing
        Me.txtJahrVon.TextColor = System.Drawing.Color.Black
        Me.txtJahrVon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtJahrVon.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahrVon.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtJahrVon.Value = ""
        Me.txtJahrVon.ValueMember = ""
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Elementauswahl.CancelOverFinish = False
        Me.Page_Elementauswahl.Controls.Add(Me.KryptonPanel3)
        Me.Page_Elementauswahl.FinishEnabled = False
        Me.Page_Elementauswahl.HelpVisible = False
        Me.Page_Elementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(639, 316)
        Me.Page_Elementauswahl.TabIndex = 2
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel3.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox3.HeaderVisibleSecondary = False
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Panel.Controls.Add(Me.cmdSaveFields)
        Me.GroupBox3.Panel.Controls.Add(Me.cmdOpenFields)
        Me.GroupBox3.Panel.Controls.Add(Me.TreeListView)
        Me.GroupBox3.Panel.Controls.Add(Me.txtStandardFields)
        Me.GroupBox3.Size = New System.Drawing.Size(615, 307)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.ValuesPrimary.Heading = "Datenfelder"
        Me.GroupBox3.ValuesPrimary.Image = Nothing
        '
        'cmdSaveFields
        '
        Me.cmdSaveFields.Location = New System.Drawing.Point(567, 5)
        Me.cmdSaveFields.Name = "cmdSaveFields"
        Me.cmdSaveFields.Size = New System.Drawing.Size(35, 25)
        Me.cmdSaveFields.TabIndex = 17
        Me.cmdSaveFields.Values.Image = My.Resources.Resources.add
        Me.cmdSaveFields.Values.Text = ""
        '
        'cmdOpenFields
        '
        Me.cmdOpenFields.Location = New System.Drawing.Point(526, 5)
        Me.cmdOpenFields.Name = "cmdOpenFields"
        Me.cmdOpenFields.Size = New System.Drawing.Size(35, 25)
        Me.cmdOpenFields.TabIndex = 16
        Me.cmdOpenFields.Values.Image = My.Resources.Resources.add
        Me.cmdOpenFields.Values.Text = ""
        '
        'TreeListView
        '
        Me.TreeListView.AllowColumnResize = False
        Me.TreeListView.CheckBoxes = True
        Me.TreeListView.CheckBoxSelection = System.Windows.Forms.ItemActivation.OneClick
        Me.TreeListView.DefaultFolderImages = False
        Me.TreeListView.DefaultImageIndex = -1
        Me.TreeListView.DefaultSelectedImageIndex = -1
        Me.TreeListView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TreeListView.Location = New System.Drawing.Point(12, 34)
        Me.TreeListView.Name = "TreeListView"
        Me.TreeListView.Size = New System.Drawing.Size(590, 185)
        Me.TreeListView.TabIndex = 15
        '
        'txtStandardFields
        '
        Me.txtStandardFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStandardFields.Location = New System.Drawing.Point(12, 226)
        Me.txtStandardFields.Multiline = True
        Me.txtStandardFields.Name = "txtStandardFields"
        Me.txtStandardFields.Size = New System.Drawing.Size(590, 55)
        Me.txtStandardFields.TabIndex = 14
        '
        'Page_Properties_BatBase
        '
        Me.Page_Properties_BatBase.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_BatBase.CancelOverFinish = False
        Me.Page_Properties_BatBase.Controls.Add(Me.KryptonPanel6)
        Me.Page_Properties_BatBase.HelpVisible = False
        Me.Page_Properties_BatBase.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_BatBase.Name = "Page_Properties_BatBase"
        Me.Page_Properties_BatBase.NextEnabled = False
        Me.Page_Properties_BatBase.Size = New System.Drawing.Size(639, 316)
        Me.Page_Properties_BatBase.TabIndex = 5
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel6.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel6.TabIndex = 14
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox3.HeaderVisibleSecondary = False
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 129)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.txtBatBase_ZentralY)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.txtBatBase_ZentralX)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkBatBase_Zentralpunkt)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(615, 184)
        Me.KryptonGroupBox3.TabIndex = 10
        Me.KryptonGroupBox3.ValuesPrimary.Heading = "Zentralpunkt"
        Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
        '
        'txtBatBase_ZentralY
        '
        Me.txtBatBase_ZentralY.AccessibleName = "Zentralpunkt (Y, WGS84)"
        Me.txtBatBase_ZentralY.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBatBase_ZentralY.AllowedChars = "0123456789,."
        Me.txtBatBase_ZentralY.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBatBase_ZentralY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBatBase_ZentralY.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBatBase_ZentralY.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBatBase_ZentralY.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBatBase_ZentralY.ButtonImageUser = Nothing
        Me.txtBatBase_ZentralY.ButtonTabStop = False
        Me.txtBatBase_ZentralY.ButtonToolTip = ""
        Me.txtBatBase_ZentralY.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBatBase_ZentralY.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBatBase_ZentralY.ContextMenuInt = Nothing
        Me.txtBatBase_ZentralY.DisplayMember = ""
        Me.txtBatBase_ZentralY.DisplayText = ""
        Me.txtBatBase_ZentralY.DropDownWidth = 80
        Me.txtBatBase_ZentralY.EingabeToolTip = ""
        Me.txtBatBase_ZentralY.Einheit = "Label1"
        Me.txtBatBase_ZentralY.EinheitWidth = 30
        Me.txtBatBase_ZentralY.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBatBase_ZentralY.FileDialog_FilterIndex = 1
        Me.txtBatBase_ZentralY.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBatBase_ZentralY.FileDialog_ShowNewFolderButton = True
        Me.txtBatBase_ZentralY.ForeColor = System.Drawing.Color.Coral
        Me.txtBatBase_ZentralY.IsButtonEnabled = True
        Me.txtBatBase_ZentralY.IsButtonVisible = False
        Me.txtBatBase_ZentralY.IsCheckForDistinctValues = True
        Me.txtBatBase_ZentralY.IsCheckForListItems = False
        Me.txtBatBase_ZentralY.IsDisableEvents = False
        Me.txtBatBase_ZentralY.IsEinheitVisible = False
        Me.txtBatBase_ZentralY.IsLabelBold = False
        Me.txtBatBase_ZentralY.IsLabelVisible = True
        Me.txtBatBase_ZentralY.IsMultiLine = False
        Me.txtBatBase_ZentralY.IsReadOnly = False
        Me.txtBatBase_ZentralY.IsShowActiveBackColor = False
        Me.txtBatBase_ZentralY.IsShowReadOnlyBackColor = True
        Me.txtBatBase_ZentralY.IsSorted = True
        Me.txtBatBase_ZentralY.IsUseAdjustWidthComboBox = True
        Me.txtBatBase_ZentralY.Label = "Zentralpunkt (Y, WGS84)"
        Me.txtBatBase_ZentralY.LabelWidth = 190
        Me.txtBatBase_ZentralY.Location = New System.Drawing.Point(11, 63)
        Me.txtBatBase_ZentralY.MaxLength = 0
        Me.txtBatBase_ZentralY.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_ZentralY.Name = "txtBatBase_ZentralY"
        Me.txtBatBase_ZentralY.OLEDBConnection = Nothing
        Me.txtBatBase_ZentralY.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBatBase_ZentralY.SelectOnFocus = True
        Me.txtBatBase_ZentralY.SelectSQL = ""
        Me.txtBatBase_ZentralY.Size = New System.Drawing.Size(589, 21)
        Me.txtBatBase_ZentralY.TabIndex = 11
        Me.txtBatBase_ZentralY.TagExt = Nothing
        Me.txtBatBase_ZentralY.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralY.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBatBase_ZentralY.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralY.TextBorderColor = Nothing
        Me.txtBatBase_ZentralY.TextColor = System.Drawing.Color.Black
        Me.txtBatBase_ZentralY.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtBatBase_ZentralY.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBatBase_ZentralY.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtBatBase_ZentralY.Value = ""
        Me.txtBatBase_ZentralY.ValueMember = ""
        '
        'txtBatBase_ZentralX
        '
        Me.txtBatBase_ZentralX.AccessibleName = "Zentralpunkt (X, WGS84)"
        Me.txtBatBase_ZentralX.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBatBase_ZentralX.AllowedChars = "0123456789,."
        Me.txtBatBase_ZentralX.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBatBase_ZentralX.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBatBase_ZentralX.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBatBase_ZentralX.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBatBase_ZentralX.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBatBase_ZentralX.ButtonImageUser = Nothing
        Me.txtBatBase_ZentralX.ButtonTabStop = False
        Me.txtBatBase_ZentralX.ButtonToolTip = ""
        Me.txtBatBase_ZentralX.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBatBase_ZentralX.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBatBase_ZentralX.ContextMenuInt = Nothing
        Me.txtBatBase_ZentralX.DisplayMember = ""
        Me.txtBatBase_ZentralX.DisplayText = ""
        Me.txtBatBase_ZentralX.DropDownWidth = 80
        Me.txtBatBase_ZentralX.EingabeToolTip = ""
        Me.txtBatBase_ZentralX.Einheit = "Label1"
        Me.txtBatBase_ZentralX.EinheitWidth = 30
        Me.txtBatBase_ZentralX.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBatBase_ZentralX.FileDialog_FilterIndex = 1
        Me.txtBatBase_ZentralX.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBatBase_ZentralX.FileDialog_ShowNewFolderButton = True
        Me.txtBatBase_ZentralX.ForeColor = System.Drawing.Color.Coral
        Me.txtBatBase_ZentralX.IsButtonEnabled = True
        Me.txtBatBase_ZentralX.IsButtonVisible = False
        Me.txtBatBase_ZentralX.IsCheckForDistinctValues = True
        Me.txtBatBase_ZentralX.IsCheckForListItems = False
        Me.txtBatBase_ZentralX.IsDisableEvents = False
        Me.txtBatBase_ZentralX.IsEinheitVisible = False
        Me.txtBatBase_ZentralX.IsLabelBold = False
        Me.txtBatBase_ZentralX.IsLabelVisible = True
        Me.txtBatBase_ZentralX.IsMultiLine = False
        Me.txtBatBase_ZentralX.IsReadOnly = False
        Me.txtBatBase_ZentralX.IsShowActiveBackColor = False
        Me.txtBatBase_ZentralX.IsShowReadOnlyBackColor = True
        Me.txtBatBase_ZentralX.IsSorted = True
        Me.txtBatBase_ZentralX.IsUseAdjustWidthComboBox = True
        Me.txtBatBase_ZentralX.Label = "Zentralpunkt (X, WGS84)"
        Me.txtBatBase_ZentralX.LabelWidth = 190
        Me.txtBatBase_ZentralX.Location = New System.Drawing.Point(11, 36)
        Me.txtBatBase_ZentralX.MaxLength = 0
        Me.txtBatBase_ZentralX.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_ZentralX.Name = "txtBatBase_ZentralX"
        Me.txtBatBase_ZentralX.OLEDBConnection = Nothing
        Me.txtBatBase_ZentralX.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBatBase_ZentralX.SelectOnFocus = True
        Me.txtBatBase_ZentralX.SelectSQL = ""
        Me.txtBatBase_ZentralX.Size = New System.Drawing.Size(589, 21)
        Me.txtBatBase_ZentralX.TabIndex = 10
        Me.txtBatBase_ZentralX.TagExt = Nothing
        Me.txtBatBase_ZentralX.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralX.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBatBase_ZentralX.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralX.TextBorderColor = Nothing
        Me.txtBatBase_ZentralX.TextColor = System.Drawing.Color.Black
        Me.txtBatBase_ZentralX.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtBatBase_ZentralX.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBatBase_ZentralX.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtBatBase_ZentralX.Value = ""
        Me.txtBatBase_ZentralX.ValueMember = ""
        '
        'chkBatBase_Zentralpunkt
        '
        Me.chkBatBase_Zentralpunkt.Location = New System.Drawing.Point(18, 10)
        Me.chkBatBase_Zentralpunkt.Name = "chkBatBase_Zentralpunkt"
        Me.chkBatBase_Zentralpunkt.Size = New System.Drawing.Size(273, 20)
        Me.chkBatBase_Zentralpunkt.TabIndex = 9
        Me.chkBatBase_Zentralpunkt.Values.Text = "Daten mit definiertem Zentralpunkt ausgeben"
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox4.HeaderVisibleSecondary = False
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtBatBase_OrtstypAggregieren)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkBatBase_UseAllDataFromRingnummer)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtBatBase_Exportmodus)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(615, 117)
        Me.KryptonGroupBox4.TabIndex = 4
        Me.KryptonGroupBox4.ValuesPrimary.Heading = "Exportoptionen"
        Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
        '
        'txtBatBase_OrtstypAggregieren
        '
        Me.txtBatBase_OrtstypAggregieren.AccessibleName = "Ort aus Ortstyp übernehmen"
        Me.txtBatBase_OrtstypAggregieren.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtBatBase_OrtstypAggregieren.ButtonTabStop = False
        Me.txtBatBase_OrtstypAggregieren.ButtonToolTip = "Bearbeiter auswählen..."
        Me.txtBatBase_OrtstypAggregieren.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBatBase_OrtstypAggregieren.DataFilter = ""
        Me.txtBatBase_OrtstypAggregieren.DataTable = Nothing
        Me.txtBatBase_OrtstypAggregieren.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.DataTable
        Me.txtBatBase_OrtstypAggregieren.DisplayMember = ""
        Me.txtBatBase_OrtstypAggregieren.ExcludeSearchColumns = CType(resources.GetObject("txtBatBase_OrtstypAggregieren.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBatBase_OrtstypAggregieren.InfoText = ""
        Me.txtBatBase_OrtstypAggregieren.IsButtonEnabled = True
        Me.txtBatBase_OrtstypAggregieren.IsClosePopupIfNone = True
        Me.txtBatBase_OrtstypAggregieren.IsLabelBold = False
        Me.txtBatBase_OrtstypAggregieren.IsLabelVisible = True
        Me.txtBatBase_OrtstypAggregieren.IsOpenPopupIfNone = True
        Me.txtBatBase_OrtstypAggregieren.IsReadOnly = False
        Me.txtBatBase_OrtstypAggregieren.IsResetTextOnValidate = True
        Me.txtBatBase_OrtstypAggregieren.IsShowActiveBackColor = False
        Me.txtBatBase_OrtstypAggregieren.IsShowAllIfNone = True
        Me.txtBatBase_OrtstypAggregieren.IsShowAllIfOnlyOneLeft = False
        Me.txtBatBase_OrtstypAggregieren.IsShowInfoTextTooltip = False
        Me.txtBatBase_OrtstypAggregieren.IsShowListToolTips = True
        Me.txtBatBase_OrtstypAggregieren.IsShowReadOnlyBackColor = True
        Me.txtBatBase_OrtstypAggregieren.IsSorted = True
        Me.txtBatBase_OrtstypAggregieren.Label = "Ort aus Ortstyp übernehmen"
        Me.txtBatBase_OrtstypAggregieren.LabelWidth = 190
        Me.txtBatBase_OrtstypAggregieren.ListTimerInterval = 400
        Me.txtBatBase_OrtstypAggregieren.ListToolTipsDelay = 1000
        Me.txtBatBase_OrtstypAggregieren.ListToolTipsPositionDelta_X = 10
        Me.txtBatBase_OrtstypAggregieren.ListToolTipsPositionDelta_Y = 24
        Me.txtBatBase_OrtstypAggregieren.Location = New System.Drawing.Point(11, 37)
        Me.txtBatBase_OrtstypAggregieren.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_OrtstypAggregieren.Name = "txtBatBase_OrtstypAggregieren"
        Me.txtBatBase_OrtstypAggregieren.OnlySearchColumns = CType(resources.GetObject("txtBatBase_OrtstypAggregieren.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBatBase_OrtstypAggregieren.OwnerForm = Nothing
        Me.txtBatBase_OrtstypAggregieren.PopupMinimumWidth = 300
        Me.txtBatBase_OrtstypAggregieren.SearchInText = True
        Me.txtBatBase_OrtstypAggregieren.SearchInValueMember = True
        Me.txtBatBase_OrtstypAggregieren.SearchOnlyDisplayMember = False
        Me.txtBatBase_OrtstypAggregieren.SelectOnFocus = True
        Me.txtBatBase_OrtstypAggregieren.Size = New System.Drawing.Size(589, 22)
        Me.txtBatBase_OrtstypAggregieren.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBatBase_OrtstypAggregieren.SortedColumn = ""
        Me.txtBatBase_OrtstypAggregieren.TabIndex = 7
        Me.txtBatBase_OrtstypAggregieren.TagExt = Nothing
        Me.txtBatBase_OrtstypAggregieren.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_OrtstypAggregieren.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_OrtstypAggregieren.TextBorderColor = Nothing
        Me.txtBatBase_OrtstypAggregieren.TextColor = System.Drawing.Color.Black
        Me.txtBatBase_OrtstypAggregieren.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtBatBase_OrtstypAggregieren.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBatBase_OrtstypAggregieren.Ticks = 0L
        Me.txtBatBase_OrtstypAggregieren.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.ComboBox
        Me.txtBatBase_OrtstypAggregieren.Value = ""
        Me.txtBatBase_OrtstypAggregieren.ValueMember = ""
        Me.txtBatBase_OrtstypAggregieren.VisibleColumns = CType(resources.GetObject("txtBatBase_OrtstypAggregieren.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBatBase_OrtstypAggregieren.WatermarkText = ""
        '
        'chkBatBase_UseAllDataFromRingnummer
        '
        Me.chkBatBase_UseAllDataFromRingnummer.Checked = True
        Me.chkBatBase_UseAllDataFromRingnummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBatBase_UseAllDataFromRingnummer.Location = New System.Drawing.Point(18, 64)
        Me.chkBatBase_UseAllDataFromRingnummer.Name = "chkBatBase_UseAllDataFromRingnummer"
        Me.chkBatBase_UseAllDataFromRingnummer.Size = New System.Drawing.Size(337, 20)
        Me.chkBatBase_UseAllDataFromRingnummer.TabIndex = 8
        Me.chkBatBase_UseAllDataFromRingnummer.Values.Text = "Alle vorhandenen Daten für eine Ringnummer verwenden"
        '
        'txtBatBase_Exportmodus
        '
        Me.txtBatBase_Exportmodus.AccessibleName = "Exportmodus"
        Me.txtBatBase_Exportmodus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBatBase_Exportmodus.AllowedChars = "0123456789"
        Me.txtBatBase_Exportmodus.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBatBase_Exportmodus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBatBase_Exportmodus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBatBase_Exportmodus.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBatBase_Exportmodus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBatBase_Exportmodus.ButtonImageUser = Nothing
        Me.txtBatBase_Exportmodus.ButtonTabStop = False
        Me.txtBatBase_Exportmodus.ButtonToolTip = ""
        Me.txtBatBase_Exportmodus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBatBase_Exportmodus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBatBase_Exportmodus.ContextMenuInt = Nothing
        Me.txtBatBase_Exportmodus.DisplayMember = ""
        Me.txtBatBase_Exportmodus.DisplayText = ""
        Me.txtBatBase_Exportmodus.DropDownWidth = 80
        Me.txtBatBase_Exportmodus.EingabeToolTip = ""
        Me.txtBatBase_Exportmodus.Einheit = "Label1"
        Me.txtBatBase_Exportmodus.EinheitWidth = 30
        Me.txtBatBase_Exportmodus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBatBase_Exportmodus.FileDialog_FilterIndex = 1
        Me.txtBatBase_Exportmodus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBatBase_Exportmodus.FileDialog_ShowNewFolderButton = True
        Me.txtBatBase_Exportmodus.ForeColor = System.Drawing.Color.Coral
        Me.txtBatBase_Exportmodus.IsButtonEnabled = True
        Me.txtBatBase_Exportmodus.IsButtonVisible = False
        Me.txtBatBase_Exportmodus.IsCheckForDistinctValues = True
        Me.txtBatBase_Exportmodus.IsCheckForListItems = False
        Me.txtBatBase_Exportmodus.IsDisableEvents = False
        Me.txtBatBase_Exportmodus.IsEinheitVisible = False
        Me.txtBatBase_Exportmodus.IsLabelBold = False
        Me.txtBatBase_Exportmodus.IsLabelVisible = True
        Me.txtBatBase_Exportmodus.IsMultiLine = False
        Me.txtBatBase_Exportmodus.IsReadOnly = False
        Me.txtBatBase_Exportmodus.IsShowActiveBackColor = False
        Me.txtBatBase_Exportmodus.IsShowReadOnlyBackColor = True
        Me.txtBatBase_Exportmodus.IsSorted = True
        Me.txtBatBase_Exportmodus.IsUseAdjustWidthComboBox = True
        Me.txtBatBase_Exportmodus.Label = "Exportmodus"
        Me.txtBatBase_Exportmodus.LabelWidth = 190
        Me.txtBatBase_Exportmodus.Location = New System.Drawing.Point(11, 10)
        Me.txtBatBase_Exportmodus.MaxLength = 0
        Me.txtBatBase_Exportmodus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_Exportmodus.Name = "txtBatBase_Exportmodus"
        Me.txtBatBase_Exportmodus.OLEDBConnection = Nothing
        Me.txtBatBase_Exportmodus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBatBase_Exportmodus.SelectOnFocus = True
        Me.txtBatBase_Exportmodus.SelectSQL = ""
        Me.txtBatBase_Exportmodus.Size = New System.Drawing.Size(589, 21)
        Me.txtBatBase_Exportmodus.TabIndex = 6
        Me.txtBatBase_Exportmodus.TagExt = Nothing
        Me.txtBatBase_Exportmodus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_Exportmodus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBatBase_Exportmodus.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_Exportmodus.TextBorderColor = Nothing
        Me.txtBatBase_Exportmodus.TextColor = System.Drawing.Color.Black
        Me.txtBatBase_Exportmodus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtBatBase_Exportmodus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBatBase_Exportmodus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtBatBase_Exportmodus.Value = ""
        Me.txtBatBase_Exportmodus.ValueMember = ""
        '
        'Page_Properties_Herausgabe
        '
        Me.Page_Properties_Herausgabe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Herausgabe.CancelOverFinish = False
        Me.Page_Properties_Herausgabe.Controls.Add(Me.KryptonPanel8)
        Me.Page_Properties_Herausgabe.FinishEnabled = False
        Me.Page_Properties_Herausgabe.HelpVisible = False
        Me.Page_Properties_Herausgabe.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Herausgabe.Name = "Page_Properties_Herausgabe"
        Me.Page_Properties_Herausgabe.Size = New System.Drawing.Size(639, 316)
        Me.Page_Properties_Herausgabe.TabIndex = 6
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBox7)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel8.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel8.TabIndex = 5
        '
        'KryptonGroupBox7
        '
        Me.KryptonGroupBox7.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox7.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox7.HeaderVisibleSecondary = False
        Me.KryptonGroupBox7.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox7.Name = "KryptonGroupBox7"
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkExportBehoerdenintern)
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkUseHerausgabe)
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkUseVerwendung)
        Me.KryptonGroupBox7.Size = New System.Drawing.Size(615, 307)
        Me.KryptonGroupBox7.TabIndex = 3
        Me.KryptonGroupBox7.ValuesPrimary.Heading = "Exportoptionen"
        Me.KryptonGroupBox7.ValuesPrimary.Image = Nothing
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(12, 36)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(244, 20)
        Me.chkExportBehoerdenintern.TabIndex = 18
        Me.chkExportBehoerdenintern.Values.Text = "Behördeninterne Datensätze exportieren"
        '
        'chkUseHerausgabe
        '
        Me.chkUseHerausgabe.Location = New System.Drawing.Point(12, 62)
        Me.chkUseHerausgabe.Name = "chkUseHerausgabe"
        Me.chkUseHerausgabe.Size = New System.Drawing.Size(143, 20)
        Me.chkUseHerausgabe.TabIndex = 1
        Me.chkUseHerausgabe.Values.Text = "Herausgabe beachten"
        '
        'chkUseVerwendung
        '
        Me.chkUseVerwendung.Location = New System.Drawing.Point(12, 10)
        Me.chkUseVerwendung.Name = "chkUseVerwendung"
        Me.chkUseVerwendung.Size = New System.Drawing.Size(147, 20)
        Me.chkUseVerwendung.TabIndex = 0
        Me.chkUseVerwendung.Values.Text = "Verwendung beachten"
        '
        'Page_Properties_Verbreitungsgebiet
        '
        Me.Page_Properties_Verbreitungsgebiet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Verbreitungsgebiet.CancelOverFinish = False
        Me.Page_Properties_Verbreitungsgebiet.Controls.Add(Me.KryptonPanel9)
        Me.Page_Properties_Verbreitungsgebiet.HelpVisible = False
        Me.Page_Properties_Verbreitungsgebiet.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Verbreitungsgebiet.Name = "Page_Properties_Verbreitungsgebiet"
        Me.Page_Properties_Verbreitungsgebiet.NextEnabled = False
        Me.Page_Properties_Verbreitungsgebiet.Size = New System.Drawing.Size(639, 316)
        Me.Page_Properties_Verbreitungsgebiet.TabIndex = 7
        '
        'KryptonPanel9
        '
        Me.KryptonPanel9.Controls.Add(Me.KryptonGroupBox8)
        Me.KryptonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel9.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel9.Name = "KryptonPanel9"
        Me.KryptonPanel9.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel9.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel9.TabIndex = 5
        '
        'KryptonGroupBox8
        '
        Me.KryptonGroupBox8.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox8.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox8.HeaderVisibleSecondary = False
        Me.KryptonGroupBox8.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox8.Name = "KryptonGroupBox8"
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.cboBuffer)
        Me.KryptonGroupBox8.Size = New System.Drawing.Size(615, 307)
        Me.KryptonGroupBox8.TabIndex = 3
        Me.KryptonGroupBox8.ValuesPrimary.Heading = "Exportoptionen"
        Me.KryptonGroupBox8.ValuesPrimary.Image = Nothing
        '
        'cboBuffer
        '
        Me.cboBuffer.AccessibleName = "Pufferweite in m"
        Me.cboBuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBuffer.AllowedChars = "0123456789"
        Me.cboBuffer.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBuffer.ButtonImageUser = Nothing
        Me.cboBuffer.ButtonTabStop = False
        Me.cboBuffer.ButtonToolTip = ""
        Me.cboBuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.cboBuffer.Label = "Pufferweite in m"
        Me.cboBuffer.LabelWidth = 120
        Me.cboBuffer.Location = New System.Drawing.Point(12, 10)
        Me.cboBuffer.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBuffer.MaxLength = 0
        Me.cboBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.OLEDBConnection = Nothing
        Me.cboBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBuffer.SelectOnFocus = True
        Me.cboBuffer.SelectSQL = ""
        Me.cboBuffer.Size = New System.Drawing.Size(589, 21)
        Me.cboBuffer.TabIndex = 3
        Me.cboBuffer.TagExt = Nothing
        Me.cboBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBuffer.TextBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextBorderColor = Nothing
        Me.cboBuffer.TextColor = System.Drawing.Color.Black
        Me.cboBuffer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboBuffer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboBuffer.Value = ""
        Me.cboBuffer.ValueMember = ""
        '
        'Page_Raster
        '
        Me.Page_Raster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Raster.CancelOverFinish = False
        Me.Page_Raster.Controls.Add(Me.KryptonPanel10)
        Me.Page_Raster.HelpVisible = False
        Me.Page_Raster.Location = New System.Drawing.Point(0, 0)
        Me.Page_Raster.Name = "Page_Raster"
        Me.Page_Raster.NextEnabled = False
        Me.Page_Raster.Size = New System.Drawing.Size(639, 316)
        Me.Page_Raster.TabIndex = 5
        '
        'KryptonPanel10
        '
        Me.KryptonPanel10.Controls.Add(Me.KryptonGroupBox10)
        Me.KryptonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel10.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel10.Name = "KryptonPanel10"
        Me.KryptonPanel10.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel10.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel10.TabIndex = 15
        '
        'KryptonGroupBox10
        '
        Me.KryptonGroupBox10.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox10.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox10.HeaderVisibleSecondary = False
        Me.KryptonGroupBox10.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox10.Name = "KryptonGroupBox10"
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cboRasterModus_Raster)
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cboRasterGenauigkeit_Raster)
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cboRaster_Raster)
        Me.KryptonGroupBox10.Size = New System.Drawing.Size(615, 307)
        Me.KryptonGroupBox10.TabIndex = 4
        Me.KryptonGroupBox10.ValuesPrimary.Heading = "Rasterauswahl"
        Me.KryptonGroupBox10.ValuesPrimary.Image = Nothing
        '
        'cboRasterModus_Raster
        '
        Me.cboRasterModus_Raster.AccessibleName = "Ausgabemodus"
        Me.cboRasterModus_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterModus_Raster.AllowedChars = "0123456789"
        Me.cboRasterModus_Raster.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboRasterModus_Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterModus_Raster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRasterModus_Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterModus_Raster.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRasterModus_Raster.ButtonImageUser = Nothing
        Me.cboRasterModus_Raster.ButtonTabStop = False
        Me.cboRasterModus_Raster.ButtonToolTip = ""
        Me.cboRasterModus_Raster.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRasterModus_Raster.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboRasterModus_Raster.ContextMenuInt = Nothing
        Me.cboRasterModus_Raster.DisplayMember = ""
        Me.cboRasterModus_Raster.DisplayText = ""
        Me.cboRasterModus_Raster.DropDownWidth = 80
        Me.cboRasterModus_Raster.EingabeToolTip = ""
        Me.cboRasterModus_Raster.Einheit = "Label1"
        Me.cboRasterModus_Raster.EinheitWidth = 30
        Me.cboRasterModus_Raster.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboRasterModus_Raster.FileDialog_FilterIndex = 1
        Me.cboRasterModus_Raster.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboRasterModus_Raster.FileDialog_ShowNewFolderButton = True
        Me.cboRasterModus_Raster.ForeColor = System.Drawing.Color.Coral
        Me.cboRasterModus_Raster.IsButtonEnabled = True
        Me.cboRasterModus_Raster.IsButtonVisible = False
        Me.cboRasterModus_Raster.IsCheckForDistinctValues = True
        Me.cboRasterModus_Raster.IsCheckForListItems = False
        Me.cboRasterModus_Raster.IsDisableEvents = False
        Me.cboRasterModus_Raster.IsEinheitVisible = False
        Me.cboRasterModus_Raster.IsLabelBold = False
        Me.cboRasterModus_Raster.IsLabelVisible = True
        Me.cboRasterModus_Raster.IsMultiLine = False
        Me.cboRasterModus_Raster.IsReadOnly = False
        Me.cboRasterModus_Raster.IsShowActiveBackColor = False
        Me.cboRasterModus_Raster.IsShowReadOnlyBackColor = True
        Me.cboRasterModus_Raster.IsSorted = True
        Me.cboRasterModus_Raster.IsUseAdjustWidthComboBox = True
        Me.cboRasterModus_Raster.Label = "Ausgabemodus"
        Me.cboRasterModus_Raster.LabelWidth = 120
        Me.cboRasterModus_Raster.Location = New System.Drawing.Point(12, 64)
        Me.cboRasterModus_Raster.MaxLength = 0
        Me.cboRasterModus_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterModus_Raster.Name = "cboRasterModus_Raster"
        Me.cboRasterModus_Raster.OLEDBConnection = Nothing
        Me.cboRasterModus_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterModus_Raster.SelectOnFocus = True
        Me.cboRasterModus_Raster.SelectSQL = ""
        Me.cboRasterModus_Raster.Size = New System.Drawing.Size(589, 21)
        Me.cboRasterModus_Raster.TabIndex = 8
        Me.cboRasterModus_Raster.TagExt = Nothing
        Me.cboRasterModus_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterModus_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterModus_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRasterModus_Raster.TextBorderColor = Nothing
        Me.cboRasterModus_Raster.TextColor = System.Drawing.Color.Black
        Me.cboRasterModus_Raster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboRasterModus_Raster.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRasterModus_Raster.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboRasterModus_Raster.Value = ""
        Me.cboRasterModus_Raster.ValueMember = ""
        '
        'cboRasterGenauigkeit_Raster
        '
        Me.cboRasterGenauigkeit_Raster.AccessibleName = "Rasterweite"
        Me.cboRasterGenauigkeit_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterGenauigkeit_Raster.AllowedChars = "0123456789"
        Me.cboRasterGenauigkeit_Raster.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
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
        Me.cboRasterGenauigkeit_Raster.LabelWidth = 120
        Me.cboRasterGenauigkeit_Raster.Location = New System.Drawing.Point(12, 37)
        Me.cboRasterGenauigkeit_Raster.MaxLength = 0
        Me.cboRasterGenauigkeit_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterGenauigkeit_Raster.Name = "cboRasterGenauigkeit_Raster"
        Me.cboRasterGenauigkeit_Raster.OLEDBConnection = Nothing
        Me.cboRasterGenauigkeit_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterGenauigkeit_Raster.SelectOnFocus = True
        Me.cboRasterGenauigkeit_Raster.SelectSQL = ""
        Me.cboRasterGenauigkeit_Raster.Size = New System.Drawing.Size(589, 21)
        Me.cboRasterGenauigkeit_Raster.TabIndex = 7
        Me.cboRasterGenauigkeit_Raster.TagExt = Nothing
        Me.cboRasterGenauigkeit_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterGenauigkeit_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Raster.TextBorderColor = Nothing
        Me.cboRasterGenauigkeit_Raster.TextColor = System.Drawing.Color.Black
        Me.cboRasterGenauigkeit_Raster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboRasterGenauigkeit_Raster.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRasterGenauigkeit_Raster.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboRasterGenauigkeit_Raster.Value = ""
        Me.cboRasterGenauigkeit_Raster.ValueMember = ""
        '
        'cboRaster_Raster
        '
        Me.cboRaster_Raster.AccessibleName = "Raster"
        Me.cboRaster_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRaster_Raster.AllowedChars = "0123456789"
        Me.cboRaster_Raster.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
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
        Me.cboRaster_Raster.LabelWidth = 120
        Me.cboRaster_Raster.Location = New System.Drawing.Point(12, 10)
        Me.cboRaster_Raster.MaxLength = 0
        Me.cboRaster_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRaster_Raster.Name = "cboRaster_Raster"
        Me.cboRaster_Raster.OLEDBConnection = Nothing
        Me.cboRaster_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRaster_Raster.SelectOnFocus = True
        Me.cboRaster_Raster.SelectSQL = ""
        Me.cboRaster_Raster.Size = New System.Drawing.Size(589, 21)
        Me.cboRaster_Raster.TabIndex = 6
        Me.cboRaster_Raster.TagExt = Nothing
        Me.cboRaster_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRaster_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRaster_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRaster_Raster.TextBorderColor = Nothing
        Me.cboRaster_Raster.TextColor = System.Drawing.Color.Black
        Me.cboRaster_Raster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboRaster_Raster.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRaster_Raster.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboRaster_Raster.Value = ""
        Me.cboRaster_Raster.ValueMember = ""
        '
        'Page_Raster_Beobachtungen
        '
        Me.Page_Raster_Beobachtungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Raster_Beobachtungen.CancelOverFinish = False
        Me.Page_Raster_Beobachtungen.Controls.Add(Me.KryptonPanel11)
        Me.Page_Raster_Beobachtungen.HelpVisible = False
        Me.Page_Raster_Beobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.Page_Raster_Beobachtungen.Name = "Page_Raster_Beobachtungen"
        Me.Page_Raster_Beobachtungen.NextEnabled = False
        Me.Page_Raster_Beobachtungen.Size = New System.Drawing.Size(639, 316)
        Me.Page_Raster_Beobachtungen.TabIndex = 5
        '
        'KryptonPanel11
        '
        Me.KryptonPanel11.Controls.Add(Me.KryptonGroupBox11)
        Me.KryptonPanel11.Controls.Add(Me.KryptonGroupBox12)
        Me.KryptonPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel11.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel11.Name = "KryptonPanel11"
        Me.KryptonPanel11.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel11.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel11.TabIndex = 16
        '
        'KryptonGroupBox11
        '
        Me.KryptonGroupBox11.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox11.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox11.HeaderVisibleSecondary = False
        Me.KryptonGroupBox11.Location = New System.Drawing.Point(12, 81)
        Me.KryptonGroupBox11.Name = "KryptonGroupBox11"
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.opt_LowToleranz_UseRasterGenauigkeit)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.opt_LowToleranz_UseBeobachtung)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.opt_LowToleranz_NoExport)
        Me.KryptonGroupBox11.Size = New System.Drawing.Size(615, 232)
        Me.KryptonGroupBox11.TabIndex = 10
        Me.KryptonGroupBox11.ValuesPrimary.Heading = "Daten mit nicht ausreichender Genauigkeit"
        Me.KryptonGroupBox11.ValuesPrimary.Image = Nothing
        '
        'opt_LowToleranz_UseRasterGenauigkeit
        '
        Me.opt_LowToleranz_UseRasterGenauigkeit.Location = New System.Drawing.Point(12, 62)
        Me.opt_LowToleranz_UseRasterGenauigkeit.Name = "opt_LowToleranz_UseRasterGenauigkeit"
        Me.opt_LowToleranz_UseRasterGenauigkeit.Size = New System.Drawing.Size(296, 20)
        Me.opt_LowToleranz_UseRasterGenauigkeit.TabIndex = 2
        Me.opt_LowToleranz_UseRasterGenauigkeit.Values.Text = "in der oben angegebenen Rasterweite exportieren"
        '
        'opt_LowToleranz_UseBeobachtung
        '
        Me.opt_LowToleranz_UseBeobachtung.Location = New System.Drawing.Point(12, 36)
        Me.opt_LowToleranz_UseBeobachtung.Name = "opt_LowToleranz_UseBeobachtung"
        Me.opt_LowToleranz_UseBeobachtung.Size = New System.Drawing.Size(261, 20)
        Me.opt_LowToleranz_UseBeobachtung.TabIndex = 1
        Me.opt_LowToleranz_UseBeobachtung.Values.Text = "in der Toleranz des Datensatzes exportieren"
        '
        'opt_LowToleranz_NoExport
        '
        Me.opt_LowToleranz_NoExport.Checked = True
        Me.opt_LowToleranz_NoExport.Location = New System.Drawing.Point(12, 10)
        Me.opt_LowToleranz_NoExport.Name = "opt_LowToleranz_NoExport"
        Me.opt_LowToleranz_NoExport.Size = New System.Drawing.Size(115, 20)
        Me.opt_LowToleranz_NoExport.TabIndex = 0
        Me.opt_LowToleranz_NoExport.Values.Text = "nicht exportieren"
        '
        'KryptonGroupBox12
        '
        Me.KryptonGroupBox12.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox12.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox12.HeaderVisibleSecondary = False
        Me.KryptonGroupBox12.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox12.Name = "KryptonGroupBox12"
        Me.KryptonGroupBox12.Panel.Controls.Add(Me.cboRasterGenauigkeit_Beobachtungen)
        Me.KryptonGroupBox12.Size = New System.Drawing.Size(615, 69)
        Me.KryptonGroupBox12.TabIndex = 4
        Me.KryptonGroupBox12.ValuesPrimary.Heading = "Rasterung der Beobachtungsdaten"
        Me.KryptonGroupBox12.ValuesPrimary.Image = Nothing
        '
        'cboRasterGenauigkeit_Beobachtungen
        '
        Me.cboRasterGenauigkeit_Beobachtungen.AccessibleName = "Rasterweite"
        Me.cboRasterGenauigkeit_Beobachtungen.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterGenauigkeit_Beobachtungen.AllowedChars = "0123456789"
        Me.cboRasterGenauigkeit_Beobachtungen.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cboRasterGenauigkeit_Beobachtungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterGenauigkeit_Beobachtungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRasterGenauigkeit_Beobachtungen.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonImageUser = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonTabStop = False
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonToolTip = ""
        Me.cboRasterGenauigkeit_Beobachtungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRasterGenauigkeit_Beobachtungen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboRasterGenauigkeit_Beobachtungen.ContextMenuInt = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.DisplayMember = ""
        Me.cboRasterGenauigkeit_Beobachtungen.DisplayText = ""
        Me.cboRasterGenauigkeit_Beobachtungen.DropDownWidth = 80
        Me.cboRasterGenauigkeit_Beobachtungen.EingabeToolTip = ""
        Me.cboRasterGenauigkeit_Beobachtungen.Einheit = "Label1"
        Me.cboRasterGenauigkeit_Beobachtungen.EinheitWidth = 30
        Me.cboRasterGenauigkeit_Beobachtungen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboRasterGenauigkeit_Beobachtungen.FileDialog_FilterIndex = 1
        Me.cboRasterGenauigkeit_Beobachtungen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboRasterGenauigkeit_Beobachtungen.FileDialog_ShowNewFolderButton = True
        Me.cboRasterGenauigkeit_Beobachtungen.ForeColor = System.Drawing.Color.Coral
        Me.cboRasterGenauigkeit_Beobachtungen.IsButtonEnabled = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsButtonVisible = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsCheckForDistinctValues = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsCheckForListItems = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsDisableEvents = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsEinheitVisible = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsLabelBold = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsLabelVisible = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsMultiLine = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsReadOnly = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsShowActiveBackColor = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsShowReadOnlyBackColor = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsSorted = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsUseAdjustWidthComboBox = True
        Me.cboRasterGenauigkeit_Beobachtungen.Label = "Rasterweite"
        Me.cboRasterGenauigkeit_Beobachtungen.LabelWidth = 120
        Me.cboRasterGenauigkeit_Beobachtungen.Location = New System.Drawing.Point(12, 12)
        Me.cboRasterGenauigkeit_Beobachtungen.MaxLength = 0
        Me.cboRasterGenauigkeit_Beobachtungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterGenauigkeit_Beobachtungen.Name = "cboRasterGenauigkeit_Beobachtungen"
        Me.cboRasterGenauigkeit_Beobachtungen.OLEDBConnection = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterGenauigkeit_Beobachtungen.SelectOnFocus = True
        Me.cboRasterGenauigkeit_Beobachtungen.SelectSQL = ""
        Me.cboRasterGenauigkeit_Beobachtungen.Size = New System.Drawing.Size(589, 21)
        Me.cboRasterGenauigkeit_Beobachtungen.TabIndex = 7
        Me.cboRasterGenauigkeit_Beobachtungen.TagExt = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Beobachtungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterGenauigkeit_Beobachtungen.TextBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Beobachtungen.TextBorderColor = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.TextColor = System.Drawing.Color.Black
        Me.cboRasterGenauigkeit_Beobachtungen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.cboRasterGenauigkeit_Beobachtungen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRasterGenauigkeit_Beobachtungen.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboRasterGenauigkeit_Beobachtungen.Value = ""
        Me.cboRasterGenauigkeit_Beobachtungen.ValueMember = ""
        '
        'Page_Samson
        '
        Me.Page_Samson.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Samson.CancelOverFinish = False
        Me.Page_Samson.Controls.Add(Me.KryptonPanel12)
        Me.Page_Samson.HelpVisible = False
        Me.Page_Samson.Location = New System.Drawing.Point(0, 0)
        Me.Page_Samson.Name = "Page_Samson"
        Me.Page_Samson.NextEnabled = False
        Me.Page_Samson.Size = New System.Drawing.Size(639, 316)
        Me.Page_Samson.TabIndex = 8
        '
        'KryptonPanel12
        '
        Me.KryptonPanel12.Controls.Add(Me.KryptonGroupBox9)
        Me.KryptonPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel12.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel12.Name = "KryptonPanel12"
        Me.KryptonPanel12.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel12.Size = New System.Drawing.Size(639, 316)
        Me.KryptonPanel12.TabIndex = 5
        '
        'KryptonGroupBox9
        '
        Me.KryptonGroupBox9.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.KryptonGroupBox9.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox9.HeaderVisibleSecondary = False
        Me.KryptonGroupBox9.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox9.Name = "KryptonGroupBox9"
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.chkSamsonUseBeobachtungen)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.chkSamsonUseBewertungen)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.txtJahrSamson)
        Me.KryptonGroupBox9.Size = New System.Drawing.Size(615, 307)
        Me.KryptonGroupBox9.TabIndex = 3
        Me.KryptonGroupBox9.ValuesPrimary.Heading = "Samson-Exportoptionen"
        Me.KryptonGroupBox9.ValuesPrimary.Image = Nothing
        '
        'chkSamsonUseBeobachtungen
        '
        Me.chkSamsonUseBeobachtungen.Location = New System.Drawing.Point(18, 44)
        Me.chkSamsonUseBeobachtungen.Name = "chkSamsonUseBeobachtungen"
        Me.chkSamsonUseBeobachtungen.Size = New System.Drawing.Size(175, 20)
        Me.chkSamsonUseBeobachtungen.TabIndex = 8
        Me.chkSamsonUseBeobachtungen.Values.Text = "Beobachtungen exportieren"
        '
        'chkSamsonUseBewertungen
        '
        Me.chkSamsonUseBewertungen.Location = New System.Drawing.Point(18, 70)
        Me.chkSamsonUseBewertungen.Name = "chkSamsonUseBewertungen"
        Me.chkSamsonUseBewertungen.Size = New System.Drawing.Size(161, 20)
        Me.chkSamsonUseBewertungen.TabIndex = 7
        Me.chkSamsonUseBewertungen.Values.Text = "Bewertungen exportieren"
        '
        'txtJahrSamson
        '
        Me.txtJahrSamson.AccessibleName = "Ausgabejahr"
        Me.txtJahrSamson.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrSamson.AllowedChars = "0123456789"
        Me.txtJahrSamson.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtJahrSamson.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrSamson.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahrSamson.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrSamson.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahrSamson.ButtonImageUser = Nothing
        Me.txtJahrSamson.ButtonTabStop = False
        Me.txtJahrSamson.ButtonToolTip = ""
        Me.txtJahrSamson.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahrSamson.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahrSamson.ContextMenuInt = Nothing
        Me.txtJahrSamson.DisplayMember = ""
        Me.txtJahrSamson.DisplayText = ""
        Me.txtJahrSamson.DropDownWidth = 80
        Me.txtJahrSamson.EingabeToolTip = ""
        Me.txtJahrSamson.Einheit = "Label1"
        Me.txtJahrSamson.EinheitWidth = 30
        Me.txtJahrSamson.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahrSamson.FileDialog_FilterIndex = 1
        Me.txtJahrSamson.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahrSamson.FileDialog_ShowNewFolderButton = True
        Me.txtJahrSamson.ForeColor = System.Drawing.Color.Coral
        Me.txtJahrSamson.IsButtonEnabled = True
        Me.txtJahrSamson.IsButtonVisible = False
        Me.txtJahrSamson.IsCheckForDistinctValues = True
        Me.txtJahrSamson.IsCheckForListItems = False
        Me.txtJahrSamson.IsDisableEvents = False
        Me.txtJahrSamson.IsEinheitVisible = False
        Me.txtJahrSamson.IsLabelBold = False
        Me.txtJahrSamson.IsLabelVisible = True
        Me.txtJahrSamson.IsMultiLine = False
        Me.txtJahrSamson.IsReadOnly = False
        Me.txtJahrSamson.IsShowActiveBackColor = False
        Me.txtJahrSamson.IsShowReadOnlyBackColor = True
        Me.txtJahrSamson.IsSorted = True
        Me.txtJahrSamson.IsUseAdjustWidthComboBox = True
        Me.txtJahrSamson.Label = "Ausgabejahr"
        Me.txtJahrSamson.LabelWidth = 120
        Me.txtJahrSamson.Location = New System.Drawing.Point(12, 10)
        Me.txtJahrSamson.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahrSamson.MaxLength = 4
        Me.txtJahrSamson.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrSamson.Name = "txtJahrSamson"
        Me.txtJahrSamson.OLEDBConnection = Nothing
        Me.txtJahrSamson.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrSamson.SelectOnFocus = True
        Me.txtJahrSamson.SelectSQL = ""
        Me.txtJahrSamson.Size = New System.Drawing.Size(586, 21)
        Me.txtJahrSamson.TabIndex = 6
        Me.txtJahrSamson.TagExt = Nothing
        Me.txtJahrSamson.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrSamson.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrSamson.TextBackColor = System.Drawing.Color.White
        Me.txtJahrSamson.TextBorderColor = Nothing
        Me.txtJahrSamson.TextColor = System.Drawing.Color.Black
        Me.txtJahrSamson.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        Me.txtJahrSamson.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahrSamson.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtJahrSamson.Value = ""
        Me.txtJahrSamson.ValueMember = ""
        '
        'frmAssiExportShape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 427)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportShape"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shape-Datei exportieren"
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
        CType(Me.Page_DataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataFilter.ResumeLayout(False)
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel7.ResumeLayout(False)
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.ResumeLayout(False)
        CType(Me.KryptonGroupBox6.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox6.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox6.ResumeLayout(False)
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShapeFile.Panel.ResumeLayout(False)
        Me.grpShapeFile.Panel.PerformLayout()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShapeFile.ResumeLayout(False)
        CType(Me.Page_Referenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Referenzsystem.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.Panel.ResumeLayout(False)
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Page_Properties_Transponierte_Orte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Transponierte_Orte.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        CType(Me.Page_Elementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Elementauswahl.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.GroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.Panel.ResumeLayout(False)
        Me.GroupBox3.Panel.PerformLayout()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.Page_Properties_BatBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_BatBase.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        Me.KryptonGroupBox3.Panel.PerformLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.Panel.ResumeLayout(False)
        Me.KryptonGroupBox4.Panel.PerformLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.ResumeLayout(False)
        CType(Me.Page_Properties_Herausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Herausgabe.ResumeLayout(False)
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel8.ResumeLayout(False)
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.Panel.ResumeLayout(False)
        Me.KryptonGroupBox7.Panel.PerformLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.ResumeLayout(False)
        CType(Me.Page_Properties_Verbreitungsgebiet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Verbreitungsgebiet.ResumeLayout(False)
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel9.ResumeLayout(False)
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.ResumeLayout(False)
        CType(Me.Page_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Raster.ResumeLayout(False)
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel10.ResumeLayout(False)
        CType(Me.KryptonGroupBox10.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox10.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox10.ResumeLayout(False)
        CType(Me.Page_Raster_Beobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Raster_Beobachtungen.ResumeLayout(False)
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel11.ResumeLayout(False)
        CType(Me.KryptonGroupBox11.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox11.Panel.ResumeLayout(False)
        Me.KryptonGroupBox11.Panel.PerformLayout()
        CType(Me.KryptonGroupBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox11.ResumeLayout(False)
        CType(Me.KryptonGroupBox12.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox12.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox12.ResumeLayout(False)
        CType(Me.Page_Samson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Samson.ResumeLayout(False)
        CType(Me.KryptonPanel12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel12.ResumeLayout(False)
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.Panel.ResumeLayout(False)
        Me.KryptonGroupBox9.Panel.PerformLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_DataFilter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonGroupBox5 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonGroupBox6 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents txtWinterEnde As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents txtWinterStart As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents cboWiederfund As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grpShapeFile As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents txtLayerName As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents Page_Referenzsystem As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Properties_Transponierte_Orte As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Elementauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdSaveFields As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdOpenFields As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents TreeListView As WinControls.ListView.TreeListView
    Friend WithEvents txtStandardFields As System.Windows.Forms.TextBox
    Friend WithEvents Page_Properties_BatBase As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtBatBase_ZentralY As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBatBase_ZentralX As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkBatBase_Zentralpunkt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtBatBase_OrtstypAggregieren As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents chkBatBase_UseAllDataFromRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtBatBase_Exportmodus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Properties_Herausgabe As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox7 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkUseHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_Properties_Verbreitungsgebiet As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox8 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Raster As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel10 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox10 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboRasterModus_Raster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboRasterGenauigkeit_Raster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboRaster_Raster As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Raster_Beobachtungen As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel11 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox11 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents opt_LowToleranz_UseRasterGenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents opt_LowToleranz_UseBeobachtung As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents opt_LowToleranz_NoExport As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonGroupBox12 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboRasterGenauigkeit_Beobachtungen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Samson As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel12 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox9 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkSamsonUseBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSamsonUseBewertungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtJahrSamson As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
