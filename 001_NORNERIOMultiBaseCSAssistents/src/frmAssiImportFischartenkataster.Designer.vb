<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportFischartenkataster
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
		Me.components = New System.ComponentModel.Container
		Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl
		Me.PictureBox = New System.Windows.Forms.PictureBox
		Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
		Me.lblTitle = New System.Windows.Forms.Label
		Me.lblDescription = New System.Windows.Forms.Label
		Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
		Me.Page_UDLFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
		Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
		Me.grpUDLFile = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
		Me.txtUDLFile = New NORNERIO.Standard.Controls.Eingabe
		Me.Page_Modus = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
		Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
		Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
		Me.optChanged = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
		Me.optNeu = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
		Me.Page_Optionen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
		Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
		Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
		Me.txtJahr = New NORNERIO.Standard.Controls.Eingabe
		Me.chkUpdateProbestellenzuordnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
		Me.txtToleranz = New NORNERIO.Standard.Controls.Eingabe
		CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.WizardControl.SuspendLayout()
		CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GradientPanel.SuspendLayout()
		Me.WizardContainer.SuspendLayout()
		CType(Me.Page_UDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Page_UDLFile.SuspendLayout()
		CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonPanel1.SuspendLayout()
		CType(Me.grpUDLFile, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpUDLFile.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpUDLFile.Panel.SuspendLayout()
		Me.grpUDLFile.SuspendLayout()
		CType(Me.Page_Modus, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Page_Modus.SuspendLayout()
		CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonPanel2.SuspendLayout()
		CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.Panel.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		CType(Me.Page_Optionen, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Page_Optionen.SuspendLayout()
		CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonPanel3.SuspendLayout()
		CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonGroupBox1.Panel.SuspendLayout()
		Me.KryptonGroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'WizardControl
		'
		Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.BackButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
		Me.WizardControl.BackButton.IsBackStageButton = False
		Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 280)
		Me.WizardControl.BackButton.Name = "backButton"
		Me.WizardControl.BackButton.Text = "<< Zurück"
		Me.WizardControl.Banner = Me.PictureBox
		Me.WizardControl.BannerPanel = Me.GradientPanel
		Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.CancelButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
		Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.WizardControl.CancelButton.IsBackStageButton = False
		Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 280)
		Me.WizardControl.CancelButton.Name = "cancelButton"
		Me.WizardControl.CancelButton.Text = "Abbrechen"
		Me.WizardControl.Controls.Add(Me.WizardContainer)
		Me.WizardControl.Controls.Add(Me.GradientPanel)
		Me.WizardControl.Description = Me.lblDescription
		Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.FinishButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
		Me.WizardControl.FinishButton.Enabled = False
		Me.WizardControl.FinishButton.IsBackStageButton = False
		Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 280)
		Me.WizardControl.FinishButton.Name = "finishButton"
		Me.WizardControl.FinishButton.Text = "Fertigstellen"
		Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
		Me.WizardControl.HelpButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
		Me.WizardControl.HelpButton.IsBackStageButton = False
		Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 280)
		Me.WizardControl.HelpButton.Name = "helpButton"
		Me.WizardControl.HelpButton.Text = "Help"
		Me.WizardControl.HelpButton.Visible = False
		Me.WizardControl.Location = New System.Drawing.Point(0, 0)
		Me.WizardControl.Name = "WizardControl"
		Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.NextButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
		Me.WizardControl.NextButton.IsBackStageButton = False
		Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 280)
		Me.WizardControl.NextButton.Name = "nextButton"
		Me.WizardControl.NextButton.Text = "Weiter >>"
		Me.WizardControl.SelectedWizardPage = Me.Page_Modus
		Me.WizardControl.Size = New System.Drawing.Size(482, 308)
		Me.WizardControl.TabIndex = 1
		Me.WizardControl.Title = Me.lblTitle
		Me.WizardControl.WizardPageContainer = Me.WizardContainer
		Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_UDLFile, Me.Page_Modus, Me.Page_Optionen}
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
		Me.lblTitle.Size = New System.Drawing.Size(91, 13)
		Me.lblTitle.TabIndex = 1
		Me.lblTitle.Text = "Importoptionen"
		'
		'lblDescription
		'
		Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblDescription.Location = New System.Drawing.Point(20, 30)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(281, 13)
		Me.lblDescription.TabIndex = 2
		Me.lblDescription.Text = "Legen Sie hier die Importoptionen für den GPX-Import fest."
		'
		'WizardContainer
		'
		Me.WizardContainer.Controls.Add(Me.Page_UDLFile)
		Me.WizardContainer.Controls.Add(Me.Page_Modus)
		Me.WizardContainer.Controls.Add(Me.Page_Optionen)
		Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
		Me.WizardContainer.Name = "WizardContainer"
		Me.WizardContainer.Size = New System.Drawing.Size(482, 197)
		Me.WizardContainer.TabIndex = 1
		'
		'Page_UDLFile
		'
		Me.Page_UDLFile.BackEnabled = False
		Me.Page_UDLFile.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Page_UDLFile.CancelOverFinish = False
		Me.Page_UDLFile.Controls.Add(Me.KryptonPanel1)
		Me.Page_UDLFile.Description = "Wählen Sie eine GPX-Datei als Datenquelle aus."
		Me.Page_UDLFile.FinishEnabled = False
		Me.Page_UDLFile.FullPage = False
		Me.Page_UDLFile.HelpEnabled = False
		Me.Page_UDLFile.HelpVisible = False
		Me.Page_UDLFile.LayoutName = "Card1"
		Me.Page_UDLFile.Location = New System.Drawing.Point(0, 0)
		Me.Page_UDLFile.Name = "Page_UDLFile"
		Me.Page_UDLFile.NextPage = Me.Page_Modus
		Me.Page_UDLFile.PreviousPage = Nothing
		Me.Page_UDLFile.Size = New System.Drawing.Size(482, 197)
		Me.Page_UDLFile.TabIndex = 0
		Me.Page_UDLFile.Title = "GPX-Datei auswählen"
		'
		'KryptonPanel1
		'
		Me.KryptonPanel1.Controls.Add(Me.grpUDLFile)
		Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
		Me.KryptonPanel1.Name = "KryptonPanel1"
		Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
		Me.KryptonPanel1.Size = New System.Drawing.Size(482, 197)
		Me.KryptonPanel1.TabIndex = 2
		'
		'grpUDLFile
		'
		Me.grpUDLFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		  Or System.Windows.Forms.AnchorStyles.Left) _
		  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpUDLFile.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
		Me.grpUDLFile.Location = New System.Drawing.Point(12, 6)
		Me.grpUDLFile.Name = "grpUDLFile"
		'
		'grpUDLFile.Panel
		'
		Me.grpUDLFile.Panel.Controls.Add(Me.txtUDLFile)
		Me.grpUDLFile.Size = New System.Drawing.Size(458, 180)
		Me.grpUDLFile.TabIndex = 3
		Me.grpUDLFile.ValuesPrimary.Heading = "UDL-Datei auswählen"
		Me.grpUDLFile.HeaderVisibleSecondary = False
		Me.grpUDLFile.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.grpUDLFile.ValuesPrimary.Image = Nothing
		'
		'txtUDLFile
		'
		Me.txtUDLFile.AllowedChars = ""
		Me.txtUDLFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtUDLFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtUDLFile.BackGroundColor = System.Drawing.Color.Empty
		Me.txtUDLFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtUDLFile.ButtonTabStop = False
		Me.txtUDLFile.ButtonToolTip = ""
		Me.txtUDLFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtUDLFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.txtUDLFile.ContextMenuInt = Nothing
		Me.txtUDLFile.DisplayMember = ""
		Me.txtUDLFile.DisplayText = ""
		Me.txtUDLFile.EingabeToolTip = ""
		Me.txtUDLFile.Einheit = "Label1"
		Me.txtUDLFile.EinheitWidth = 30
		Me.txtUDLFile.ForeColor = System.Drawing.Color.Coral
		Me.txtUDLFile.IsButtonEnabled = True
		Me.txtUDLFile.IsButtonVisible = True
		Me.txtUDLFile.IsCheckForDistinctValues = True
		Me.txtUDLFile.IsCheckForListItems = False
		Me.txtUDLFile.IsDisableEvents = False
		Me.txtUDLFile.IsEinheitVisible = False
		Me.txtUDLFile.IsLabelBold = False
		Me.txtUDLFile.IsLabelVisible = False
		Me.txtUDLFile.IsMultiLine = False
		Me.txtUDLFile.IsReadOnly = False
		Me.txtUDLFile.IsShowActiveBackColor = False
		Me.txtUDLFile.IsSorted = True
		Me.txtUDLFile.Label = "Label1"
		Me.txtUDLFile.LabelWidth = 120
		Me.txtUDLFile.Location = New System.Drawing.Point(11, 15)
		Me.txtUDLFile.Margin = New System.Windows.Forms.Padding(1)
		Me.txtUDLFile.MaxLength = 32767
		Me.txtUDLFile.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtUDLFile.Name = "txtUDLFile"
		Me.txtUDLFile.OLEDBConnection = Nothing
		Me.txtUDLFile.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtUDLFile.SelectOnFocus = True
		Me.txtUDLFile.SelectSQL = ""
		Me.txtUDLFile.Size = New System.Drawing.Size(431, 21)
		Me.txtUDLFile.TabIndex = 0
		Me.txtUDLFile.TextActiveBackColor = System.Drawing.Color.White
		Me.txtUDLFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtUDLFile.TextBackColor = System.Drawing.SystemColors.Window
		Me.txtUDLFile.TextColor = System.Drawing.Color.Black
		Me.txtUDLFile.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtUDLFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtUDLFile.Value = ""
		Me.txtUDLFile.ValueMember = ""
		'
		'Page_Modus
		'
		Me.Page_Modus.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Page_Modus.CancelOverFinish = False
		Me.Page_Modus.Controls.Add(Me.KryptonPanel2)
		Me.Page_Modus.Description = "Legen Sie hier die Importoptionen für den GPX-Import fest."
		Me.Page_Modus.FinishEnabled = False
		Me.Page_Modus.FullPage = False
		Me.Page_Modus.HelpVisible = False
		Me.Page_Modus.LayoutName = "Card2"
		Me.Page_Modus.Location = New System.Drawing.Point(0, 0)
		Me.Page_Modus.Name = "Page_Modus"
		Me.Page_Modus.NextPage = Me.Page_Optionen
		Me.Page_Modus.PreviousPage = Me.Page_UDLFile
		Me.Page_Modus.Size = New System.Drawing.Size(482, 197)
		Me.Page_Modus.TabIndex = 1
		Me.Page_Modus.Title = "Importoptionen"
		'
		'KryptonPanel2
		'
		Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
		Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
		Me.KryptonPanel2.Name = "KryptonPanel2"
		Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
		Me.KryptonPanel2.Size = New System.Drawing.Size(482, 197)
		Me.KryptonPanel2.TabIndex = 11
		'
		'GroupBox2
		'
		Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		  Or System.Windows.Forms.AnchorStyles.Left) _
		  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox2.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
		Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
		Me.GroupBox2.Name = "GroupBox2"
		'
		'GroupBox2.Panel
		'
		Me.GroupBox2.Panel.Controls.Add(Me.optChanged)
		Me.GroupBox2.Panel.Controls.Add(Me.optNeu)
		Me.GroupBox2.Size = New System.Drawing.Size(458, 180)
		Me.GroupBox2.TabIndex = 8
		Me.GroupBox2.ValuesPrimary.Heading = "Wählen Sie den gewünschten Importmodus"
		Me.GroupBox2.HeaderVisibleSecondary = False
		Me.GroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.GroupBox2.ValuesPrimary.Image = Nothing
		'
		'optChanged
		'
		Me.optChanged.Location = New System.Drawing.Point(15, 38)
		Me.optChanged.Name = "optChanged"
		Me.optChanged.Size = New System.Drawing.Size(333, 20)
		Me.optChanged.TabIndex = 1
		Me.optChanged.Values.Text = "Neue Probestellen importieren, vorhandene aktualisieren"
		'
		'optNeu
		'
		Me.optNeu.Checked = True
		Me.optNeu.Location = New System.Drawing.Point(15, 12)
		Me.optNeu.Name = "optNeu"
		Me.optNeu.Size = New System.Drawing.Size(144, 20)
		Me.optNeu.TabIndex = 0
		Me.optNeu.Values.Text = "Nur neue Probestellen"
		'
		'Page_Optionen
		'
		Me.Page_Optionen.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Page_Optionen.CancelOverFinish = False
		Me.Page_Optionen.Controls.Add(Me.KryptonPanel3)
		Me.Page_Optionen.Description = "This is the description of the Wizard Page"
		Me.Page_Optionen.FullPage = False
		Me.Page_Optionen.HelpVisible = False
		Me.Page_Optionen.LayoutName = "Card3"
		Me.Page_Optionen.Location = New System.Drawing.Point(0, 0)
		Me.Page_Optionen.Name = "Page_Optionen"
		Me.Page_Optionen.NextEnabled = False
		Me.Page_Optionen.NextPage = Nothing
		Me.Page_Optionen.PreviousPage = Me.Page_Modus
		Me.Page_Optionen.Size = New System.Drawing.Size(482, 197)
		Me.Page_Optionen.TabIndex = 2
		Me.Page_Optionen.Title = "Page Title"
		'
		'KryptonPanel3
		'
		Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox1)
		Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
		Me.KryptonPanel3.Name = "KryptonPanel3"
		Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
		Me.KryptonPanel3.Size = New System.Drawing.Size(482, 197)
		Me.KryptonPanel3.TabIndex = 12
		'
		'KryptonGroupBox1
		'
		Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
		  Or System.Windows.Forms.AnchorStyles.Left) _
		  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.KryptonGroupBox1.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
		Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
		Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
		'
		'KryptonGroupBox1.Panel
		'
		Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahr)
		Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkUpdateProbestellenzuordnung)
		Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtToleranz)
		Me.KryptonGroupBox1.Size = New System.Drawing.Size(458, 180)
		Me.KryptonGroupBox1.TabIndex = 8
		Me.KryptonGroupBox1.ValuesPrimary.Heading = "Erweiterte Importoptionen"
		Me.KryptonGroupBox1.HeaderVisibleSecondary = False
		Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
		'
		'txtJahr
		'
		Me.txtJahr.AllowedChars = ""
		Me.txtJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtJahr.BackGroundColor = System.Drawing.Color.Empty
		Me.txtJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtJahr.ButtonTabStop = False
		Me.txtJahr.ButtonToolTip = ""
		Me.txtJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.txtJahr.ContextMenuInt = Nothing
		Me.txtJahr.DisplayMember = ""
		Me.txtJahr.DisplayText = ""
		Me.txtJahr.EingabeToolTip = ""
		Me.txtJahr.Einheit = "Label1"
		Me.txtJahr.EinheitWidth = 30
		Me.txtJahr.ForeColor = System.Drawing.Color.Coral
		Me.txtJahr.IsButtonEnabled = True
		Me.txtJahr.IsButtonVisible = False
		Me.txtJahr.IsCheckForDistinctValues = True
		Me.txtJahr.IsCheckForListItems = False
		Me.txtJahr.IsDisableEvents = False
		Me.txtJahr.IsEinheitVisible = False
		Me.txtJahr.IsLabelBold = False
		Me.txtJahr.IsLabelVisible = True
		Me.txtJahr.IsMultiLine = False
		Me.txtJahr.IsReadOnly = False
		Me.txtJahr.IsShowActiveBackColor = False
		Me.txtJahr.IsSorted = True
		Me.txtJahr.Label = "Jahr einschränken"
		Me.txtJahr.LabelWidth = 220
		Me.txtJahr.Location = New System.Drawing.Point(11, 40)
		Me.txtJahr.MaxLength = 0
		Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtJahr.Name = "txtJahr"
		Me.txtJahr.OLEDBConnection = Nothing
		Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtJahr.SelectOnFocus = True
		Me.txtJahr.SelectSQL = ""
		Me.txtJahr.Size = New System.Drawing.Size(431, 21)
		Me.txtJahr.TabIndex = 16
		Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
		Me.txtJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtJahr.TextBackColor = System.Drawing.SystemColors.ControlLightLight
		Me.txtJahr.TextColor = System.Drawing.Color.Black
		Me.txtJahr.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
		Me.txtJahr.Value = ""
		Me.txtJahr.ValueMember = ""
		'
		'chkUpdateProbestellenzuordnung
		'
		Me.chkUpdateProbestellenzuordnung.Location = New System.Drawing.Point(17, 67)
		Me.chkUpdateProbestellenzuordnung.Name = "chkUpdateProbestellenzuordnung"
		Me.chkUpdateProbestellenzuordnung.Size = New System.Drawing.Size(222, 20)
		Me.chkUpdateProbestellenzuordnung.TabIndex = 15
		Me.chkUpdateProbestellenzuordnung.Values.Text = "Probestellenzuordnung aktualisieren"
		'
		'txtToleranz
		'
		Me.txtToleranz.AllowedChars = ""
		Me.txtToleranz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtToleranz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtToleranz.BackGroundColor = System.Drawing.Color.Empty
		Me.txtToleranz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtToleranz.ButtonTabStop = False
		Me.txtToleranz.ButtonToolTip = ""
		Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtToleranz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.txtToleranz.ContextMenuInt = Nothing
		Me.txtToleranz.DisplayMember = ""
		Me.txtToleranz.DisplayText = ""
		Me.txtToleranz.EingabeToolTip = ""
		Me.txtToleranz.Einheit = "Label1"
		Me.txtToleranz.EinheitWidth = 30
		Me.txtToleranz.ForeColor = System.Drawing.Color.Coral
		Me.txtToleranz.IsButtonEnabled = True
		Me.txtToleranz.IsButtonVisible = False
		Me.txtToleranz.IsCheckForDistinctValues = True
		Me.txtToleranz.IsCheckForListItems = False
		Me.txtToleranz.IsDisableEvents = False
		Me.txtToleranz.IsEinheitVisible = False
		Me.txtToleranz.IsLabelBold = False
		Me.txtToleranz.IsLabelVisible = True
		Me.txtToleranz.IsMultiLine = False
		Me.txtToleranz.IsReadOnly = False
		Me.txtToleranz.IsShowActiveBackColor = False
		Me.txtToleranz.IsSorted = True
		Me.txtToleranz.Label = "Toleranz für Gewässerzuordnung (m)"
		Me.txtToleranz.LabelWidth = 220
		Me.txtToleranz.Location = New System.Drawing.Point(11, 13)
		Me.txtToleranz.MaxLength = 0
		Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtToleranz.Name = "txtToleranz"
		Me.txtToleranz.OLEDBConnection = Nothing
		Me.txtToleranz.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtToleranz.SelectOnFocus = True
		Me.txtToleranz.SelectSQL = ""
		Me.txtToleranz.Size = New System.Drawing.Size(431, 21)
		Me.txtToleranz.TabIndex = 14
		Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
		Me.txtToleranz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtToleranz.TextBackColor = System.Drawing.SystemColors.ControlLightLight
		Me.txtToleranz.TextColor = System.Drawing.Color.Black
		Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtToleranz.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
		Me.txtToleranz.Value = ""
		Me.txtToleranz.ValueMember = ""
		'
		'frmAssiImportFischartenkataster
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(482, 308)
		Me.Controls.Add(Me.WizardControl)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAssiImportFischartenkataster"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Fischartenkatasterdaten importieren"
		CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.WizardControl.ResumeLayout(False)
		CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GradientPanel.ResumeLayout(False)
		Me.GradientPanel.PerformLayout()
		Me.WizardContainer.ResumeLayout(False)
		CType(Me.Page_UDLFile, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Page_UDLFile.ResumeLayout(False)
		CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonPanel1.ResumeLayout(False)
		CType(Me.grpUDLFile.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpUDLFile.Panel.ResumeLayout(False)
		CType(Me.grpUDLFile, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpUDLFile.ResumeLayout(False)
		CType(Me.Page_Modus, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Page_Modus.ResumeLayout(False)
		CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonPanel2.ResumeLayout(False)
		CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.Panel.ResumeLayout(False)
		Me.GroupBox2.Panel.PerformLayout()
		CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		CType(Me.Page_Optionen, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Page_Optionen.ResumeLayout(False)
		CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonPanel3.ResumeLayout(False)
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
	Friend WithEvents Page_UDLFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
	Friend WithEvents grpUDLFile As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Friend WithEvents txtUDLFile As NORNERIO.Standard.Controls.Eingabe
	Friend WithEvents Page_Modus As Syncfusion.Windows.Forms.Tools.WizardControlPage
	Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents optChanged As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents optNeu As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents Page_Optionen As Syncfusion.Windows.Forms.Tools.WizardControlPage
	Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Friend WithEvents txtJahr As NORNERIO.Standard.Controls.Eingabe
	Friend WithEvents chkUpdateProbestellenzuordnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
	Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.Eingabe
End Class
