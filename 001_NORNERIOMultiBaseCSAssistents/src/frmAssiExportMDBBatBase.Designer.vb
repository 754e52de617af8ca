<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMDBBatBase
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
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_File = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Properties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkUseAllDataFromRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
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
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 302)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 302)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 302)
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
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 302)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_DataFilter
        Me.WizardControl.Size = New System.Drawing.Size(482, 330)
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
        Me.lblTitle.Size = New System.Drawing.Size(122, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Datenfilter festlegen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(385, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Hier können Sie einen Filter für die Eingangsdaten festlegen."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_DataFilter)
        Me.WizardContainer.Controls.Add(Me.Page_File)
        Me.WizardContainer.Controls.Add(Me.Page_Properties)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(482, 219)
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
        Me.Page_Datasource.Size = New System.Drawing.Size(482, 219)
        Me.Page_Datasource.TabIndex = 3
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel4.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel4.TabIndex = 3
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(458, 210)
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
        Me.Page_DataFilter.Controls.Add(Me.KryptonPanel2)
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.HelpVisible = False
        Me.Page_DataFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(482, 219)
        Me.Page_DataFilter.TabIndex = 4
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel2.TabIndex = 5
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox4.HeaderVisibleSecondary = False
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        '
        'KryptonGroupBox4.Panel
        '
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtWinterEnde)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtWinterStart)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.cboZeitraumModus)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(458, 210)
        Me.KryptonGroupBox4.TabIndex = 4
        Me.KryptonGroupBox4.ValuesPrimary.Heading = "Zeitraum des Winterquartieres für Arten festlegen"
        Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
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
        Me.txtWinterEnde.TagExt = Nothing
        Me.txtWinterEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterEnde.TextBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextBorderColor = Nothing
        Me.txtWinterEnde.TextColor = System.Drawing.Color.Black
        Me.txtWinterEnde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWinterEnde.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWinterEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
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
        Me.txtWinterStart.TagExt = Nothing
        Me.txtWinterStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterStart.TextBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextBorderColor = Nothing
        Me.txtWinterStart.TextColor = System.Drawing.Color.Black
        Me.txtWinterStart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWinterStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWinterStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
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
        Me.cboZeitraumModus.TagExt = Nothing
        Me.cboZeitraumModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboZeitraumModus.TextBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextBorderColor = Nothing
        Me.cboZeitraumModus.TextColor = System.Drawing.Color.Black
        Me.cboZeitraumModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboZeitraumModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboZeitraumModus.Value = ""
        Me.cboZeitraumModus.ValueMember = ""
        '
        'Page_File
        '
        Me.Page_File.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_File.CancelOverFinish = False
        Me.Page_File.Controls.Add(Me.KryptonPanel1)
        Me.Page_File.FinishEnabled = False
        Me.Page_File.HelpEnabled = False
        Me.Page_File.HelpVisible = False
        Me.Page_File.Location = New System.Drawing.Point(0, 0)
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(482, 219)
        Me.Page_File.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(458, 210)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Ausgabe MDB-Datei festlegen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Label1"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFileName.ButtonImageUser = Nothing
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFileName.ContextMenuInt = Nothing
        Me.txtFileName.DisplayMember = ""
        Me.txtFileName.DisplayText = ""
        Me.txtFileName.DropDownWidth = 80
        Me.txtFileName.EingabeToolTip = ""
        Me.txtFileName.Einheit = "Label1"
        Me.txtFileName.EinheitWidth = 30
        Me.txtFileName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFileName.FileDialog_FilterIndex = 1
        Me.txtFileName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFileName.FileDialog_ShowNewFolderButton = True
        Me.txtFileName.ForeColor = System.Drawing.Color.Coral
        Me.txtFileName.IsButtonEnabled = True
        Me.txtFileName.IsButtonVisible = True
        Me.txtFileName.IsCheckForDistinctValues = True
        Me.txtFileName.IsCheckForListItems = False
        Me.txtFileName.IsDisableEvents = False
        Me.txtFileName.IsEinheitVisible = False
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = False
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Label1"
        Me.txtFileName.LabelWidth = 120
        Me.txtFileName.Location = New System.Drawing.Point(11, 15)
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
        Me.txtFileName.TagExt = Nothing
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.Color.White
        Me.txtFileName.TextBorderColor = Nothing
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'Page_Properties
        '
        Me.Page_Properties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties.CancelOverFinish = False
        Me.Page_Properties.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties.HelpVisible = False
        Me.Page_Properties.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.NextEnabled = False
        Me.Page_Properties.Size = New System.Drawing.Size(482, 219)
        Me.Page_Properties.TabIndex = 4
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel5.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel5.TabIndex = 4
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkUseAllDataFromRingnummer)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(458, 210)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Exportoptionen"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'chkUseAllDataFromRingnummer
        '
        Me.chkUseAllDataFromRingnummer.Checked = True
        Me.chkUseAllDataFromRingnummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseAllDataFromRingnummer.Location = New System.Drawing.Point(11, 14)
        Me.chkUseAllDataFromRingnummer.Name = "chkUseAllDataFromRingnummer"
        Me.chkUseAllDataFromRingnummer.Size = New System.Drawing.Size(337, 20)
        Me.chkUseAllDataFromRingnummer.TabIndex = 15
        Me.chkUseAllDataFromRingnummer.Values.Text = "Alle vorhandenen Daten für eine Ringnummer verwenden"
        '
        'frmAssiExportMDBBatBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 330)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMDBBatBase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS BatBase Auswertungsdatenbank exportieren"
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
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Properties As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_DataFilter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtWinterEnde As Standard.Controls.Eingabe
    Friend WithEvents txtWinterStart As Standard.Controls.Eingabe
    Friend WithEvents cboZeitraumModus As Standard.Controls.Eingabe
    Private WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkUseAllDataFromRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
