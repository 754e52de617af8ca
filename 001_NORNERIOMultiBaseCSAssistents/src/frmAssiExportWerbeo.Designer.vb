<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportWerbeo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportWerbeo))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Datenquelle = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Login = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkStoreLoginData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtPassword = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBenutzername = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Options = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkUseNoRealObservers = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cmdCreateSurvey = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtSurvey = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPortal = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_MappingArten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdArtMappingRefresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdArtMappingImport = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdArtMappingExport = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.DataGrid_ArtMapping = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        CType(Me.Page_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Login.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_Options, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Options.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.Page_MappingArten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MappingArten.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        '
        '
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 330)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        '
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 330)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 330)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        '
        'WizardControl.GridBagLayout
        '
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        '
        '
        '
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(404, 330)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        '
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 330)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Login
        Me.WizardControl.Size = New System.Drawing.Size(484, 358)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datenquelle, Me.Page_Login, Me.Page_Options, Me.Page_MappingArten}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(413, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(484, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(155, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Export zum Portal WerBeo"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(387, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Bitte geben Sie hier Ihre Zugangsdaten zum Portal WerBeo ein."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Datenquelle)
        Me.WizardContainer.Controls.Add(Me.Page_Login)
        Me.WizardContainer.Controls.Add(Me.Page_Options)
        Me.WizardContainer.Controls.Add(Me.Page_MappingArten)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 247)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.BackEnabled = False
        Me.Page_Datenquelle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datenquelle.CancelOverFinish = False
        Me.Page_Datenquelle.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datenquelle.FinishEnabled = False
        Me.Page_Datenquelle.HelpEnabled = False
        Me.Page_Datenquelle.HelpVisible = False
        Me.Page_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(484, 247)
        Me.Page_Datenquelle.TabIndex = 2
        Me.Page_Datenquelle.ThemesEnabled = True
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel4.Size = New System.Drawing.Size(484, 247)
        Me.KryptonPanel4.TabIndex = 5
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
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(460, 238)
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
        'Page_Login
        '
        Me.Page_Login.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Login.CancelOverFinish = False
        Me.Page_Login.Controls.Add(Me.KryptonPanel1)
        Me.Page_Login.FinishEnabled = False
        Me.Page_Login.HelpEnabled = False
        Me.Page_Login.HelpVisible = False
        Me.Page_Login.Location = New System.Drawing.Point(0, 0)
        Me.Page_Login.Name = "Page_Login"
        Me.Page_Login.Size = New System.Drawing.Size(484, 247)
        Me.Page_Login.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 247)
        Me.KryptonPanel1.TabIndex = 2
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
        Me.GroupBox1.Panel.Controls.Add(Me.chkStoreLoginData)
        Me.GroupBox1.Panel.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Panel.Controls.Add(Me.txtBenutzername)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 226)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.ValuesPrimary.Heading = "Zugangsdaten zum Portal WerBeo"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'chkStoreLoginData
        '
        Me.chkStoreLoginData.Location = New System.Drawing.Point(131, 69)
        Me.chkStoreLoginData.Name = "chkStoreLoginData"
        Me.chkStoreLoginData.Size = New System.Drawing.Size(158, 20)
        Me.chkStoreLoginData.TabIndex = 4
        Me.chkStoreLoginData.Values.Text = "Zugangsdaten speichern"
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPassword.ButtonImageUser = Nothing
        Me.txtPassword.ButtonTabStop = False
        Me.txtPassword.ButtonToolTip = "Kennwort anzeigen"
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPassword.ContextMenuInt = Nothing
        Me.txtPassword.DisplayMember = ""
        Me.txtPassword.DisplayText = ""
        Me.txtPassword.DropDownWidth = 80
        Me.txtPassword.EingabeToolTip = ""
        Me.txtPassword.Einheit = "Label1"
        Me.txtPassword.EinheitWidth = 30
        Me.txtPassword.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPassword.FileDialog_FilterIndex = 1
        Me.txtPassword.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPassword.FileDialog_ShowNewFolderButton = True
        Me.txtPassword.ForeColor = System.Drawing.Color.Coral
        Me.txtPassword.IsButtonEnabled = True
        Me.txtPassword.IsButtonVisible = True
        Me.txtPassword.IsCheckForDistinctValues = True
        Me.txtPassword.IsCheckForListItems = False
        Me.txtPassword.IsDisableEvents = False
        Me.txtPassword.IsEinheitVisible = False
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = True
        Me.txtPassword.IsMultiLine = False
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.IsShowActiveBackColor = False
        Me.txtPassword.IsShowReadOnlyBackColor = True
        Me.txtPassword.IsSorted = False
        Me.txtPassword.IsUseAdjustWidthComboBox = True
        Me.txtPassword.Label = "Kennwort"
        Me.txtPassword.LabelWidth = 120
        Me.txtPassword.Location = New System.Drawing.Point(11, 42)
        Me.txtPassword.MaxLength = 32767
        Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.OLEDBConnection = Nothing
        Me.txtPassword.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.SelectSQL = ""
        Me.txtPassword.Size = New System.Drawing.Size(431, 21)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.TagExt = Nothing
        Me.txtPassword.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.TextBackColor = System.Drawing.Color.White
        Me.txtPassword.TextBorderColor = Nothing
        Me.txtPassword.TextColor = System.Drawing.Color.Black
        Me.txtPassword.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPassword.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtPassword.Value = ""
        Me.txtPassword.ValueMember = ""
        '
        'txtBenutzername
        '
        Me.txtBenutzername.AccessibleName = "Benutzername"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBenutzername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBenutzername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBenutzername.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBenutzername.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBenutzername.ButtonImageUser = Nothing
        Me.txtBenutzername.ButtonTabStop = False
        Me.txtBenutzername.ButtonToolTip = ""
        Me.txtBenutzername.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBenutzername.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBenutzername.ContextMenuInt = Nothing
        Me.txtBenutzername.DisplayMember = ""
        Me.txtBenutzername.DisplayText = ""
        Me.txtBenutzername.DropDownWidth = 80
        Me.txtBenutzername.EingabeToolTip = ""
        Me.txtBenutzername.Einheit = "Label1"
        Me.txtBenutzername.EinheitWidth = 30
        Me.txtBenutzername.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBenutzername.FileDialog_FilterIndex = 1
        Me.txtBenutzername.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBenutzername.FileDialog_ShowNewFolderButton = True
        Me.txtBenutzername.ForeColor = System.Drawing.Color.Coral
        Me.txtBenutzername.IsButtonEnabled = True
        Me.txtBenutzername.IsButtonVisible = False
        Me.txtBenutzername.IsCheckForDistinctValues = True
        Me.txtBenutzername.IsCheckForListItems = False
        Me.txtBenutzername.IsDisableEvents = False
        Me.txtBenutzername.IsEinheitVisible = False
        Me.txtBenutzername.IsLabelBold = False
        Me.txtBenutzername.IsLabelVisible = True
        Me.txtBenutzername.IsMultiLine = False
        Me.txtBenutzername.IsReadOnly = False
        Me.txtBenutzername.IsShowActiveBackColor = False
        Me.txtBenutzername.IsShowReadOnlyBackColor = True
        Me.txtBenutzername.IsSorted = True
        Me.txtBenutzername.IsUseAdjustWidthComboBox = True
        Me.txtBenutzername.Label = "Benutzername"
        Me.txtBenutzername.LabelWidth = 120
        Me.txtBenutzername.Location = New System.Drawing.Point(11, 15)
        Me.txtBenutzername.MaxLength = 32767
        Me.txtBenutzername.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.OLEDBConnection = Nothing
        Me.txtBenutzername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBenutzername.SelectOnFocus = True
        Me.txtBenutzername.SelectSQL = ""
        Me.txtBenutzername.Size = New System.Drawing.Size(431, 21)
        Me.txtBenutzername.TabIndex = 2
        Me.txtBenutzername.TagExt = Nothing
        Me.txtBenutzername.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBenutzername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBenutzername.TextBackColor = System.Drawing.Color.White
        Me.txtBenutzername.TextBorderColor = Nothing
        Me.txtBenutzername.TextColor = System.Drawing.Color.Black
        Me.txtBenutzername.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBenutzername.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBenutzername.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBenutzername.Value = ""
        Me.txtBenutzername.ValueMember = ""
        '
        'Page_Options
        '
        Me.Page_Options.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Options.CancelOverFinish = False
        Me.Page_Options.Controls.Add(Me.KryptonPanel2)
        Me.Page_Options.FinishEnabled = False
        Me.Page_Options.HelpEnabled = False
        Me.Page_Options.HelpVisible = False
        Me.Page_Options.Location = New System.Drawing.Point(0, 0)
        Me.Page_Options.Name = "Page_Options"
        Me.Page_Options.Size = New System.Drawing.Size(484, 247)
        Me.Page_Options.TabIndex = 3
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(484, 247)
        Me.KryptonPanel2.TabIndex = 3
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkUseNoRealObservers)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cmdCreateSurvey)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtSurvey)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtPortal)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(460, 226)
        Me.KryptonHeaderGroup1.TabIndex = 2
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Weitere Exportoptionen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'chkUseNoRealObservers
        '
        Me.chkUseNoRealObservers.Location = New System.Drawing.Point(19, 110)
        Me.chkUseNoRealObservers.Name = "chkUseNoRealObservers"
        Me.chkUseNoRealObservers.Size = New System.Drawing.Size(287, 20)
        Me.chkUseNoRealObservers.TabIndex = 5
        Me.chkUseNoRealObservers.Values.Text = "Platzhalter anstatt Beobachternamen verwenden"
        '
        'cmdCreateSurvey
        '
        Me.cmdCreateSurvey.Location = New System.Drawing.Point(279, 69)
        Me.cmdCreateSurvey.Name = "cmdCreateSurvey"
        Me.cmdCreateSurvey.Size = New System.Drawing.Size(163, 25)
        Me.cmdCreateSurvey.TabIndex = 4
        Me.cmdCreateSurvey.Values.Text = "Neues Projekt hinzufügen"
        '
        'txtSurvey
        '
        Me.txtSurvey.AccessibleName = "Projekt"
        Me.txtSurvey.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtSurvey.AllowedChars = ""
        Me.txtSurvey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSurvey.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSurvey.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSurvey.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSurvey.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSurvey.ButtonImageUser = Nothing
        Me.txtSurvey.ButtonTabStop = False
        Me.txtSurvey.ButtonToolTip = ""
        Me.txtSurvey.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSurvey.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSurvey.ContextMenuInt = Nothing
        Me.txtSurvey.DisplayMember = ""
        Me.txtSurvey.DisplayText = ""
        Me.txtSurvey.DropDownWidth = 80
        Me.txtSurvey.EingabeToolTip = ""
        Me.txtSurvey.Einheit = "Label1"
        Me.txtSurvey.EinheitWidth = 30
        Me.txtSurvey.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSurvey.FileDialog_FilterIndex = 1
        Me.txtSurvey.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSurvey.FileDialog_ShowNewFolderButton = True
        Me.txtSurvey.ForeColor = System.Drawing.Color.Coral
        Me.txtSurvey.IsButtonEnabled = True
        Me.txtSurvey.IsButtonVisible = False
        Me.txtSurvey.IsCheckForDistinctValues = True
        Me.txtSurvey.IsCheckForListItems = False
        Me.txtSurvey.IsDisableEvents = False
        Me.txtSurvey.IsEinheitVisible = False
        Me.txtSurvey.IsLabelBold = False
        Me.txtSurvey.IsLabelVisible = True
        Me.txtSurvey.IsMultiLine = False
        Me.txtSurvey.IsReadOnly = False
        Me.txtSurvey.IsShowActiveBackColor = False
        Me.txtSurvey.IsShowReadOnlyBackColor = True
        Me.txtSurvey.IsSorted = True
        Me.txtSurvey.IsUseAdjustWidthComboBox = True
        Me.txtSurvey.Label = "Projekt"
        Me.txtSurvey.LabelWidth = 120
        Me.txtSurvey.Location = New System.Drawing.Point(11, 42)
        Me.txtSurvey.MaxLength = 0
        Me.txtSurvey.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSurvey.Name = "txtSurvey"
        Me.txtSurvey.OLEDBConnection = Nothing
        Me.txtSurvey.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSurvey.SelectOnFocus = True
        Me.txtSurvey.SelectSQL = ""
        Me.txtSurvey.Size = New System.Drawing.Size(431, 21)
        Me.txtSurvey.TabIndex = 3
        Me.txtSurvey.TagExt = Nothing
        Me.txtSurvey.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSurvey.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSurvey.TextBackColor = System.Drawing.Color.White
        Me.txtSurvey.TextBorderColor = Nothing
        Me.txtSurvey.TextColor = System.Drawing.Color.Black
        Me.txtSurvey.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSurvey.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSurvey.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtSurvey.Value = ""
        Me.txtSurvey.ValueMember = ""
        '
        'txtPortal
        '
        Me.txtPortal.AccessibleName = "Portal"
        Me.txtPortal.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtPortal.AllowedChars = ""
        Me.txtPortal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPortal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPortal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPortal.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPortal.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPortal.ButtonImageUser = Nothing
        Me.txtPortal.ButtonTabStop = False
        Me.txtPortal.ButtonToolTip = ""
        Me.txtPortal.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPortal.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPortal.ContextMenuInt = Nothing
        Me.txtPortal.DisplayMember = ""
        Me.txtPortal.DisplayText = ""
        Me.txtPortal.DropDownWidth = 80
        Me.txtPortal.EingabeToolTip = ""
        Me.txtPortal.Einheit = "Label1"
        Me.txtPortal.EinheitWidth = 30
        Me.txtPortal.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPortal.FileDialog_FilterIndex = 1
        Me.txtPortal.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPortal.FileDialog_ShowNewFolderButton = True
        Me.txtPortal.ForeColor = System.Drawing.Color.Coral
        Me.txtPortal.IsButtonEnabled = True
        Me.txtPortal.IsButtonVisible = False
        Me.txtPortal.IsCheckForDistinctValues = True
        Me.txtPortal.IsCheckForListItems = False
        Me.txtPortal.IsDisableEvents = False
        Me.txtPortal.IsEinheitVisible = False
        Me.txtPortal.IsLabelBold = False
        Me.txtPortal.IsLabelVisible = True
        Me.txtPortal.IsMultiLine = False
        Me.txtPortal.IsReadOnly = False
        Me.txtPortal.IsShowActiveBackColor = False
        Me.txtPortal.IsShowReadOnlyBackColor = True
        Me.txtPortal.IsSorted = True
        Me.txtPortal.IsUseAdjustWidthComboBox = True
        Me.txtPortal.Label = "Portal"
        Me.txtPortal.LabelWidth = 120
        Me.txtPortal.Location = New System.Drawing.Point(11, 15)
        Me.txtPortal.MaxLength = 0
        Me.txtPortal.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPortal.Name = "txtPortal"
        Me.txtPortal.OLEDBConnection = Nothing
        Me.txtPortal.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPortal.SelectOnFocus = True
        Me.txtPortal.SelectSQL = ""
        Me.txtPortal.Size = New System.Drawing.Size(431, 21)
        Me.txtPortal.TabIndex = 2
        Me.txtPortal.TagExt = Nothing
        Me.txtPortal.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPortal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPortal.TextBackColor = System.Drawing.Color.White
        Me.txtPortal.TextBorderColor = Nothing
        Me.txtPortal.TextColor = System.Drawing.Color.Black
        Me.txtPortal.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPortal.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPortal.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtPortal.Value = ""
        Me.txtPortal.ValueMember = ""
        '
        'Page_MappingArten
        '
        Me.Page_MappingArten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MappingArten.CancelOverFinish = False
        Me.Page_MappingArten.Controls.Add(Me.KryptonPanel3)
        Me.Page_MappingArten.HelpEnabled = False
        Me.Page_MappingArten.HelpVisible = False
        Me.Page_MappingArten.Location = New System.Drawing.Point(0, 0)
        Me.Page_MappingArten.Name = "Page_MappingArten"
        Me.Page_MappingArten.NextEnabled = False
        Me.Page_MappingArten.Size = New System.Drawing.Size(484, 247)
        Me.Page_MappingArten.TabIndex = 4
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel3.Size = New System.Drawing.Size(484, 247)
        Me.KryptonPanel3.TabIndex = 4
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdArtMappingRefresh, Me.cmdArtMappingImport, Me.cmdArtMappingExport})
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.DataGrid_ArtMapping)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(460, 226)
        Me.KryptonHeaderGroup2.TabIndex = 2
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Artenzuordnung"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'cmdArtMappingRefresh
        '
        Me.cmdArtMappingRefresh.UniqueName = "36e3ceef979743f696ce8316fa46c1e3"
        '
        'cmdArtMappingImport
        '
        Me.cmdArtMappingImport.UniqueName = "40049dade6504b24ab3595525e2f7c08"
        '
        'cmdArtMappingExport
        '
        Me.cmdArtMappingExport.UniqueName = "74a4aaecbbbd4e14adde66a0f25abfc4"
        '
        'DataGrid_ArtMapping
        '
        Me.DataGrid_ArtMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_ArtMapping.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGrid_ArtMapping.GridStyles.StyleBackground = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGrid_ArtMapping.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_ArtMapping.Name = "DataGrid_ArtMapping"
        Me.DataGrid_ArtMapping.RowTemplate.Height = 24
        Me.DataGrid_ArtMapping.Size = New System.Drawing.Size(458, 203)
        Me.DataGrid_ArtMapping.TabIndex = 4
        '
        'frmAssiExportWerbeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.WizardControl.CancelButton
        Me.ClientSize = New System.Drawing.Size(484, 358)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportWerbeo"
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
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        Me.KryptonGroupBox2.Panel.PerformLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.Page_Login, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Login.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        Me.GroupBox1.Panel.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_Options, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Options.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.Page_MappingArten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MappingArten.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Login As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_Datenquelle As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtBenutzername As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkStoreLoginData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_Options As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdCreateSurvey As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtSurvey As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPortal As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_MappingArten As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents DataGrid_ArtMapping As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents cmdArtMappingRefresh As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdArtMappingImport As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdArtMappingExport As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents chkUseNoRealObservers As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
