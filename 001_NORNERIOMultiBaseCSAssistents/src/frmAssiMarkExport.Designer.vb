<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiMarkExport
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
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboBeringung = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_File = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtFileName = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Properties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.chkUseHalbjahre = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseAllDataFromRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.cboBeringungZuWiederfund = New NORNERIO.Standard.Controls.EingabeStyle()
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
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 331)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 331)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 331)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 331)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Properties
        Me.WizardControl.Size = New System.Drawing.Size(482, 359)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datasource, Me.Page_DataFilter, Me.Page_File, Me.Page_Properties}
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
        Me.lblTitle.Size = New System.Drawing.Size(92, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Exportoptionen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(243, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Hier können Sie weitere Exportoptionen festlegen."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_DataFilter)
        Me.WizardContainer.Controls.Add(Me.Page_File)
        Me.WizardContainer.Controls.Add(Me.Page_Properties)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(482, 248)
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
        Me.Page_Datasource.Size = New System.Drawing.Size(482, 248)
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
        Me.KryptonPanel4.Size = New System.Drawing.Size(482, 248)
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
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(458, 239)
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
        Me.Page_DataFilter.Controls.Add(Me.KryptonPanel2)
        Me.Page_DataFilter.Description = "Hier können Sie einen Filter für die Eingangsdaten festlegen."
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.FullPage = False
        Me.Page_DataFilter.HelpVisible = False
        Me.Page_DataFilter.LayoutName = "Card2"
        Me.Page_DataFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.NextPage = Nothing
        Me.Page_DataFilter.PreviousPage = Nothing
        Me.Page_DataFilter.Size = New System.Drawing.Size(482, 248)
        Me.Page_DataFilter.TabIndex = 4
        Me.Page_DataFilter.Title = "Datenfilter festlegen"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(482, 248)
        Me.KryptonPanel2.TabIndex = 5
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox4.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 128)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        '
        'KryptonGroupBox4.Panel
        '
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtWinterEnde)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtWinterStart)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.cboZeitraumModus)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(458, 117)
        Me.KryptonGroupBox4.TabIndex = 4
        Me.KryptonGroupBox4.Values.Heading = "Zeitraum des Winterquartieres für Arten festlegen"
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
        Me.txtWinterEnde.LabelWidth = 160
        Me.txtWinterEnde.Location = New System.Drawing.Point(11, 61)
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
        Me.txtWinterEnde.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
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
        Me.txtWinterStart.LabelWidth = 160
        Me.txtWinterStart.Location = New System.Drawing.Point(11, 34)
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
        Me.txtWinterStart.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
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
        Me.cboZeitraumModus.LabelWidth = 160
        Me.cboZeitraumModus.Location = New System.Drawing.Point(11, 7)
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
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ComboBox
        Me.cboZeitraumModus.UseSystemPasswortChar = False
        Me.cboZeitraumModus.Value = ""
        Me.cboZeitraumModus.ValueMember = ""
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox3.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        '
        'KryptonGroupBox3.Panel
        '
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboBeringungZuWiederfund)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboWiederfund)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboBeringung)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(458, 116)
        Me.KryptonGroupBox3.TabIndex = 3
        Me.KryptonGroupBox3.Values.Heading = "Zeitraum für zu verwendende Daten"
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
        Me.cboWiederfund.Label = "Wiederfunde"
        Me.cboWiederfund.LabelWidth = 160
        Me.cboWiederfund.Location = New System.Drawing.Point(11, 32)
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
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ComboBox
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
        Me.cboBeringung.Label = "Beringungen"
        Me.cboBeringung.LabelWidth = 160
        Me.cboBeringung.Location = New System.Drawing.Point(11, 5)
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
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ComboBox
        Me.cboBeringung.UseSystemPasswortChar = False
        Me.cboBeringung.Value = ""
        Me.cboBeringung.ValueMember = ""
        '
        'Page_File
        '
        Me.Page_File.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_File.CancelOverFinish = False
        Me.Page_File.Controls.Add(Me.KryptonPanel1)
        Me.Page_File.Description = "Legen Sie den Pfad zur Ausgabe Mark-Datei fest."
        Me.Page_File.FinishEnabled = False
        Me.Page_File.FullPage = False
        Me.Page_File.HelpEnabled = False
        Me.Page_File.HelpVisible = False
        Me.Page_File.LayoutName = "Card3"
        Me.Page_File.Location = New System.Drawing.Point(0, 0)
        Me.Page_File.Name = "Page_File"
        Me.Page_File.NextPage = Nothing
        Me.Page_File.PreviousPage = Nothing
        Me.Page_File.Size = New System.Drawing.Size(482, 248)
        Me.Page_File.TabIndex = 0
        Me.Page_File.Title = "Ausgabe Mark-Datei auswählen"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 248)
        Me.KryptonPanel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(458, 239)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.Values.Heading = "Ausgabe Mark-Datei festlegen"
        '
        'txtFileName
        '
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.txtFileName.Datasource = Nothing
        Me.txtFileName.DisplayMember = ""
        Me.txtFileName.DisplayText = ""
        Me.txtFileName.EingabeToolTip = ""
        Me.txtFileName.IsButtonEnabled = True
        Me.txtFileName.IsButtonVisible = True
        Me.txtFileName.IsCheckForDistinctValues = True
        Me.txtFileName.IsCheckForListItems = False
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = False
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsSorted = True
        Me.txtFileName.Label = "Label1"
        Me.txtFileName.LabelWidth = 120
        Me.txtFileName.Location = New System.Drawing.Point(11, 5)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(431, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.txtFileName.UseSystemPasswortChar = False
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'Page_Properties
        '
        Me.Page_Properties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties.CancelOverFinish = False
        Me.Page_Properties.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties.Description = "Hier können Sie weitere Exportoptionen festlegen."
        Me.Page_Properties.FullPage = False
        Me.Page_Properties.HelpVisible = False
        Me.Page_Properties.LayoutName = "Card4"
        Me.Page_Properties.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.NextEnabled = False
        Me.Page_Properties.NextPage = Nothing
        Me.Page_Properties.PreviousPage = Nothing
        Me.Page_Properties.Size = New System.Drawing.Size(482, 248)
        Me.Page_Properties.TabIndex = 4
        Me.Page_Properties.Title = "Exportoptionen"
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(482, 248)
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
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkUseHalbjahre)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkUseAllDataFromRingnummer)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrBis)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrVon)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(458, 239)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.Values.Heading = "Exportoptionen"
        '
        'chkUseHalbjahre
        '
        Me.chkUseHalbjahre.Checked = True
        Me.chkUseHalbjahre.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseHalbjahre.Location = New System.Drawing.Point(18, 85)
        Me.chkUseHalbjahre.Name = "chkUseHalbjahre"
        Me.chkUseHalbjahre.Size = New System.Drawing.Size(147, 20)
        Me.chkUseHalbjahre.TabIndex = 16
        Me.chkUseHalbjahre.Values.Text = "Ausgabe in Halbjahren"
        '
        'chkUseAllDataFromRingnummer
        '
        Me.chkUseAllDataFromRingnummer.Checked = True
        Me.chkUseAllDataFromRingnummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseAllDataFromRingnummer.Location = New System.Drawing.Point(18, 59)
        Me.chkUseAllDataFromRingnummer.Name = "chkUseAllDataFromRingnummer"
        Me.chkUseAllDataFromRingnummer.Size = New System.Drawing.Size(337, 20)
        Me.chkUseAllDataFromRingnummer.TabIndex = 15
        Me.chkUseAllDataFromRingnummer.Values.Text = "Alle vorhandenen Daten für eine Ringnummer verwenden"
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
        Me.txtJahrBis.LabelWidth = 160
        Me.txtJahrBis.Location = New System.Drawing.Point(11, 32)
        Me.txtJahrBis.MaxLength = 0
        Me.txtJahrBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.OLEDBConnection = Nothing
        Me.txtJahrBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrBis.SelectOnFocus = True
        Me.txtJahrBis.SelectSQL = ""
        Me.txtJahrBis.Size = New System.Drawing.Size(427, 21)
        Me.txtJahrBis.TabIndex = 7
        Me.txtJahrBis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrBis.TextBackColor = System.Drawing.Color.White
        Me.txtJahrBis.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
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
        Me.txtJahrVon.LabelWidth = 160
        Me.txtJahrVon.Location = New System.Drawing.Point(11, 5)
        Me.txtJahrVon.MaxLength = 0
        Me.txtJahrVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.OLEDBConnection = Nothing
        Me.txtJahrVon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrVon.SelectOnFocus = True
        Me.txtJahrVon.SelectSQL = ""
        Me.txtJahrVon.Size = New System.Drawing.Size(427, 21)
        Me.txtJahrVon.TabIndex = 6
        Me.txtJahrVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrVon.TextBackColor = System.Drawing.Color.White
        Me.txtJahrVon.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.txtJahrVon.UseSystemPasswortChar = False
        Me.txtJahrVon.Value = ""
        Me.txtJahrVon.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'cboBeringungZuWiederfund
        '
        Me.cboBeringungZuWiederfund.AllowedChars = ""
        Me.cboBeringungZuWiederfund.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBeringungZuWiederfund.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBeringungZuWiederfund.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Standard
        Me.cboBeringungZuWiederfund.ButtonTabStop = False
        Me.cboBeringungZuWiederfund.ButtonToolTip = ""
        Me.cboBeringungZuWiederfund.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Standard
        Me.cboBeringungZuWiederfund.Datasource = Nothing
        Me.cboBeringungZuWiederfund.DisplayMember = ""
        Me.cboBeringungZuWiederfund.DisplayText = ""
        Me.cboBeringungZuWiederfund.EingabeToolTip = ""
        Me.cboBeringungZuWiederfund.IsButtonEnabled = True
        Me.cboBeringungZuWiederfund.IsButtonVisible = False
        Me.cboBeringungZuWiederfund.IsCheckForDistinctValues = True
        Me.cboBeringungZuWiederfund.IsCheckForListItems = False
        Me.cboBeringungZuWiederfund.IsLabelBold = False
        Me.cboBeringungZuWiederfund.IsLabelVisible = True
        Me.cboBeringungZuWiederfund.IsMultiLine = False
        Me.cboBeringungZuWiederfund.IsReadOnly = False
        Me.cboBeringungZuWiederfund.IsShowActiveBackColor = False
        Me.cboBeringungZuWiederfund.IsSorted = True
        Me.cboBeringungZuWiederfund.Label = "Beringung zu Wiederfund"
        Me.cboBeringungZuWiederfund.LabelWidth = 160
        Me.cboBeringungZuWiederfund.Location = New System.Drawing.Point(11, 59)
        Me.cboBeringungZuWiederfund.MaxLength = 0
        Me.cboBeringungZuWiederfund.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeringungZuWiederfund.Name = "cboBeringungZuWiederfund"
        Me.cboBeringungZuWiederfund.OLEDBConnection = Nothing
        Me.cboBeringungZuWiederfund.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBeringungZuWiederfund.SelectOnFocus = True
        Me.cboBeringungZuWiederfund.SelectSQL = ""
        Me.cboBeringungZuWiederfund.Size = New System.Drawing.Size(431, 21)
        Me.cboBeringungZuWiederfund.TabIndex = 4
        Me.cboBeringungZuWiederfund.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeringungZuWiederfund.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBeringungZuWiederfund.TextBackColor = System.Drawing.Color.White
        Me.cboBeringungZuWiederfund.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ComboBox
        Me.cboBeringungZuWiederfund.UseSystemPasswortChar = False
        Me.cboBeringungZuWiederfund.Value = ""
        Me.cboBeringungZuWiederfund.ValueMember = ""
        '
        'frmAssiMarkExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 359)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiMarkExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mark-Datei exportieren"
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
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
        CType(Me.Page_File, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        Me.KryptonGroupBox1.Panel.PerformLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_File As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optListe As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents Page_Properties As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Page_DataFilter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboWiederfund As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtWinterEnde As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtWinterStart As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents chkUseAllDataFromRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseHalbjahre As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboBeringungZuWiederfund As NORNERIO.Standard.Controls.EingabeStyle
End Class
