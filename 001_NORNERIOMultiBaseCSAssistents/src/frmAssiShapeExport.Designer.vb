Partial Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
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
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optListe = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_DataFilter = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox5 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonGroupBox6 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboBeringung = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_ShapeFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Referenzsystem = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSGStyle()
        Me.Page_Properties_Transponierte_Orte = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Elementauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cmdSaveFields = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdOpenFields = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.TreeListView = New WinControls.ListView.TreeListView()
        Me.txtStandardFields = New System.Windows.Forms.TextBox()
        Me.Page_Properties_BatBase = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtBatBase_ZentralY = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtBatBase_ZentralX = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.chkBatBase_Zentralpunkt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.chkBatBase_UseAllDataFromRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtBatBase_Exportmodus = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Properties_Herausgabe = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox7 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.chkUseHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Properties_Verbreitungsgebiet = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox8 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboBuffer = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Raster = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel10 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox10 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboRasterModus_Raster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboRasterGenauigkeit_Raster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboRaster_Raster = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Raster_Beobachtungen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel11 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox11 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.opt_LowToleranz_UseRasterGenauigkeit = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.opt_LowToleranz_UseBeobachtung = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.opt_LowToleranz_NoExport = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonGroupBox12 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboRasterGenauigkeit_Beobachtungen = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboRaster_Beobachtungen = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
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
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 399)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 399)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 399)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 399)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_ShapeFile
        Me.WizardControl.Size = New System.Drawing.Size(482, 427)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datasource, Me.Page_DataFilter, Me.Page_ShapeFile, Me.Page_Referenzsystem, Me.Page_Properties_Transponierte_Orte, Me.Page_Elementauswahl, Me.Page_Properties_BatBase, Me.Page_Properties_Herausgabe, Me.Page_Properties_Verbreitungsgebiet, Me.Page_Raster, Me.Page_Raster_Beobachtungen}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(411, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(482, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(194, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Ausgabe Shape-Datei auswählen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(248, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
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
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(482, 316)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datasource
        '
        Me.Page_Datasource.BackEnabled = False
        Me.Page_Datasource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datasource.CancelOverFinish = False
        Me.Page_Datasource.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datasource.Description = "Hier können Sie die Datenquelle für den Export festlegen."
        Me.Page_Datasource.FinishEnabled = False
        Me.Page_Datasource.FullPage = False
        Me.Page_Datasource.HelpVisible = False
        Me.Page_Datasource.LayoutName = "Card1"
        Me.Page_Datasource.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.NextPage = Nothing
        Me.Page_Datasource.PreviousPage = Nothing
        Me.Page_Datasource.Size = New System.Drawing.Size(482, 316)
        Me.Page_Datasource.TabIndex = 3
        Me.Page_Datasource.Title = "Datenquelle festlegen"
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel4.TabIndex = 3
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox2.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optListe)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(458, 307)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.Values.Heading = "Datenquelle festlegen"
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(11, 60)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(133, 20)
        Me.optDataBase.TabIndex = 2
        Me.optDataBase.Values.Text = "Gesamte Datenbank"
        '
        'optFilter
        '
        Me.optFilter.Location = New System.Drawing.Point(11, 34)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Size = New System.Drawing.Size(91, 20)
        Me.optFilter.TabIndex = 1
        Me.optFilter.Values.Text = "Aktiver Filter"
        '
        'optListe
        '
        Me.optListe.Checked = True
        Me.optListe.Location = New System.Drawing.Point(11, 8)
        Me.optListe.Name = "optListe"
        Me.optListe.Size = New System.Drawing.Size(95, 20)
        Me.optListe.TabIndex = 0
        Me.optListe.Values.Text = "Aktuelle Liste"
        '
        'Page_DataFilter
        '
        Me.Page_DataFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_DataFilter.CancelOverFinish = False
        Me.Page_DataFilter.Controls.Add(Me.KryptonPanel7)
        Me.Page_DataFilter.Description = "Hier können Sie einen Filter für die Eingangsdaten festlegen."
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.FullPage = False
        Me.Page_DataFilter.HelpVisible = False
        Me.Page_DataFilter.LayoutName = "Card2"
        Me.Page_DataFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.NextPage = Nothing
        Me.Page_DataFilter.PreviousPage = Nothing
        Me.Page_DataFilter.Size = New System.Drawing.Size(482, 316)
        Me.Page_DataFilter.TabIndex = 4
        Me.Page_DataFilter.Title = "Datenfilter festlegen"
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox5)
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox6)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel7.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel7.TabIndex = 6
        '
        'KryptonGroupBox5
        '
        Me.KryptonGroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox5.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox5.Location = New System.Drawing.Point(12, 95)
        Me.KryptonGroupBox5.Name = "KryptonGroupBox5"
        '
        'KryptonGroupBox5.Panel
        '
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.txtWinterEnde)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.txtWinterStart)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboZeitraumModus)
        Me.KryptonGroupBox5.Size = New System.Drawing.Size(458, 218)
        Me.KryptonGroupBox5.TabIndex = 4
        Me.KryptonGroupBox5.Values.Heading = "Zeitraum des Winterquartieres für Arten festlegen"
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AllowedChars = "0123456789."
        Me.txtWinterEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWinterEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWinterEnde.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtWinterEnde.ButtonTabStop = False
        Me.txtWinterEnde.ButtonToolTip = ""
        Me.txtWinterEnde.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtWinterEnde.Datasource = Nothing
        Me.txtWinterEnde.DisplayMember = ""
        Me.txtWinterEnde.DisplayText = ""
        Me.txtWinterEnde.EingabeToolTip = ""
        Me.txtWinterEnde.IsButtonEnabled = True
        Me.txtWinterEnde.IsButtonVisible = False
        Me.txtWinterEnde.IsCheckForDistinctValues = True
        Me.txtWinterEnde.IsCheckForListItems = False
        Me.txtWinterEnde.IsLabelBold = False
        Me.txtWinterEnde.IsLabelVisible = True
        Me.txtWinterEnde.IsMultiLine = False
        Me.txtWinterEnde.IsReadOnly = False
        Me.txtWinterEnde.IsShowActiveBackColor = False
        Me.txtWinterEnde.IsSorted = True
        Me.txtWinterEnde.Label = "Winterquartier Ende"
        Me.txtWinterEnde.LabelWidth = 140
        Me.txtWinterEnde.Location = New System.Drawing.Point(11, 53)
        Me.txtWinterEnde.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWinterEnde.MaxLength = 0
        Me.txtWinterEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.OLEDBConnection = Nothing
        Me.txtWinterEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWinterEnde.SelectOnFocus = True
        Me.txtWinterEnde.SelectSQL = ""
        Me.txtWinterEnde.Size = New System.Drawing.Size(431, 21)
        Me.txtWinterEnde.TabIndex = 4
        Me.txtWinterEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterEnde.TextBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtWinterEnde.UseSystemPasswortChar = False
        Me.txtWinterEnde.Value = ""
        Me.txtWinterEnde.ValueMember = ""
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AllowedChars = "0123456789."
        Me.txtWinterStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWinterStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWinterStart.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtWinterStart.ButtonTabStop = False
        Me.txtWinterStart.ButtonToolTip = ""
        Me.txtWinterStart.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtWinterStart.Datasource = Nothing
        Me.txtWinterStart.DisplayMember = ""
        Me.txtWinterStart.DisplayText = ""
        Me.txtWinterStart.EingabeToolTip = ""
        Me.txtWinterStart.IsButtonEnabled = True
        Me.txtWinterStart.IsButtonVisible = False
        Me.txtWinterStart.IsCheckForDistinctValues = True
        Me.txtWinterStart.IsCheckForListItems = False
        Me.txtWinterStart.IsLabelBold = False
        Me.txtWinterStart.IsLabelVisible = True
        Me.txtWinterStart.IsMultiLine = False
        Me.txtWinterStart.IsReadOnly = False
        Me.txtWinterStart.IsShowActiveBackColor = False
        Me.txtWinterStart.IsSorted = True
        Me.txtWinterStart.Label = "Winterquartier Start"
        Me.txtWinterStart.LabelWidth = 140
        Me.txtWinterStart.Location = New System.Drawing.Point(11, 30)
        Me.txtWinterStart.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWinterStart.MaxLength = 0
        Me.txtWinterStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.OLEDBConnection = Nothing
        Me.txtWinterStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWinterStart.SelectOnFocus = True
        Me.txtWinterStart.SelectSQL = ""
        Me.txtWinterStart.Size = New System.Drawing.Size(431, 21)
        Me.txtWinterStart.TabIndex = 3
        Me.txtWinterStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterStart.TextBackColor = System.Drawing.Color.White
        Me.txtWinterStart.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtWinterStart.UseSystemPasswortChar = False
        Me.txtWinterStart.Value = ""
        Me.txtWinterStart.ValueMember = ""
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AllowedChars = ""
        Me.cboZeitraumModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboZeitraumModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboZeitraumModus.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboZeitraumModus.ButtonTabStop = False
        Me.cboZeitraumModus.ButtonToolTip = ""
        Me.cboZeitraumModus.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboZeitraumModus.Datasource = Nothing
        Me.cboZeitraumModus.DisplayMember = ""
        Me.cboZeitraumModus.DisplayText = ""
        Me.cboZeitraumModus.EingabeToolTip = ""
        Me.cboZeitraumModus.IsButtonEnabled = True
        Me.cboZeitraumModus.IsButtonVisible = False
        Me.cboZeitraumModus.IsCheckForDistinctValues = True
        Me.cboZeitraumModus.IsCheckForListItems = False
        Me.cboZeitraumModus.IsLabelBold = False
        Me.cboZeitraumModus.IsLabelVisible = True
        Me.cboZeitraumModus.IsMultiLine = False
        Me.cboZeitraumModus.IsReadOnly = False
        Me.cboZeitraumModus.IsShowActiveBackColor = False
        Me.cboZeitraumModus.IsSorted = True
        Me.cboZeitraumModus.Label = "Modus"
        Me.cboZeitraumModus.LabelWidth = 140
        Me.cboZeitraumModus.Location = New System.Drawing.Point(11, 7)
        Me.cboZeitraumModus.Margin = New System.Windows.Forms.Padding(1)
        Me.cboZeitraumModus.MaxLength = 0
        Me.cboZeitraumModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.OLEDBConnection = Nothing
        Me.cboZeitraumModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboZeitraumModus.SelectOnFocus = True
        Me.cboZeitraumModus.SelectSQL = ""
        Me.cboZeitraumModus.Size = New System.Drawing.Size(431, 21)
        Me.cboZeitraumModus.TabIndex = 2
        Me.cboZeitraumModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboZeitraumModus.TextBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboZeitraumModus.UseSystemPasswortChar = False
        Me.cboZeitraumModus.Value = ""
        Me.cboZeitraumModus.ValueMember = ""
        '
        'KryptonGroupBox6
        '
        Me.KryptonGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox6.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox6.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox6.Name = "KryptonGroupBox6"
        '
        'KryptonGroupBox6.Panel
        '
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cboWiederfund)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cboBeringung)
        Me.KryptonGroupBox6.Size = New System.Drawing.Size(458, 83)
        Me.KryptonGroupBox6.TabIndex = 3
        Me.KryptonGroupBox6.Values.Heading = "Zeitraum für zu verwendende Daten"
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AllowedChars = ""
        Me.cboWiederfund.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboWiederfund.BackGroundColor = System.Drawing.Color.Empty
        Me.cboWiederfund.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboWiederfund.ButtonTabStop = False
        Me.cboWiederfund.ButtonToolTip = ""
        Me.cboWiederfund.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboWiederfund.Datasource = Nothing
        Me.cboWiederfund.DisplayMember = ""
        Me.cboWiederfund.DisplayText = ""
        Me.cboWiederfund.EingabeToolTip = ""
        Me.cboWiederfund.IsButtonEnabled = True
        Me.cboWiederfund.IsButtonVisible = False
        Me.cboWiederfund.IsCheckForDistinctValues = True
        Me.cboWiederfund.IsCheckForListItems = False
        Me.cboWiederfund.IsLabelBold = False
        Me.cboWiederfund.IsLabelVisible = True
        Me.cboWiederfund.IsMultiLine = False
        Me.cboWiederfund.IsReadOnly = False
        Me.cboWiederfund.IsShowActiveBackColor = False
        Me.cboWiederfund.IsSorted = True
        Me.cboWiederfund.Label = "Wiederfund"
        Me.cboWiederfund.LabelWidth = 140
        Me.cboWiederfund.Location = New System.Drawing.Point(11, 28)
        Me.cboWiederfund.Margin = New System.Windows.Forms.Padding(1)
        Me.cboWiederfund.MaxLength = 0
        Me.cboWiederfund.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.OLEDBConnection = Nothing
        Me.cboWiederfund.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboWiederfund.SelectOnFocus = True
        Me.cboWiederfund.SelectSQL = ""
        Me.cboWiederfund.Size = New System.Drawing.Size(431, 21)
        Me.cboWiederfund.TabIndex = 2
        Me.cboWiederfund.TextActiveBackColor = System.Drawing.Color.White
        Me.cboWiederfund.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboWiederfund.TextBackColor = System.Drawing.Color.White
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboWiederfund.UseSystemPasswortChar = False
        Me.cboWiederfund.Value = ""
        Me.cboWiederfund.ValueMember = ""
        '
        'cboBeringung
        '
        Me.cboBeringung.AllowedChars = ""
        Me.cboBeringung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBeringung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBeringung.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboBeringung.ButtonTabStop = False
        Me.cboBeringung.ButtonToolTip = ""
        Me.cboBeringung.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboBeringung.Datasource = Nothing
        Me.cboBeringung.DisplayMember = ""
        Me.cboBeringung.DisplayText = ""
        Me.cboBeringung.EingabeToolTip = ""
        Me.cboBeringung.IsButtonEnabled = True
        Me.cboBeringung.IsButtonVisible = False
        Me.cboBeringung.IsCheckForDistinctValues = True
        Me.cboBeringung.IsCheckForListItems = False
        Me.cboBeringung.IsLabelBold = False
        Me.cboBeringung.IsLabelVisible = True
        Me.cboBeringung.IsMultiLine = False
        Me.cboBeringung.IsReadOnly = False
        Me.cboBeringung.IsShowActiveBackColor = False
        Me.cboBeringung.IsSorted = True
        Me.cboBeringung.Label = "Beringung"
        Me.cboBeringung.LabelWidth = 140
        Me.cboBeringung.Location = New System.Drawing.Point(11, 5)
        Me.cboBeringung.Margin = New System.Windows.Forms.Padding(1)
        Me.cboBeringung.MaxLength = 0
        Me.cboBeringung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.OLEDBConnection = Nothing
        Me.cboBeringung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBeringung.SelectOnFocus = True
        Me.cboBeringung.SelectSQL = ""
        Me.cboBeringung.Size = New System.Drawing.Size(431, 21)
        Me.cboBeringung.TabIndex = 1
        Me.cboBeringung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeringung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBeringung.TextBackColor = System.Drawing.Color.White
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboBeringung.UseSystemPasswortChar = False
        Me.cboBeringung.Value = ""
        Me.cboBeringung.ValueMember = ""
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFile.CancelOverFinish = False
        Me.Page_ShapeFile.Controls.Add(Me.KryptonPanel1)
        Me.Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
        Me.Page_ShapeFile.FinishEnabled = False
        Me.Page_ShapeFile.FullPage = False
        Me.Page_ShapeFile.HelpEnabled = False
        Me.Page_ShapeFile.HelpVisible = False
        Me.Page_ShapeFile.LayoutName = "Card3"
        Me.Page_ShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.NextPage = Nothing
        Me.Page_ShapeFile.PreviousPage = Nothing
        Me.Page_ShapeFile.Size = New System.Drawing.Size(482, 316)
        Me.Page_ShapeFile.TabIndex = 0
        Me.Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.grpShapeFile)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel1.TabIndex = 1
        '
        'grpShapeFile
        '
        Me.grpShapeFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpShapeFile.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.grpShapeFile.Location = New System.Drawing.Point(12, 6)
        Me.grpShapeFile.Name = "grpShapeFile"
        '
        'grpShapeFile.Panel
        '
        Me.grpShapeFile.Panel.Controls.Add(Me.txtShapeFile)
        Me.grpShapeFile.Size = New System.Drawing.Size(458, 307)
        Me.grpShapeFile.TabIndex = 3
        Me.grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtShapeFile.ButtonTabStop = False
        Me.txtShapeFile.ButtonToolTip = ""
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtShapeFile.Datasource = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.IsButtonEnabled = True
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = False
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = False
        Me.txtShapeFile.IsShowActiveBackColor = False
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.Label = "Label1"
        Me.txtShapeFile.LabelWidth = 120
        Me.txtShapeFile.Location = New System.Drawing.Point(11, 15)
        Me.txtShapeFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(431, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtShapeFile.UseSystemPasswortChar = False
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'Page_Referenzsystem
        '
        Me.Page_Referenzsystem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Referenzsystem.CancelOverFinish = False
        Me.Page_Referenzsystem.Controls.Add(Me.KryptonPanel2)
        Me.Page_Referenzsystem.Description = "Wählen Sie das Referenzsystem für die Ausgabe aus."
        Me.Page_Referenzsystem.FinishEnabled = False
        Me.Page_Referenzsystem.FullPage = False
        Me.Page_Referenzsystem.HelpVisible = False
        Me.Page_Referenzsystem.LayoutName = "Card4"
        Me.Page_Referenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.Page_Referenzsystem.Name = "Page_Referenzsystem"
        Me.Page_Referenzsystem.NextPage = Nothing
        Me.Page_Referenzsystem.PreviousPage = Nothing
        Me.Page_Referenzsystem.Size = New System.Drawing.Size(482, 316)
        Me.Page_Referenzsystem.TabIndex = 1
        Me.Page_Referenzsystem.Title = "Referenzsystem auswählen"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel2.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        '
        'GroupBox2.Panel
        '
        Me.GroupBox2.Panel.Controls.Add(Me.cboEPSG)
        Me.GroupBox2.Size = New System.Drawing.Size(458, 307)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.Values.Heading = "Referenzsystem auswählen"
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.EPSG_31467
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = False
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(11, 15)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.Size = New System.Drawing.Size(428, 21)
        Me.cboEPSG.TabIndex = 1
        '
        'Page_Properties_Transponierte_Orte
        '
        Me.Page_Properties_Transponierte_Orte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Transponierte_Orte.CancelOverFinish = False
        Me.Page_Properties_Transponierte_Orte.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties_Transponierte_Orte.Description = "Hier können Sie weitere Exportoptionen festlegen."
        Me.Page_Properties_Transponierte_Orte.FullPage = False
        Me.Page_Properties_Transponierte_Orte.HelpVisible = False
        Me.Page_Properties_Transponierte_Orte.LayoutName = "Card5"
        Me.Page_Properties_Transponierte_Orte.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Transponierte_Orte.Name = "Page_Properties_Transponierte_Orte"
        Me.Page_Properties_Transponierte_Orte.NextEnabled = False
        Me.Page_Properties_Transponierte_Orte.NextPage = Nothing
        Me.Page_Properties_Transponierte_Orte.PreviousPage = Nothing
        Me.Page_Properties_Transponierte_Orte.Size = New System.Drawing.Size(482, 316)
        Me.Page_Properties_Transponierte_Orte.TabIndex = 4
        Me.Page_Properties_Transponierte_Orte.Title = "Exportoptionen"
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel5.TabIndex = 4
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrBis)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrVon)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(458, 307)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.Values.Heading = "Transponierte Ausgabe"
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AllowedChars = "0123456789"
        Me.txtJahrBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahrBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrBis.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrBis.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtJahrBis.ButtonTabStop = False
        Me.txtJahrBis.ButtonToolTip = ""
        Me.txtJahrBis.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtJahrBis.Datasource = Nothing
        Me.txtJahrBis.DisplayMember = ""
        Me.txtJahrBis.DisplayText = ""
        Me.txtJahrBis.EingabeToolTip = ""
        Me.txtJahrBis.IsButtonEnabled = True
        Me.txtJahrBis.IsButtonVisible = False
        Me.txtJahrBis.IsCheckForDistinctValues = True
        Me.txtJahrBis.IsCheckForListItems = False
        Me.txtJahrBis.IsLabelBold = False
        Me.txtJahrBis.IsLabelVisible = True
        Me.txtJahrBis.IsMultiLine = False
        Me.txtJahrBis.IsReadOnly = False
        Me.txtJahrBis.IsShowActiveBackColor = False
        Me.txtJahrBis.IsSorted = True
        Me.txtJahrBis.Label = "Endjahr"
        Me.txtJahrBis.LabelWidth = 120
        Me.txtJahrBis.Location = New System.Drawing.Point(11, 33)
        Me.txtJahrBis.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahrBis.MaxLength = 0
        Me.txtJahrBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.OLEDBConnection = Nothing
        Me.txtJahrBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrBis.SelectOnFocus = True
        Me.txtJahrBis.SelectSQL = ""
        Me.txtJahrBis.Size = New System.Drawing.Size(429, 21)
        Me.txtJahrBis.TabIndex = 7
        Me.txtJahrBis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrBis.TextBackColor = System.Drawing.Color.White
        Me.txtJahrBis.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtJahrBis.UseSystemPasswortChar = False
        Me.txtJahrBis.Value = ""
        Me.txtJahrBis.ValueMember = ""
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AllowedChars = "0123456789"
        Me.txtJahrVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahrVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrVon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrVon.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtJahrVon.ButtonTabStop = False
        Me.txtJahrVon.ButtonToolTip = ""
        Me.txtJahrVon.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtJahrVon.Datasource = Nothing
        Me.txtJahrVon.DisplayMember = ""
        Me.txtJahrVon.DisplayText = ""
        Me.txtJahrVon.EingabeToolTip = ""
        Me.txtJahrVon.IsButtonEnabled = True
        Me.txtJahrVon.IsButtonVisible = False
        Me.txtJahrVon.IsCheckForDistinctValues = True
        Me.txtJahrVon.IsCheckForListItems = False
        Me.txtJahrVon.IsLabelBold = False
        Me.txtJahrVon.IsLabelVisible = True
        Me.txtJahrVon.IsMultiLine = False
        Me.txtJahrVon.IsReadOnly = False
        Me.txtJahrVon.IsShowActiveBackColor = False
        Me.txtJahrVon.IsSorted = True
        Me.txtJahrVon.Label = "Startjahr"
        Me.txtJahrVon.LabelWidth = 120
        Me.txtJahrVon.Location = New System.Drawing.Point(11, 10)
        Me.txtJahrVon.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahrVon.MaxLength = 0
        Me.txtJahrVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.OLEDBConnection = Nothing
        Me.txtJahrVon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrVon.SelectOnFocus = True
        Me.txtJahrVon.SelectSQL = ""
        Me.txtJahrVon.Size = New System.Drawing.Size(429, 21)
        Me.txtJahrVon.TabIndex = 6
        Me.txtJahrVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrVon.TextBackColor = System.Drawing.Color.White
        Me.txtJahrVon.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtJahrVon.UseSystemPasswortChar = False
        Me.txtJahrVon.Value = ""
        Me.txtJahrVon.ValueMember = ""
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Elementauswahl.CancelOverFinish = False
        Me.Page_Elementauswahl.Controls.Add(Me.KryptonPanel3)
        Me.Page_Elementauswahl.Description = "Legen Sie fest, welche Attributfelder exportiert werden sollen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hinweis: Einige Standardfelder werden immer exportiert."
        Me.Page_Elementauswahl.FinishEnabled = False
        Me.Page_Elementauswahl.FullPage = False
        Me.Page_Elementauswahl.HelpVisible = False
        Me.Page_Elementauswahl.LayoutName = "Card6"
        Me.Page_Elementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.NextPage = Nothing
        Me.Page_Elementauswahl.PreviousPage = Nothing
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(482, 316)
        Me.Page_Elementauswahl.TabIndex = 2
        Me.Page_Elementauswahl.Title = "Attributfelder auswählen"
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel3.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        '
        'GroupBox3.Panel
        '
        Me.GroupBox3.Panel.Controls.Add(Me.cmdSaveFields)
        Me.GroupBox3.Panel.Controls.Add(Me.cmdOpenFields)
        Me.GroupBox3.Panel.Controls.Add(Me.TreeListView)
        Me.GroupBox3.Panel.Controls.Add(Me.txtStandardFields)
        Me.GroupBox3.Size = New System.Drawing.Size(458, 307)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.Values.Heading = "Datenfelder"
        '
        'cmdSaveFields
        '
        Me.cmdSaveFields.Location = New System.Drawing.Point(416, 3)
        Me.cmdSaveFields.Name = "cmdSaveFields"
        Me.cmdSaveFields.Size = New System.Drawing.Size(35, 25)
        Me.cmdSaveFields.TabIndex = 17
        Me.cmdSaveFields.Values.Image = My.Resources.add
        Me.cmdSaveFields.Values.Text = ""
        '
        'cmdOpenFields
        '
        Me.cmdOpenFields.Location = New System.Drawing.Point(375, 3)
        Me.cmdOpenFields.Name = "cmdOpenFields"
        Me.cmdOpenFields.Size = New System.Drawing.Size(35, 25)
        Me.cmdOpenFields.TabIndex = 16
        Me.cmdOpenFields.Values.Image = My.Resources.add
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
        Me.TreeListView.Location = New System.Drawing.Point(3, 34)
        Me.TreeListView.Name = "TreeListView"
        Me.TreeListView.Size = New System.Drawing.Size(448, 185)
        Me.TreeListView.TabIndex = 15
        '
        'txtStandardFields
        '
        Me.txtStandardFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStandardFields.Location = New System.Drawing.Point(3, 225)
        Me.txtStandardFields.Multiline = True
        Me.txtStandardFields.Name = "txtStandardFields"
        Me.txtStandardFields.Size = New System.Drawing.Size(448, 55)
        Me.txtStandardFields.TabIndex = 14
        '
        'Page_Properties_BatBase
        '
        Me.Page_Properties_BatBase.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_BatBase.CancelOverFinish = False
        Me.Page_Properties_BatBase.Controls.Add(Me.KryptonPanel6)
        Me.Page_Properties_BatBase.Description = "Hier können Sie weitere Exportoptionen festlegen."
        Me.Page_Properties_BatBase.FullPage = False
        Me.Page_Properties_BatBase.HelpVisible = False
        Me.Page_Properties_BatBase.LayoutName = "Card7"
        Me.Page_Properties_BatBase.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_BatBase.Name = "Page_Properties_BatBase"
        Me.Page_Properties_BatBase.NextEnabled = False
        Me.Page_Properties_BatBase.NextPage = Nothing
        Me.Page_Properties_BatBase.PreviousPage = Nothing
        Me.Page_Properties_BatBase.Size = New System.Drawing.Size(482, 316)
        Me.Page_Properties_BatBase.TabIndex = 5
        Me.Page_Properties_BatBase.Title = "Exportoptionen"
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel6.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel6.TabIndex = 14
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 96)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        '
        'KryptonGroupBox3.Panel
        '
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.txtBatBase_ZentralY)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.txtBatBase_ZentralX)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkBatBase_Zentralpunkt)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(458, 204)
        Me.KryptonGroupBox3.TabIndex = 10
        Me.KryptonGroupBox3.Values.Heading = "Zentralpunkt"
        '
        'txtBatBase_ZentralY
        '
        Me.txtBatBase_ZentralY.AllowedChars = "0123456789,."
        Me.txtBatBase_ZentralY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBatBase_ZentralY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBatBase_ZentralY.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBatBase_ZentralY.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtBatBase_ZentralY.ButtonTabStop = False
        Me.txtBatBase_ZentralY.ButtonToolTip = ""
        Me.txtBatBase_ZentralY.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtBatBase_ZentralY.Datasource = Nothing
        Me.txtBatBase_ZentralY.DisplayMember = ""
        Me.txtBatBase_ZentralY.DisplayText = ""
        Me.txtBatBase_ZentralY.EingabeToolTip = ""
        Me.txtBatBase_ZentralY.IsButtonEnabled = True
        Me.txtBatBase_ZentralY.IsButtonVisible = False
        Me.txtBatBase_ZentralY.IsCheckForDistinctValues = True
        Me.txtBatBase_ZentralY.IsCheckForListItems = False
        Me.txtBatBase_ZentralY.IsLabelBold = False
        Me.txtBatBase_ZentralY.IsLabelVisible = True
        Me.txtBatBase_ZentralY.IsMultiLine = False
        Me.txtBatBase_ZentralY.IsReadOnly = False
        Me.txtBatBase_ZentralY.IsShowActiveBackColor = False
        Me.txtBatBase_ZentralY.IsSorted = True
        Me.txtBatBase_ZentralY.Label = "Zentralpunkt (Y, WGS84)"
        Me.txtBatBase_ZentralY.LabelWidth = 160
        Me.txtBatBase_ZentralY.Location = New System.Drawing.Point(11, 52)
        Me.txtBatBase_ZentralY.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBatBase_ZentralY.MaxLength = 0
        Me.txtBatBase_ZentralY.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_ZentralY.Name = "txtBatBase_ZentralY"
        Me.txtBatBase_ZentralY.OLEDBConnection = Nothing
        Me.txtBatBase_ZentralY.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBatBase_ZentralY.SelectOnFocus = True
        Me.txtBatBase_ZentralY.SelectSQL = ""
        Me.txtBatBase_ZentralY.Size = New System.Drawing.Size(432, 21)
        Me.txtBatBase_ZentralY.TabIndex = 12
        Me.txtBatBase_ZentralY.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralY.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBatBase_ZentralY.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralY.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtBatBase_ZentralY.UseSystemPasswortChar = False
        Me.txtBatBase_ZentralY.Value = ""
        Me.txtBatBase_ZentralY.ValueMember = ""
        '
        'txtBatBase_ZentralX
        '
        Me.txtBatBase_ZentralX.AllowedChars = "0123456789,."
        Me.txtBatBase_ZentralX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBatBase_ZentralX.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBatBase_ZentralX.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBatBase_ZentralX.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtBatBase_ZentralX.ButtonTabStop = False
        Me.txtBatBase_ZentralX.ButtonToolTip = ""
        Me.txtBatBase_ZentralX.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtBatBase_ZentralX.Datasource = Nothing
        Me.txtBatBase_ZentralX.DisplayMember = ""
        Me.txtBatBase_ZentralX.DisplayText = ""
        Me.txtBatBase_ZentralX.EingabeToolTip = ""
        Me.txtBatBase_ZentralX.IsButtonEnabled = True
        Me.txtBatBase_ZentralX.IsButtonVisible = False
        Me.txtBatBase_ZentralX.IsCheckForDistinctValues = True
        Me.txtBatBase_ZentralX.IsCheckForListItems = False
        Me.txtBatBase_ZentralX.IsLabelBold = False
        Me.txtBatBase_ZentralX.IsLabelVisible = True
        Me.txtBatBase_ZentralX.IsMultiLine = False
        Me.txtBatBase_ZentralX.IsReadOnly = False
        Me.txtBatBase_ZentralX.IsShowActiveBackColor = False
        Me.txtBatBase_ZentralX.IsSorted = True
        Me.txtBatBase_ZentralX.Label = "Zentralpunkt (X, WGS84)"
        Me.txtBatBase_ZentralX.LabelWidth = 160
        Me.txtBatBase_ZentralX.Location = New System.Drawing.Point(11, 29)
        Me.txtBatBase_ZentralX.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBatBase_ZentralX.MaxLength = 0
        Me.txtBatBase_ZentralX.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_ZentralX.Name = "txtBatBase_ZentralX"
        Me.txtBatBase_ZentralX.OLEDBConnection = Nothing
        Me.txtBatBase_ZentralX.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBatBase_ZentralX.SelectOnFocus = True
        Me.txtBatBase_ZentralX.SelectSQL = ""
        Me.txtBatBase_ZentralX.Size = New System.Drawing.Size(432, 21)
        Me.txtBatBase_ZentralX.TabIndex = 11
        Me.txtBatBase_ZentralX.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralX.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBatBase_ZentralX.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_ZentralX.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.TextBox
        Me.txtBatBase_ZentralX.UseSystemPasswortChar = False
        Me.txtBatBase_ZentralX.Value = ""
        Me.txtBatBase_ZentralX.ValueMember = ""
        '
        'chkBatBase_Zentralpunkt
        '
        Me.chkBatBase_Zentralpunkt.Location = New System.Drawing.Point(18, 5)
        Me.chkBatBase_Zentralpunkt.Name = "chkBatBase_Zentralpunkt"
        Me.chkBatBase_Zentralpunkt.Size = New System.Drawing.Size(273, 20)
        Me.chkBatBase_Zentralpunkt.TabIndex = 10
        Me.chkBatBase_Zentralpunkt.Values.Text = "Daten mit definiertem Zentralpunkt ausgeben"
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox4.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        '
        'KryptonGroupBox4.Panel
        '
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkBatBase_UseAllDataFromRingnummer)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtBatBase_Exportmodus)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(458, 84)
        Me.KryptonGroupBox4.TabIndex = 4
        Me.KryptonGroupBox4.Values.Heading = "Exportoptionen"
        '
        'chkBatBase_UseAllDataFromRingnummer
        '
        Me.chkBatBase_UseAllDataFromRingnummer.Checked = True
        Me.chkBatBase_UseAllDataFromRingnummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBatBase_UseAllDataFromRingnummer.Location = New System.Drawing.Point(18, 30)
        Me.chkBatBase_UseAllDataFromRingnummer.Name = "chkBatBase_UseAllDataFromRingnummer"
        Me.chkBatBase_UseAllDataFromRingnummer.Size = New System.Drawing.Size(337, 20)
        Me.chkBatBase_UseAllDataFromRingnummer.TabIndex = 13
        Me.chkBatBase_UseAllDataFromRingnummer.Values.Text = "Alle vorhandenen Daten für eine Ringnummer verwenden"
        '
        'txtBatBase_Exportmodus
        '
        Me.txtBatBase_Exportmodus.AllowedChars = "0123456789"
        Me.txtBatBase_Exportmodus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBatBase_Exportmodus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBatBase_Exportmodus.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBatBase_Exportmodus.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtBatBase_Exportmodus.ButtonTabStop = False
        Me.txtBatBase_Exportmodus.ButtonToolTip = ""
        Me.txtBatBase_Exportmodus.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtBatBase_Exportmodus.Datasource = Nothing
        Me.txtBatBase_Exportmodus.DisplayMember = ""
        Me.txtBatBase_Exportmodus.DisplayText = ""
        Me.txtBatBase_Exportmodus.EingabeToolTip = ""
        Me.txtBatBase_Exportmodus.IsButtonEnabled = True
        Me.txtBatBase_Exportmodus.IsButtonVisible = False
        Me.txtBatBase_Exportmodus.IsCheckForDistinctValues = True
        Me.txtBatBase_Exportmodus.IsCheckForListItems = False
        Me.txtBatBase_Exportmodus.IsLabelBold = False
        Me.txtBatBase_Exportmodus.IsLabelVisible = True
        Me.txtBatBase_Exportmodus.IsMultiLine = False
        Me.txtBatBase_Exportmodus.IsReadOnly = False
        Me.txtBatBase_Exportmodus.IsShowActiveBackColor = False
        Me.txtBatBase_Exportmodus.IsSorted = True
        Me.txtBatBase_Exportmodus.Label = "Exportmodus"
        Me.txtBatBase_Exportmodus.LabelWidth = 120
        Me.txtBatBase_Exportmodus.Location = New System.Drawing.Point(11, 5)
        Me.txtBatBase_Exportmodus.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBatBase_Exportmodus.MaxLength = 0
        Me.txtBatBase_Exportmodus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBatBase_Exportmodus.Name = "txtBatBase_Exportmodus"
        Me.txtBatBase_Exportmodus.OLEDBConnection = Nothing
        Me.txtBatBase_Exportmodus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBatBase_Exportmodus.SelectOnFocus = True
        Me.txtBatBase_Exportmodus.SelectSQL = ""
        Me.txtBatBase_Exportmodus.Size = New System.Drawing.Size(432, 21)
        Me.txtBatBase_Exportmodus.TabIndex = 6
        Me.txtBatBase_Exportmodus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBatBase_Exportmodus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBatBase_Exportmodus.TextBackColor = System.Drawing.Color.White
        Me.txtBatBase_Exportmodus.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.txtBatBase_Exportmodus.UseSystemPasswortChar = False
        Me.txtBatBase_Exportmodus.Value = ""
        Me.txtBatBase_Exportmodus.ValueMember = ""
        '
        'Page_Properties_Herausgabe
        '
        Me.Page_Properties_Herausgabe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Herausgabe.CancelOverFinish = False
        Me.Page_Properties_Herausgabe.Controls.Add(Me.KryptonPanel8)
        Me.Page_Properties_Herausgabe.Description = "Hier können Sie weitere Exportoptionen festlegen."
        Me.Page_Properties_Herausgabe.FinishEnabled = False
        Me.Page_Properties_Herausgabe.FullPage = False
        Me.Page_Properties_Herausgabe.HelpVisible = False
        Me.Page_Properties_Herausgabe.LayoutName = "Card8"
        Me.Page_Properties_Herausgabe.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Herausgabe.Name = "Page_Properties_Herausgabe"
        Me.Page_Properties_Herausgabe.NextPage = Nothing
        Me.Page_Properties_Herausgabe.PreviousPage = Nothing
        Me.Page_Properties_Herausgabe.Size = New System.Drawing.Size(482, 316)
        Me.Page_Properties_Herausgabe.TabIndex = 6
        Me.Page_Properties_Herausgabe.Title = "Exportoptionen"
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBox7)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel8.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel8.TabIndex = 5
        '
        'KryptonGroupBox7
        '
        Me.KryptonGroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox7.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox7.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox7.Name = "KryptonGroupBox7"
        '
        'KryptonGroupBox7.Panel
        '
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkUseHerausgabe)
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkUseVerwendung)
        Me.KryptonGroupBox7.Size = New System.Drawing.Size(458, 307)
        Me.KryptonGroupBox7.TabIndex = 3
        Me.KryptonGroupBox7.Values.Heading = "Exportoptionen"
        '
        'chkUseHerausgabe
        '
        Me.chkUseHerausgabe.Location = New System.Drawing.Point(11, 33)
        Me.chkUseHerausgabe.Name = "chkUseHerausgabe"
        Me.chkUseHerausgabe.Size = New System.Drawing.Size(143, 20)
        Me.chkUseHerausgabe.TabIndex = 1
        Me.chkUseHerausgabe.Values.Text = "Herausgabe beachten"
        '
        'chkUseVerwendung
        '
        Me.chkUseVerwendung.Location = New System.Drawing.Point(11, 7)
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
        Me.Page_Properties_Verbreitungsgebiet.Description = "Hier können Sie weitere Exportoptionen festlegen."
        Me.Page_Properties_Verbreitungsgebiet.FullPage = False
        Me.Page_Properties_Verbreitungsgebiet.HelpVisible = False
        Me.Page_Properties_Verbreitungsgebiet.LayoutName = "Card9"
        Me.Page_Properties_Verbreitungsgebiet.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Verbreitungsgebiet.Name = "Page_Properties_Verbreitungsgebiet"
        Me.Page_Properties_Verbreitungsgebiet.NextEnabled = False
        Me.Page_Properties_Verbreitungsgebiet.NextPage = Nothing
        Me.Page_Properties_Verbreitungsgebiet.PreviousPage = Nothing
        Me.Page_Properties_Verbreitungsgebiet.Size = New System.Drawing.Size(482, 316)
        Me.Page_Properties_Verbreitungsgebiet.TabIndex = 7
        Me.Page_Properties_Verbreitungsgebiet.Title = "Exportoptionen"
        '
        'KryptonPanel9
        '
        Me.KryptonPanel9.Controls.Add(Me.KryptonGroupBox8)
        Me.KryptonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel9.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel9.Name = "KryptonPanel9"
        Me.KryptonPanel9.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel9.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel9.TabIndex = 5
        '
        'KryptonGroupBox8
        '
        Me.KryptonGroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox8.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox8.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox8.Name = "KryptonGroupBox8"
        '
        'KryptonGroupBox8.Panel
        '
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.cboBuffer)
        Me.KryptonGroupBox8.Size = New System.Drawing.Size(458, 307)
        Me.KryptonGroupBox8.TabIndex = 3
        Me.KryptonGroupBox8.Values.Heading = "Exportoptionen"
        '
        'cboBuffer
        '
        Me.cboBuffer.AllowedChars = "0123456789"
        Me.cboBuffer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBuffer.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboBuffer.ButtonTabStop = False
        Me.cboBuffer.ButtonToolTip = ""
        Me.cboBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboBuffer.Datasource = Nothing
        Me.cboBuffer.DisplayMember = ""
        Me.cboBuffer.DisplayText = ""
        Me.cboBuffer.EingabeToolTip = ""
        Me.cboBuffer.IsButtonEnabled = True
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.IsCheckForDistinctValues = True
        Me.cboBuffer.IsCheckForListItems = False
        Me.cboBuffer.IsLabelBold = False
        Me.cboBuffer.IsLabelVisible = True
        Me.cboBuffer.IsMultiLine = False
        Me.cboBuffer.IsReadOnly = False
        Me.cboBuffer.IsShowActiveBackColor = False
        Me.cboBuffer.IsSorted = False
        Me.cboBuffer.Label = "Pufferweite in m"
        Me.cboBuffer.LabelWidth = 120
        Me.cboBuffer.Location = New System.Drawing.Point(8, 6)
        Me.cboBuffer.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBuffer.MaxLength = 0
        Me.cboBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.OLEDBConnection = Nothing
        Me.cboBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBuffer.SelectOnFocus = True
        Me.cboBuffer.SelectSQL = ""
        Me.cboBuffer.Size = New System.Drawing.Size(436, 21)
        Me.cboBuffer.TabIndex = 3
        Me.cboBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBuffer.TextBackColor = System.Drawing.Color.White
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ComboBox
        Me.cboBuffer.UseSystemPasswortChar = False
        Me.cboBuffer.Value = ""
        Me.cboBuffer.ValueMember = ""
        '
        'Page_Raster
        '
        Me.Page_Raster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Raster.CancelOverFinish = False
        Me.Page_Raster.Controls.Add(Me.KryptonPanel10)
        Me.Page_Raster.Description = "Hier können Sie die Raster-Export-Optionen festlegen."
        Me.Page_Raster.FullPage = False
        Me.Page_Raster.HelpVisible = False
        Me.Page_Raster.LayoutName = "Card10"
        Me.Page_Raster.Location = New System.Drawing.Point(0, 0)
        Me.Page_Raster.Name = "Page_Raster"
        Me.Page_Raster.NextEnabled = False
        Me.Page_Raster.NextPage = Nothing
        Me.Page_Raster.PreviousPage = Nothing
        Me.Page_Raster.Size = New System.Drawing.Size(482, 316)
        Me.Page_Raster.TabIndex = 5
        Me.Page_Raster.Title = "Rastereinstellungen"
        '
        'KryptonPanel10
        '
        Me.KryptonPanel10.Controls.Add(Me.KryptonGroupBox10)
        Me.KryptonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel10.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel10.Name = "KryptonPanel10"
        Me.KryptonPanel10.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel10.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel10.TabIndex = 15
        '
        'KryptonGroupBox10
        '
        Me.KryptonGroupBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox10.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox10.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox10.Name = "KryptonGroupBox10"
        '
        'KryptonGroupBox10.Panel
        '
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cboRasterModus_Raster)
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cboRasterGenauigkeit_Raster)
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cboRaster_Raster)
        Me.KryptonGroupBox10.Size = New System.Drawing.Size(458, 294)
        Me.KryptonGroupBox10.TabIndex = 4
        Me.KryptonGroupBox10.Values.Heading = "Rasterauswahl"
        '
        'cboRasterModus_Raster
        '
        Me.cboRasterModus_Raster.AllowedChars = "0123456789"
        Me.cboRasterModus_Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRasterModus_Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterModus_Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterModus_Raster.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboRasterModus_Raster.ButtonTabStop = False
        Me.cboRasterModus_Raster.ButtonToolTip = ""
        Me.cboRasterModus_Raster.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboRasterModus_Raster.Datasource = Nothing
        Me.cboRasterModus_Raster.DisplayMember = ""
        Me.cboRasterModus_Raster.DisplayText = ""
        Me.cboRasterModus_Raster.EingabeToolTip = ""
        Me.cboRasterModus_Raster.IsButtonEnabled = True
        Me.cboRasterModus_Raster.IsButtonVisible = False
        Me.cboRasterModus_Raster.IsCheckForDistinctValues = True
        Me.cboRasterModus_Raster.IsCheckForListItems = False
        Me.cboRasterModus_Raster.IsLabelBold = False
        Me.cboRasterModus_Raster.IsLabelVisible = True
        Me.cboRasterModus_Raster.IsMultiLine = False
        Me.cboRasterModus_Raster.IsReadOnly = False
        Me.cboRasterModus_Raster.IsShowActiveBackColor = False
        Me.cboRasterModus_Raster.IsSorted = True
        Me.cboRasterModus_Raster.Label = "Ausgabemodus"
        Me.cboRasterModus_Raster.LabelWidth = 120
        Me.cboRasterModus_Raster.Location = New System.Drawing.Point(11, 51)
        Me.cboRasterModus_Raster.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRasterModus_Raster.MaxLength = 0
        Me.cboRasterModus_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterModus_Raster.Name = "cboRasterModus_Raster"
        Me.cboRasterModus_Raster.OLEDBConnection = Nothing
        Me.cboRasterModus_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterModus_Raster.SelectOnFocus = True
        Me.cboRasterModus_Raster.SelectSQL = ""
        Me.cboRasterModus_Raster.Size = New System.Drawing.Size(432, 21)
        Me.cboRasterModus_Raster.TabIndex = 8
        Me.cboRasterModus_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterModus_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterModus_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRasterModus_Raster.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboRasterModus_Raster.UseSystemPasswortChar = False
        Me.cboRasterModus_Raster.Value = ""
        Me.cboRasterModus_Raster.ValueMember = ""
        '
        'cboRasterGenauigkeit_Raster
        '
        Me.cboRasterGenauigkeit_Raster.AllowedChars = "0123456789"
        Me.cboRasterGenauigkeit_Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRasterGenauigkeit_Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterGenauigkeit_Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterGenauigkeit_Raster.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboRasterGenauigkeit_Raster.ButtonTabStop = False
        Me.cboRasterGenauigkeit_Raster.ButtonToolTip = ""
        Me.cboRasterGenauigkeit_Raster.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboRasterGenauigkeit_Raster.Datasource = Nothing
        Me.cboRasterGenauigkeit_Raster.DisplayMember = ""
        Me.cboRasterGenauigkeit_Raster.DisplayText = ""
        Me.cboRasterGenauigkeit_Raster.EingabeToolTip = ""
        Me.cboRasterGenauigkeit_Raster.IsButtonEnabled = True
        Me.cboRasterGenauigkeit_Raster.IsButtonVisible = False
        Me.cboRasterGenauigkeit_Raster.IsCheckForDistinctValues = True
        Me.cboRasterGenauigkeit_Raster.IsCheckForListItems = False
        Me.cboRasterGenauigkeit_Raster.IsLabelBold = False
        Me.cboRasterGenauigkeit_Raster.IsLabelVisible = True
        Me.cboRasterGenauigkeit_Raster.IsMultiLine = False
        Me.cboRasterGenauigkeit_Raster.IsReadOnly = False
        Me.cboRasterGenauigkeit_Raster.IsShowActiveBackColor = False
        Me.cboRasterGenauigkeit_Raster.IsSorted = True
        Me.cboRasterGenauigkeit_Raster.Label = "Rasterweite"
        Me.cboRasterGenauigkeit_Raster.LabelWidth = 120
        Me.cboRasterGenauigkeit_Raster.Location = New System.Drawing.Point(11, 28)
        Me.cboRasterGenauigkeit_Raster.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRasterGenauigkeit_Raster.MaxLength = 0
        Me.cboRasterGenauigkeit_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterGenauigkeit_Raster.Name = "cboRasterGenauigkeit_Raster"
        Me.cboRasterGenauigkeit_Raster.OLEDBConnection = Nothing
        Me.cboRasterGenauigkeit_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterGenauigkeit_Raster.SelectOnFocus = True
        Me.cboRasterGenauigkeit_Raster.SelectSQL = ""
        Me.cboRasterGenauigkeit_Raster.Size = New System.Drawing.Size(432, 21)
        Me.cboRasterGenauigkeit_Raster.TabIndex = 7
        Me.cboRasterGenauigkeit_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterGenauigkeit_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Raster.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboRasterGenauigkeit_Raster.UseSystemPasswortChar = False
        Me.cboRasterGenauigkeit_Raster.Value = ""
        Me.cboRasterGenauigkeit_Raster.ValueMember = ""
        '
        'cboRaster_Raster
        '
        Me.cboRaster_Raster.AllowedChars = "0123456789"
        Me.cboRaster_Raster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRaster_Raster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRaster_Raster.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRaster_Raster.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboRaster_Raster.ButtonTabStop = False
        Me.cboRaster_Raster.ButtonToolTip = ""
        Me.cboRaster_Raster.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboRaster_Raster.Datasource = Nothing
        Me.cboRaster_Raster.DisplayMember = ""
        Me.cboRaster_Raster.DisplayText = ""
        Me.cboRaster_Raster.EingabeToolTip = ""
        Me.cboRaster_Raster.IsButtonEnabled = True
        Me.cboRaster_Raster.IsButtonVisible = False
        Me.cboRaster_Raster.IsCheckForDistinctValues = True
        Me.cboRaster_Raster.IsCheckForListItems = False
        Me.cboRaster_Raster.IsLabelBold = False
        Me.cboRaster_Raster.IsLabelVisible = True
        Me.cboRaster_Raster.IsMultiLine = False
        Me.cboRaster_Raster.IsReadOnly = False
        Me.cboRaster_Raster.IsShowActiveBackColor = False
        Me.cboRaster_Raster.IsSorted = True
        Me.cboRaster_Raster.Label = "Raster"
        Me.cboRaster_Raster.LabelWidth = 120
        Me.cboRaster_Raster.Location = New System.Drawing.Point(11, 5)
        Me.cboRaster_Raster.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRaster_Raster.MaxLength = 0
        Me.cboRaster_Raster.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRaster_Raster.Name = "cboRaster_Raster"
        Me.cboRaster_Raster.OLEDBConnection = Nothing
        Me.cboRaster_Raster.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRaster_Raster.SelectOnFocus = True
        Me.cboRaster_Raster.SelectSQL = ""
        Me.cboRaster_Raster.Size = New System.Drawing.Size(432, 21)
        Me.cboRaster_Raster.TabIndex = 6
        Me.cboRaster_Raster.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRaster_Raster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRaster_Raster.TextBackColor = System.Drawing.Color.White
        Me.cboRaster_Raster.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboRaster_Raster.UseSystemPasswortChar = False
        Me.cboRaster_Raster.Value = ""
        Me.cboRaster_Raster.ValueMember = ""
        '
        'Page_Raster_Beobachtungen
        '
        Me.Page_Raster_Beobachtungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Raster_Beobachtungen.CancelOverFinish = False
        Me.Page_Raster_Beobachtungen.Controls.Add(Me.KryptonPanel11)
        Me.Page_Raster_Beobachtungen.Description = "Hier können Sie Optionen zur Rasterung der Daten festlegen."
        Me.Page_Raster_Beobachtungen.FullPage = False
        Me.Page_Raster_Beobachtungen.HelpVisible = False
        Me.Page_Raster_Beobachtungen.LayoutName = "Card11"
        Me.Page_Raster_Beobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.Page_Raster_Beobachtungen.Name = "Page_Raster_Beobachtungen"
        Me.Page_Raster_Beobachtungen.NextEnabled = False
        Me.Page_Raster_Beobachtungen.NextPage = Nothing
        Me.Page_Raster_Beobachtungen.PreviousPage = Nothing
        Me.Page_Raster_Beobachtungen.Size = New System.Drawing.Size(482, 316)
        Me.Page_Raster_Beobachtungen.TabIndex = 5
        Me.Page_Raster_Beobachtungen.Title = "Rastereinstellungen"
        '
        'KryptonPanel11
        '
        Me.KryptonPanel11.Controls.Add(Me.KryptonGroupBox11)
        Me.KryptonPanel11.Controls.Add(Me.KryptonGroupBox12)
        Me.KryptonPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel11.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel11.Name = "KryptonPanel11"
        Me.KryptonPanel11.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel11.Size = New System.Drawing.Size(482, 316)
        Me.KryptonPanel11.TabIndex = 16
        '
        'KryptonGroupBox11
        '
        Me.KryptonGroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox11.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox11.Location = New System.Drawing.Point(12, 90)
        Me.KryptonGroupBox11.Name = "KryptonGroupBox11"
        '
        'KryptonGroupBox11.Panel
        '
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.opt_LowToleranz_UseRasterGenauigkeit)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.opt_LowToleranz_UseBeobachtung)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.opt_LowToleranz_NoExport)
        Me.KryptonGroupBox11.Size = New System.Drawing.Size(458, 223)
        Me.KryptonGroupBox11.TabIndex = 10
        Me.KryptonGroupBox11.Values.Heading = "Daten mit nicht ausreichender Genauigkeit"
        '
        'opt_LowToleranz_UseRasterGenauigkeit
        '
        Me.opt_LowToleranz_UseRasterGenauigkeit.Location = New System.Drawing.Point(11, 59)
        Me.opt_LowToleranz_UseRasterGenauigkeit.Name = "opt_LowToleranz_UseRasterGenauigkeit"
        Me.opt_LowToleranz_UseRasterGenauigkeit.Size = New System.Drawing.Size(296, 20)
        Me.opt_LowToleranz_UseRasterGenauigkeit.TabIndex = 2
        Me.opt_LowToleranz_UseRasterGenauigkeit.Values.Text = "in der oben angegebenen Rasterweite exportieren"
        '
        'opt_LowToleranz_UseBeobachtung
        '
        Me.opt_LowToleranz_UseBeobachtung.Location = New System.Drawing.Point(11, 33)
        Me.opt_LowToleranz_UseBeobachtung.Name = "opt_LowToleranz_UseBeobachtung"
        Me.opt_LowToleranz_UseBeobachtung.Size = New System.Drawing.Size(261, 20)
        Me.opt_LowToleranz_UseBeobachtung.TabIndex = 1
        Me.opt_LowToleranz_UseBeobachtung.Values.Text = "in der Toleranz des Datensatzes exportieren"
        '
        'opt_LowToleranz_NoExport
        '
        Me.opt_LowToleranz_NoExport.Checked = True
        Me.opt_LowToleranz_NoExport.Location = New System.Drawing.Point(11, 7)
        Me.opt_LowToleranz_NoExport.Name = "opt_LowToleranz_NoExport"
        Me.opt_LowToleranz_NoExport.Size = New System.Drawing.Size(115, 20)
        Me.opt_LowToleranz_NoExport.TabIndex = 0
        Me.opt_LowToleranz_NoExport.Values.Text = "nicht exportieren"
        '
        'KryptonGroupBox12
        '
        Me.KryptonGroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox12.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox12.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox12.Name = "KryptonGroupBox12"
        '
        'KryptonGroupBox12.Panel
        '
        Me.KryptonGroupBox12.Panel.Controls.Add(Me.cboRasterGenauigkeit_Beobachtungen)
        Me.KryptonGroupBox12.Panel.Controls.Add(Me.cboRaster_Beobachtungen)
        Me.KryptonGroupBox12.Size = New System.Drawing.Size(458, 78)
        Me.KryptonGroupBox12.TabIndex = 4
        Me.KryptonGroupBox12.Values.Heading = "Rasterauswahl"
        '
        'cboRasterGenauigkeit_Beobachtungen
        '
        Me.cboRasterGenauigkeit_Beobachtungen.AllowedChars = "0123456789"
        Me.cboRasterGenauigkeit_Beobachtungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRasterGenauigkeit_Beobachtungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRasterGenauigkeit_Beobachtungen.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonTabStop = False
        Me.cboRasterGenauigkeit_Beobachtungen.ButtonToolTip = ""
        Me.cboRasterGenauigkeit_Beobachtungen.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboRasterGenauigkeit_Beobachtungen.Datasource = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.DisplayMember = ""
        Me.cboRasterGenauigkeit_Beobachtungen.DisplayText = ""
        Me.cboRasterGenauigkeit_Beobachtungen.EingabeToolTip = ""
        Me.cboRasterGenauigkeit_Beobachtungen.IsButtonEnabled = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsButtonVisible = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsCheckForDistinctValues = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsCheckForListItems = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsLabelBold = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsLabelVisible = True
        Me.cboRasterGenauigkeit_Beobachtungen.IsMultiLine = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsReadOnly = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsShowActiveBackColor = False
        Me.cboRasterGenauigkeit_Beobachtungen.IsSorted = True
        Me.cboRasterGenauigkeit_Beobachtungen.Label = "Rasterweite"
        Me.cboRasterGenauigkeit_Beobachtungen.LabelWidth = 120
        Me.cboRasterGenauigkeit_Beobachtungen.Location = New System.Drawing.Point(11, 27)
        Me.cboRasterGenauigkeit_Beobachtungen.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRasterGenauigkeit_Beobachtungen.MaxLength = 0
        Me.cboRasterGenauigkeit_Beobachtungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRasterGenauigkeit_Beobachtungen.Name = "cboRasterGenauigkeit_Beobachtungen"
        Me.cboRasterGenauigkeit_Beobachtungen.OLEDBConnection = Nothing
        Me.cboRasterGenauigkeit_Beobachtungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRasterGenauigkeit_Beobachtungen.SelectOnFocus = True
        Me.cboRasterGenauigkeit_Beobachtungen.SelectSQL = ""
        Me.cboRasterGenauigkeit_Beobachtungen.Size = New System.Drawing.Size(432, 21)
        Me.cboRasterGenauigkeit_Beobachtungen.TabIndex = 7
        Me.cboRasterGenauigkeit_Beobachtungen.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Beobachtungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRasterGenauigkeit_Beobachtungen.TextBackColor = System.Drawing.Color.White
        Me.cboRasterGenauigkeit_Beobachtungen.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboRasterGenauigkeit_Beobachtungen.UseSystemPasswortChar = False
        Me.cboRasterGenauigkeit_Beobachtungen.Value = ""
        Me.cboRasterGenauigkeit_Beobachtungen.ValueMember = ""
        '
        'cboRaster_Beobachtungen
        '
        Me.cboRaster_Beobachtungen.AllowedChars = "0123456789"
        Me.cboRaster_Beobachtungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRaster_Beobachtungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRaster_Beobachtungen.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRaster_Beobachtungen.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboRaster_Beobachtungen.ButtonTabStop = False
        Me.cboRaster_Beobachtungen.ButtonToolTip = ""
        Me.cboRaster_Beobachtungen.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboRaster_Beobachtungen.Datasource = Nothing
        Me.cboRaster_Beobachtungen.DisplayMember = ""
        Me.cboRaster_Beobachtungen.DisplayText = ""
        Me.cboRaster_Beobachtungen.EingabeToolTip = ""
        Me.cboRaster_Beobachtungen.IsButtonEnabled = True
        Me.cboRaster_Beobachtungen.IsButtonVisible = False
        Me.cboRaster_Beobachtungen.IsCheckForDistinctValues = True
        Me.cboRaster_Beobachtungen.IsCheckForListItems = False
        Me.cboRaster_Beobachtungen.IsLabelBold = False
        Me.cboRaster_Beobachtungen.IsLabelVisible = True
        Me.cboRaster_Beobachtungen.IsMultiLine = False
        Me.cboRaster_Beobachtungen.IsReadOnly = False
        Me.cboRaster_Beobachtungen.IsShowActiveBackColor = False
        Me.cboRaster_Beobachtungen.IsSorted = True
        Me.cboRaster_Beobachtungen.Label = "Raster"
        Me.cboRaster_Beobachtungen.LabelWidth = 120
        Me.cboRaster_Beobachtungen.Location = New System.Drawing.Point(11, 4)
        Me.cboRaster_Beobachtungen.Margin = New System.Windows.Forms.Padding(1)
        Me.cboRaster_Beobachtungen.MaxLength = 0
        Me.cboRaster_Beobachtungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRaster_Beobachtungen.Name = "cboRaster_Beobachtungen"
        Me.cboRaster_Beobachtungen.OLEDBConnection = Nothing
        Me.cboRaster_Beobachtungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRaster_Beobachtungen.SelectOnFocus = True
        Me.cboRaster_Beobachtungen.SelectSQL = ""
        Me.cboRaster_Beobachtungen.Size = New System.Drawing.Size(432, 21)
        Me.cboRaster_Beobachtungen.TabIndex = 6
        Me.cboRaster_Beobachtungen.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRaster_Beobachtungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRaster_Beobachtungen.TextBackColor = System.Drawing.Color.White
        Me.cboRaster_Beobachtungen.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboRaster_Beobachtungen.UseSystemPasswortChar = False
        Me.cboRaster_Beobachtungen.Value = ""
        Me.cboRaster_Beobachtungen.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmAssiShapeExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 427)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiShapeExport"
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
        Me.ResumeLayout(False)

    End Sub

  Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
  Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
  Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
  Friend WithEvents lblTitle As System.Windows.Forms.Label
  Friend WithEvents lblDescription As System.Windows.Forms.Label
  Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
  Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents Page_Properties_Herausgabe As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents KryptonPanel6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtBatBase_ZentralY As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtBatBase_ZentralX As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents chkBatBase_Zentralpunkt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBatBase_UseAllDataFromRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtBatBase_Exportmodus As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Page_Properties_Transponierte_Orte As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSGStyle
  Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents cmdSaveFields As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdOpenFields As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents TreeListView As WinControls.ListView.TreeListView
    Friend WithEvents txtStandardFields As System.Windows.Forms.TextBox
    Friend WithEvents Page_Properties_BatBase As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents KryptonPanel7 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonGroupBox5 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents txtWinterEnde As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents txtWinterStart As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents KryptonGroupBox6 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents cboWiederfund As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents grpShapeFile As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents Page_Properties_Verbreitungsgebiet As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents KryptonPanel9 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonGroupBox8 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents KryptonPanel10 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonGroupBox10 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents cboRasterModus_Raster As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboRasterGenauigkeit_Raster As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboRaster_Raster As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents KryptonPanel11 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonGroupBox11 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents opt_LowToleranz_UseRasterGenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
  Friend WithEvents opt_LowToleranz_UseBeobachtung As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
  Friend WithEvents opt_LowToleranz_NoExport As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
  Friend WithEvents KryptonGroupBox12 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents cboRasterGenauigkeit_Beobachtungen As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboRaster_Beobachtungen As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Page_DataFilter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optListe As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox7 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents chkUseHerausgabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseVerwendung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_Referenzsystem As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Elementauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Raster As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Raster_Beobachtungen As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
