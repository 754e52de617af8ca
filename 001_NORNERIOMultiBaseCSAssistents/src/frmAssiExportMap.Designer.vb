<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportMap))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.PageMapType = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panMapType = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpMapType = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyMapType = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.optMapType_Nachweissicherheit = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optMapType_ZeitraumkarteIcons = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optMapType_ZeitraumkarteDiagramme = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optMapType_AnzahlKarteBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optMapType_AnzahlKarteArten = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optMapType_Fundpunktkarte = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.PageTemplates = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panTemplates = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpTemplates = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyTemplates = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpTemplates = New System.Windows.Forms.TableLayoutPanel()
        Me.lstTemplates = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.panTemplateData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.picTemplate = New System.Windows.Forms.PictureBox()
        Me.txtTemplate = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.PageExport = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panExport = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpExport = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdPasteGeometrie = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdDeleteGeometrie = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.PropertyGrid_Export = New NORNERIO.Standard.Controls.FilteredPropertyGrid()
        Me.PageLayer = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panLayer = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpLayer = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdLayerAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdLayerRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PropertyGrid_Layer = New NORNERIO.Standard.Controls.FilteredPropertyGrid()
        Me.lstLayer = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.PageSaveTemplate = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.panSaveTemplate = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpSaveTemplate = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptySaveTemplate = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSaveNewTemplate = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdSaveTemplate = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.PageMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageMapType.SuspendLayout()
        CType(Me.panMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMapType.SuspendLayout()
        CType(Me.grpMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMapType.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMapType.Panel.SuspendLayout()
        Me.grpMapType.SuspendLayout()
        CType(Me.PageTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageTemplates.SuspendLayout()
        CType(Me.panTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTemplates.SuspendLayout()
        CType(Me.grpTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTemplates.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTemplates.Panel.SuspendLayout()
        Me.grpTemplates.SuspendLayout()
        Me.tlpTemplates.SuspendLayout()
        CType(Me.panTemplateData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTemplateData.SuspendLayout()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        Me.KryptonSplitContainer1.SuspendLayout()
        CType(Me.picTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageExport.SuspendLayout()
        CType(Me.panExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panExport.SuspendLayout()
        CType(Me.grpExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExport.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExport.Panel.SuspendLayout()
        Me.grpExport.SuspendLayout()
        CType(Me.PageLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageLayer.SuspendLayout()
        CType(Me.panLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLayer.SuspendLayout()
        CType(Me.grpLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLayer.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLayer.Panel.SuspendLayout()
        Me.grpLayer.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PageSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageSaveTemplate.SuspendLayout()
        CType(Me.panSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSaveTemplate.SuspendLayout()
        CType(Me.grpSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSaveTemplate.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSaveTemplate.Panel.SuspendLayout()
        Me.grpSaveTemplate.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        '
        '
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(515, 524)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        '
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(435, 524)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(670, 524)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(670, 524)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        '
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(590, 524)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.PageExport
        Me.WizardControl.Size = New System.Drawing.Size(750, 552)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.PageMapType, Me.PageTemplates, Me.PageExport, Me.PageLayer, Me.PageSaveTemplate}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(679, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(750, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(176, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.PageMapType)
        Me.WizardContainer.Controls.Add(Me.PageTemplates)
        Me.WizardContainer.Controls.Add(Me.PageExport)
        Me.WizardContainer.Controls.Add(Me.PageLayer)
        Me.WizardContainer.Controls.Add(Me.PageSaveTemplate)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(750, 441)
        Me.WizardContainer.TabIndex = 1
        '
        'PageMapType
        '
        Me.PageMapType.BackEnabled = False
        Me.PageMapType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageMapType.CancelOverFinish = False
        Me.PageMapType.Controls.Add(Me.panMapType)
        Me.PageMapType.FinishEnabled = False
        Me.PageMapType.HelpEnabled = False
        Me.PageMapType.HelpVisible = False
        Me.PageMapType.Location = New System.Drawing.Point(0, 0)
        Me.PageMapType.Name = "PageMapType"
        Me.PageMapType.Size = New System.Drawing.Size(750, 441)
        Me.PageMapType.TabIndex = 0
        '
        'panMapType
        '
        Me.panMapType.Controls.Add(Me.grpMapType)
        Me.panMapType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMapType.Location = New System.Drawing.Point(0, 0)
        Me.panMapType.Name = "panMapType"
        Me.panMapType.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.panMapType.Size = New System.Drawing.Size(750, 441)
        Me.panMapType.TabIndex = 2
        '
        'grpMapType
        '
        Me.grpMapType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMapType.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyMapType})
        Me.grpMapType.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpMapType.HeaderVisibleSecondary = False
        Me.grpMapType.Location = New System.Drawing.Point(12, 6)
        Me.grpMapType.Name = "grpMapType"
        '
        'grpMapType.Panel
        '
        Me.grpMapType.Panel.Controls.Add(Me.optMapType_Nachweissicherheit)
        Me.grpMapType.Panel.Controls.Add(Me.optMapType_ZeitraumkarteIcons)
        Me.grpMapType.Panel.Controls.Add(Me.optMapType_ZeitraumkarteDiagramme)
        Me.grpMapType.Panel.Controls.Add(Me.optMapType_AnzahlKarteBeobachtungen)
        Me.grpMapType.Panel.Controls.Add(Me.optMapType_AnzahlKarteArten)
        Me.grpMapType.Panel.Controls.Add(Me.optMapType_Fundpunktkarte)
        Me.grpMapType.Size = New System.Drawing.Size(726, 432)
        Me.grpMapType.TabIndex = 2
        Me.grpMapType.ValuesPrimary.Heading = "Kartentyp festlegen"
        Me.grpMapType.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyMapType
        '
        Me.cmdEmptyMapType.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyMapType.Image = My.Resources.Resources.Empty
        Me.cmdEmptyMapType.UniqueName = "7413c404fc7d49bb8c1c0dc36750f7b6"
        '
        'optMapType_Nachweissicherheit
        '
        Me.optMapType_Nachweissicherheit.Location = New System.Drawing.Point(12, 142)
        Me.optMapType_Nachweissicherheit.Name = "optMapType_Nachweissicherheit"
        Me.optMapType_Nachweissicherheit.Size = New System.Drawing.Size(127, 20)
        Me.optMapType_Nachweissicherheit.TabIndex = 5
        Me.optMapType_Nachweissicherheit.Values.Text = "Nachweissicherheit"
        '
        'optMapType_ZeitraumkarteIcons
        '
        Me.optMapType_ZeitraumkarteIcons.Location = New System.Drawing.Point(12, 116)
        Me.optMapType_ZeitraumkarteIcons.Name = "optMapType_ZeitraumkarteIcons"
        Me.optMapType_ZeitraumkarteIcons.Size = New System.Drawing.Size(189, 20)
        Me.optMapType_ZeitraumkarteIcons.TabIndex = 4
        Me.optMapType_ZeitraumkarteIcons.Values.Text = "Zeitraumkarte: Icondarstellung"
        '
        'optMapType_ZeitraumkarteDiagramme
        '
        Me.optMapType_ZeitraumkarteDiagramme.Location = New System.Drawing.Point(12, 90)
        Me.optMapType_ZeitraumkarteDiagramme.Name = "optMapType_ZeitraumkarteDiagramme"
        Me.optMapType_ZeitraumkarteDiagramme.Size = New System.Drawing.Size(223, 20)
        Me.optMapType_ZeitraumkarteDiagramme.TabIndex = 3
        Me.optMapType_ZeitraumkarteDiagramme.Values.Text = "Zeitraumkarte: Diagrammdarstellung"
        '
        'optMapType_AnzahlKarteBeobachtungen
        '
        Me.optMapType_AnzahlKarteBeobachtungen.Location = New System.Drawing.Point(12, 64)
        Me.optMapType_AnzahlKarteBeobachtungen.Name = "optMapType_AnzahlKarteBeobachtungen"
        Me.optMapType_AnzahlKarteBeobachtungen.Size = New System.Drawing.Size(275, 20)
        Me.optMapType_AnzahlKarteBeobachtungen.TabIndex = 2
        Me.optMapType_AnzahlKarteBeobachtungen.Values.Text = "Anzahlkarte: Beobachtungen pro Rastereinheit"
        '
        'optMapType_AnzahlKarteArten
        '
        Me.optMapType_AnzahlKarteArten.Location = New System.Drawing.Point(12, 38)
        Me.optMapType_AnzahlKarteArten.Name = "optMapType_AnzahlKarteArten"
        Me.optMapType_AnzahlKarteArten.Size = New System.Drawing.Size(219, 20)
        Me.optMapType_AnzahlKarteArten.TabIndex = 1
        Me.optMapType_AnzahlKarteArten.Values.Text = "Anzahlkarte: Arten pro Rastereinheit"
        '
        'optMapType_Fundpunktkarte
        '
        Me.optMapType_Fundpunktkarte.Location = New System.Drawing.Point(12, 12)
        Me.optMapType_Fundpunktkarte.Name = "optMapType_Fundpunktkarte"
        Me.optMapType_Fundpunktkarte.Size = New System.Drawing.Size(182, 20)
        Me.optMapType_Fundpunktkarte.TabIndex = 0
        Me.optMapType_Fundpunktkarte.Values.Text = "Fundpunktkarte / Rasterkarte"
        '
        'PageTemplates
        '
        Me.PageTemplates.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageTemplates.CancelOverFinish = False
        Me.PageTemplates.Controls.Add(Me.panTemplates)
        Me.PageTemplates.HelpVisible = False
        Me.PageTemplates.Location = New System.Drawing.Point(0, 0)
        Me.PageTemplates.Name = "PageTemplates"
        Me.PageTemplates.Size = New System.Drawing.Size(750, 441)
        Me.PageTemplates.TabIndex = 3
        '
        'panTemplates
        '
        Me.panTemplates.Controls.Add(Me.grpTemplates)
        Me.panTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTemplates.Location = New System.Drawing.Point(0, 0)
        Me.panTemplates.Name = "panTemplates"
        Me.panTemplates.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.panTemplates.Size = New System.Drawing.Size(750, 441)
        Me.panTemplates.TabIndex = 6
        '
        'grpTemplates
        '
        Me.grpTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTemplates.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyTemplates})
        Me.grpTemplates.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpTemplates.HeaderVisibleSecondary = False
        Me.grpTemplates.Location = New System.Drawing.Point(12, 6)
        Me.grpTemplates.Name = "grpTemplates"
        '
        'grpTemplates.Panel
        '
        Me.grpTemplates.Panel.Controls.Add(Me.tlpTemplates)
        Me.grpTemplates.Size = New System.Drawing.Size(726, 432)
        Me.grpTemplates.TabIndex = 3
        Me.grpTemplates.ValuesPrimary.Heading = "Vorhandene Exportvorlagen"
        Me.grpTemplates.ValuesPrimary.Image = Nothing
        '
        'cmdEmptyTemplates
        '
        Me.cmdEmptyTemplates.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyTemplates.Image = My.Resources.Resources.Empty
        Me.cmdEmptyTemplates.UniqueName = "08c15b32bb8b4258b5866c5d4cd41f6e"
        '
        'tlpTemplates
        '
        Me.tlpTemplates.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpTemplates.ColumnCount = 2
        Me.tlpTemplates.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlpTemplates.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlpTemplates.Controls.Add(Me.lstTemplates, 0, 0)
        Me.tlpTemplates.Controls.Add(Me.panTemplateData, 1, 0)
        Me.tlpTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTemplates.Location = New System.Drawing.Point(0, 0)
        Me.tlpTemplates.Name = "tlpTemplates"
        Me.tlpTemplates.RowCount = 1
        Me.tlpTemplates.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTemplates.Size = New System.Drawing.Size(724, 405)
        Me.tlpTemplates.TabIndex = 0
        '
        'lstTemplates
        '
        Me.lstTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTemplates.Location = New System.Drawing.Point(3, 3)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(428, 399)
        Me.lstTemplates.TabIndex = 1
        '
        'panTemplateData
        '
        Me.panTemplateData.Controls.Add(Me.KryptonSplitContainer1)
        Me.panTemplateData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTemplateData.Location = New System.Drawing.Point(437, 3)
        Me.panTemplateData.Name = "panTemplateData"
        Me.panTemplateData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.panTemplateData.Size = New System.Drawing.Size(284, 399)
        Me.panTemplateData.TabIndex = 8
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonSplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.IsSplitterFixed = True
        Me.KryptonSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        Me.KryptonSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'KryptonSplitContainer1.Panel1
        '
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.picTemplate)
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.txtTemplate)
        Me.KryptonSplitContainer1.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.Custom1
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(284, 399)
        Me.KryptonSplitContainer1.SplitterDistance = 260
        Me.KryptonSplitContainer1.TabIndex = 8
        '
        'picTemplate
        '
        Me.picTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picTemplate.Location = New System.Drawing.Point(0, 0)
        Me.picTemplate.Margin = New System.Windows.Forms.Padding(3, 3, 3, 9)
        Me.picTemplate.Name = "picTemplate"
        Me.picTemplate.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.picTemplate.Size = New System.Drawing.Size(284, 260)
        Me.picTemplate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTemplate.TabIndex = 0
        Me.picTemplate.TabStop = False
        Me.picTemplate.WaitOnLoad = True
        '
        'txtTemplate
        '
        Me.txtTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTemplate.Location = New System.Drawing.Point(0, 0)
        Me.txtTemplate.Multiline = True
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.ReadOnly = True
        Me.txtTemplate.Size = New System.Drawing.Size(284, 134)
        Me.txtTemplate.TabIndex = 7
        '
        'PageExport
        '
        Me.PageExport.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageExport.CancelOverFinish = False
        Me.PageExport.Controls.Add(Me.panExport)
        Me.PageExport.HelpVisible = False
        Me.PageExport.Location = New System.Drawing.Point(0, 0)
        Me.PageExport.Name = "PageExport"
        Me.PageExport.Size = New System.Drawing.Size(750, 441)
        Me.PageExport.TabIndex = 4
        '
        'panExport
        '
        Me.panExport.Controls.Add(Me.grpExport)
        Me.panExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panExport.Location = New System.Drawing.Point(0, 0)
        Me.panExport.Name = "panExport"
        Me.panExport.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.panExport.Size = New System.Drawing.Size(750, 441)
        Me.panExport.TabIndex = 8
        '
        'grpExport
        '
        Me.grpExport.AllowButtonSpecToolTips = True
        Me.grpExport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpExport.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdPasteGeometrie, Me.cmdDeleteGeometrie})
        Me.grpExport.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpExport.HeaderVisibleSecondary = False
        Me.grpExport.Location = New System.Drawing.Point(12, 6)
        Me.grpExport.Name = "grpExport"
        '
        'grpExport.Panel
        '
        Me.grpExport.Panel.Controls.Add(Me.PropertyGrid_Export)
        Me.grpExport.Size = New System.Drawing.Size(726, 432)
        Me.grpExport.TabIndex = 3
        Me.grpExport.ValuesPrimary.Heading = "Exporteigenschaften bearbeiten"
        Me.grpExport.ValuesPrimary.Image = Nothing
        '
        'cmdPasteGeometrie
        '
        Me.cmdPasteGeometrie.Image = My.Resources.Resources.Empty
        Me.cmdPasteGeometrie.UniqueName = "20b01916b7294edb881616b12fcde96f"
        '
        'cmdDeleteGeometrie
        '
        Me.cmdDeleteGeometrie.Image = My.Resources.Resources.Empty
        Me.cmdDeleteGeometrie.UniqueName = "c7742661bcb84806813b49b57f01be14"
        '
        'PropertyGrid_Export
        '
        Me.PropertyGrid_Export.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PropertyGrid_Export.BrowsableProperties = Nothing
        Me.PropertyGrid_Export.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGrid_Export.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid_Export.HelpVisible = False
        Me.PropertyGrid_Export.HiddenAttributes = Nothing
        Me.PropertyGrid_Export.HiddenProperties = Nothing
        Me.PropertyGrid_Export.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid_Export.Name = "PropertyGrid_Export"
        Me.PropertyGrid_Export.Size = New System.Drawing.Size(724, 405)
        Me.PropertyGrid_Export.TabIndex = 15
        Me.PropertyGrid_Export.ToolbarVisible = False
        '
        'PageLayer
        '
        Me.PageLayer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageLayer.CancelOverFinish = False
        Me.PageLayer.Controls.Add(Me.panLayer)
        Me.PageLayer.HelpVisible = False
        Me.PageLayer.Location = New System.Drawing.Point(0, 0)
        Me.PageLayer.Name = "PageLayer"
        Me.PageLayer.Size = New System.Drawing.Size(750, 441)
        Me.PageLayer.TabIndex = 4
        '
        'panLayer
        '
        Me.panLayer.Controls.Add(Me.grpLayer)
        Me.panLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panLayer.Location = New System.Drawing.Point(0, 0)
        Me.panLayer.Name = "panLayer"
        Me.panLayer.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.panLayer.Size = New System.Drawing.Size(750, 441)
        Me.panLayer.TabIndex = 7
        '
        'grpLayer
        '
        Me.grpLayer.AllowButtonSpecToolTips = True
        Me.grpLayer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLayer.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdLayerAdd, Me.cmdLayerRemove})
        Me.grpLayer.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpLayer.HeaderVisibleSecondary = False
        Me.grpLayer.Location = New System.Drawing.Point(12, 6)
        Me.grpLayer.Name = "grpLayer"
        '
        'grpLayer.Panel
        '
        Me.grpLayer.Panel.Controls.Add(Me.TableLayoutPanel1)
        Me.grpLayer.Size = New System.Drawing.Size(726, 432)
        Me.grpLayer.TabIndex = 3
        Me.grpLayer.ValuesPrimary.Heading = "Layereigenschaften bearbeiten"
        Me.grpLayer.ValuesPrimary.Image = Nothing
        '
        'cmdLayerAdd
        '
        Me.cmdLayerAdd.Image = My.Resources.Resources.add
        Me.cmdLayerAdd.ToolTipTitle = "Einen weiteren Layer zur Kartenvorlage hinzufügen"
        Me.cmdLayerAdd.UniqueName = "dffcb5aa656f43f09c057973b99e66d9"
        '
        'cmdLayerRemove
        '
        Me.cmdLayerRemove.Image = My.Resources.Resources.add
        Me.cmdLayerRemove.ToolTipTitle = "Den ausgewählten Layer aus der Kartenvorlage entfernen"
        Me.cmdLayerRemove.UniqueName = "645846bd75684f7683685233f7c77062"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PropertyGrid_Layer, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lstLayer, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(724, 405)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'PropertyGrid_Layer
        '
        Me.PropertyGrid_Layer.BrowsableProperties = Nothing
        Me.PropertyGrid_Layer.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGrid_Layer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid_Layer.HelpVisible = False
        Me.PropertyGrid_Layer.HiddenAttributes = Nothing
        Me.PropertyGrid_Layer.HiddenProperties = Nothing
        Me.PropertyGrid_Layer.Location = New System.Drawing.Point(365, 3)
        Me.PropertyGrid_Layer.Name = "PropertyGrid_Layer"
        Me.PropertyGrid_Layer.Size = New System.Drawing.Size(356, 399)
        Me.PropertyGrid_Layer.TabIndex = 14
        Me.PropertyGrid_Layer.ToolbarVisible = False
        '
        'lstLayer
        '
        Me.lstLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLayer.Location = New System.Drawing.Point(3, 3)
        Me.lstLayer.Name = "lstLayer"
        Me.lstLayer.Size = New System.Drawing.Size(356, 399)
        Me.lstLayer.TabIndex = 1
        '
        'PageSaveTemplate
        '
        Me.PageSaveTemplate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageSaveTemplate.CancelOverFinish = False
        Me.PageSaveTemplate.Controls.Add(Me.panSaveTemplate)
        Me.PageSaveTemplate.HelpVisible = False
        Me.PageSaveTemplate.Location = New System.Drawing.Point(0, 0)
        Me.PageSaveTemplate.Name = "PageSaveTemplate"
        Me.PageSaveTemplate.NextEnabled = False
        Me.PageSaveTemplate.Size = New System.Drawing.Size(750, 441)
        Me.PageSaveTemplate.TabIndex = 5
        '
        'panSaveTemplate
        '
        Me.panSaveTemplate.Controls.Add(Me.grpSaveTemplate)
        Me.panSaveTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSaveTemplate.Location = New System.Drawing.Point(0, 0)
        Me.panSaveTemplate.Name = "panSaveTemplate"
        Me.panSaveTemplate.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.panSaveTemplate.Size = New System.Drawing.Size(750, 441)
        Me.panSaveTemplate.TabIndex = 7
        '
        'grpSaveTemplate
        '
        Me.grpSaveTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSaveTemplate.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptySaveTemplate})
        Me.grpSaveTemplate.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpSaveTemplate.HeaderVisibleSecondary = False
        Me.grpSaveTemplate.Location = New System.Drawing.Point(12, 6)
        Me.grpSaveTemplate.Name = "grpSaveTemplate"
        '
        'grpSaveTemplate.Panel
        '
        Me.grpSaveTemplate.Panel.Controls.Add(Me.cmdSaveNewTemplate)
        Me.grpSaveTemplate.Panel.Controls.Add(Me.cmdSaveTemplate)
        Me.grpSaveTemplate.Size = New System.Drawing.Size(726, 432)
        Me.grpSaveTemplate.TabIndex = 3
        Me.grpSaveTemplate.ValuesPrimary.Heading = "Exporteigenschaften speichern"
        Me.grpSaveTemplate.ValuesPrimary.Image = Nothing
        '
        'cmdEmptySaveTemplate
        '
        Me.cmdEmptySaveTemplate.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptySaveTemplate.Image = My.Resources.Resources.Empty
        Me.cmdEmptySaveTemplate.UniqueName = "586d9ed7b5b64940a124abdcac9ae9f2"
        '
        'cmdSaveNewTemplate
        '
        Me.cmdSaveNewTemplate.Location = New System.Drawing.Point(12, 48)
        Me.cmdSaveNewTemplate.Name = "cmdSaveNewTemplate"
        Me.cmdSaveNewTemplate.Size = New System.Drawing.Size(223, 25)
        Me.cmdSaveNewTemplate.TabIndex = 1
        Me.cmdSaveNewTemplate.Values.Text = "Kartenvorlage speichern unter"
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(12, 17)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(223, 25)
        Me.cmdSaveTemplate.TabIndex = 0
        Me.cmdSaveTemplate.Values.Text = "Kartenvorlage speichern"
        '
        'frmAssiExportMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.WizardControl.CancelButton
        Me.ClientSize = New System.Drawing.Size(750, 552)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMap"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.PageMapType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageMapType.ResumeLayout(False)
        CType(Me.panMapType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMapType.ResumeLayout(False)
        CType(Me.grpMapType.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMapType.Panel.ResumeLayout(False)
        Me.grpMapType.Panel.PerformLayout()
        CType(Me.grpMapType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMapType.ResumeLayout(False)
        CType(Me.PageTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageTemplates.ResumeLayout(False)
        CType(Me.panTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTemplates.ResumeLayout(False)
        CType(Me.grpTemplates.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTemplates.Panel.ResumeLayout(False)
        CType(Me.grpTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTemplates.ResumeLayout(False)
        Me.tlpTemplates.ResumeLayout(False)
        CType(Me.panTemplateData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTemplateData.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        Me.KryptonSplitContainer1.Panel2.PerformLayout()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.ResumeLayout(False)
        CType(Me.picTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageExport.ResumeLayout(False)
        CType(Me.panExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panExport.ResumeLayout(False)
        CType(Me.grpExport.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExport.Panel.ResumeLayout(False)
        CType(Me.grpExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExport.ResumeLayout(False)
        CType(Me.PageLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageLayer.ResumeLayout(False)
        CType(Me.panLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLayer.ResumeLayout(False)
        CType(Me.grpLayer.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLayer.Panel.ResumeLayout(False)
        CType(Me.grpLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLayer.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PageSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageSaveTemplate.ResumeLayout(False)
        CType(Me.panSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSaveTemplate.ResumeLayout(False)
        CType(Me.grpSaveTemplate.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSaveTemplate.Panel.ResumeLayout(False)
        CType(Me.grpSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSaveTemplate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents PageMapType As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grpMapType As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents panMapType As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PageTemplates As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents panTemplates As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grpTemplates As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PageLayer As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents panLayer As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grpLayer As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PageSaveTemplate As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents panSaveTemplate As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grpSaveTemplate As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optMapType_Nachweissicherheit As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optMapType_ZeitraumkarteIcons As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optMapType_ZeitraumkarteDiagramme As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optMapType_AnzahlKarteBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optMapType_AnzahlKarteArten As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optMapType_Fundpunktkarte As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents tlpTemplates As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picTemplate As System.Windows.Forms.PictureBox
    Friend WithEvents lstTemplates As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lstLayer As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents PropertyGrid_Layer As NORNERIO.Standard.Controls.FilteredPropertyGrid
    Friend WithEvents panTemplateData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents txtTemplate As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents PageExport As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents panExport As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grpExport As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PropertyGrid_Export As NORNERIO.Standard.Controls.FilteredPropertyGrid
    Friend WithEvents cmdSaveNewTemplate As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdSaveTemplate As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdLayerAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdLayerRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEmptyMapType As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEmptyTemplates As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdPasteGeometrie As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEmptySaveTemplate As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdDeleteGeometrie As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
End Class
