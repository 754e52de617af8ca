<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiLicense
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiLicense))
    Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
    Me.PictureBox = New System.Windows.Forms.PictureBox()
    Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
    Me.lblTitle = New System.Windows.Forms.Label()
    Me.lblDescription = New System.Windows.Forms.Label()
    Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
    Me.Page_UserAccount_Benutzerdaten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.Panel_UserAccount_Benutzerdaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.grp_UserAccount_Benutzerdaten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
    Me.lblAccountLink = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
    Me.lblAccountInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.txtPassword = New NORNERIO.Standard.Controls.Eingabe()
    Me.txtUserName = New NORNERIO.Standard.Controls.Eingabe()
    Me.Page_UserAccount_Fertigstellen = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.Panel_UserAccount_Fertigstellen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.grp_UserAccount_Fertigstellen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
    Me.lblFinishUserAccount = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
    Me.cmdSetProxy = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.WizardControl.SuspendLayout()
    CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GradientPanel.SuspendLayout()
    Me.WizardContainer.SuspendLayout()
    CType(Me.Page_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_UserAccount_Benutzerdaten.SuspendLayout()
    CType(Me.Panel_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel_UserAccount_Benutzerdaten.SuspendLayout()
    CType(Me.grp_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grp_UserAccount_Benutzerdaten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grp_UserAccount_Benutzerdaten.Panel.SuspendLayout()
    Me.grp_UserAccount_Benutzerdaten.SuspendLayout()
    CType(Me.Page_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_UserAccount_Fertigstellen.SuspendLayout()
    CType(Me.Panel_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel_UserAccount_Fertigstellen.SuspendLayout()
    CType(Me.grp_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grp_UserAccount_Fertigstellen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grp_UserAccount_Fertigstellen.Panel.SuspendLayout()
    Me.grp_UserAccount_Fertigstellen.SuspendLayout()
    Me.SuspendLayout()
    '
    'WizardControl
    '
    Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.BackButton.Location = New System.Drawing.Point(197, 328)
    Me.WizardControl.BackButton.Name = "backButton"
    Me.WizardControl.BackButton.Text = "<< Zurück"
    Me.WizardControl.Banner = Me.PictureBox
    Me.WizardControl.BannerPanel = Me.GradientPanel
    Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.WizardControl.CancelButton.Location = New System.Drawing.Point(352, 328)
    Me.WizardControl.CancelButton.Name = "cancelButton"
    Me.WizardControl.CancelButton.Text = "Abbrechen"
    Me.WizardControl.Controls.Add(Me.WizardContainer)
    Me.WizardControl.Controls.Add(Me.GradientPanel)
    Me.WizardControl.Description = Me.lblDescription
    Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.FinishButton.Location = New System.Drawing.Point(352, 339)
    Me.WizardControl.FinishButton.Name = "finishButton"
    Me.WizardControl.FinishButton.Text = "Fertigstellen"
    Me.WizardControl.FinishButton.Visible = False
    Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
    Me.WizardControl.HelpButton.Location = New System.Drawing.Point(432, 328)
    Me.WizardControl.HelpButton.Name = "helpButton"
    Me.WizardControl.HelpButton.Text = "Help"
    Me.WizardControl.Location = New System.Drawing.Point(0, 0)
    Me.WizardControl.Name = "WizardControl"
    Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.NextButton.Location = New System.Drawing.Point(272, 328)
    Me.WizardControl.NextButton.Name = "nextButton"
    Me.WizardControl.NextButton.Text = "Weiter >>"
    Me.WizardControl.SelectedWizardPage = Me.Page_UserAccount_Benutzerdaten
    Me.WizardControl.Size = New System.Drawing.Size(512, 356)
    Me.WizardControl.TabIndex = 0
    Me.WizardControl.Title = Me.lblTitle
    Me.WizardControl.WizardPageContainer = Me.WizardContainer
    Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_UserAccount_Benutzerdaten, Me.Page_UserAccount_Fertigstellen}
    '
    'PictureBox
    '
    Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PictureBox.Location = New System.Drawing.Point(441, 4)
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
    Me.GradientPanel.Size = New System.Drawing.Size(512, 70)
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
    Me.lblDescription.Size = New System.Drawing.Size(203, 13)
    Me.lblDescription.TabIndex = 2
    Me.lblDescription.Text = "This is the description of the Wizard Page"
    '
    'WizardContainer
    '
    Me.WizardContainer.Controls.Add(Me.Page_UserAccount_Benutzerdaten)
    Me.WizardContainer.Controls.Add(Me.Page_UserAccount_Fertigstellen)
    Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
    Me.WizardContainer.Name = "WizardContainer"
    Me.WizardContainer.Size = New System.Drawing.Size(512, 245)
    Me.WizardContainer.TabIndex = 1
    '
    'Page_UserAccount_Benutzerdaten
    '
    Me.Page_UserAccount_Benutzerdaten.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_UserAccount_Benutzerdaten.Controls.Add(Me.Panel_UserAccount_Benutzerdaten)
    Me.Page_UserAccount_Benutzerdaten.Description = "This is the description of the Wizard Page"
    Me.Page_UserAccount_Benutzerdaten.FullPage = False
    Me.Page_UserAccount_Benutzerdaten.LayoutName = "Card1"
    Me.Page_UserAccount_Benutzerdaten.Location = New System.Drawing.Point(0, 0)
    Me.Page_UserAccount_Benutzerdaten.Name = "Page_UserAccount_Benutzerdaten"
    Me.Page_UserAccount_Benutzerdaten.NextPage = Nothing
    Me.Page_UserAccount_Benutzerdaten.PreviousPage = Nothing
    Me.Page_UserAccount_Benutzerdaten.Size = New System.Drawing.Size(512, 245)
    Me.Page_UserAccount_Benutzerdaten.TabIndex = 6
    Me.Page_UserAccount_Benutzerdaten.Title = "Page Title"
    '
    'Panel_UserAccount_Benutzerdaten
    '
    Me.Panel_UserAccount_Benutzerdaten.Controls.Add(Me.grp_UserAccount_Benutzerdaten)
    Me.Panel_UserAccount_Benutzerdaten.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel_UserAccount_Benutzerdaten.Location = New System.Drawing.Point(0, 0)
    Me.Panel_UserAccount_Benutzerdaten.Name = "Panel_UserAccount_Benutzerdaten"
    Me.Panel_UserAccount_Benutzerdaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
    Me.Panel_UserAccount_Benutzerdaten.Size = New System.Drawing.Size(512, 245)
    Me.Panel_UserAccount_Benutzerdaten.TabIndex = 9
    '
    'grp_UserAccount_Benutzerdaten
    '
    Me.grp_UserAccount_Benutzerdaten.AllowButtonSpecToolTips = True
    Me.grp_UserAccount_Benutzerdaten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grp_UserAccount_Benutzerdaten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdSetProxy})
    Me.grp_UserAccount_Benutzerdaten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.grp_UserAccount_Benutzerdaten.HeaderVisibleSecondary = False
    Me.grp_UserAccount_Benutzerdaten.Location = New System.Drawing.Point(12, 6)
    Me.grp_UserAccount_Benutzerdaten.Name = "grp_UserAccount_Benutzerdaten"
    '
    'grp_UserAccount_Benutzerdaten.Panel
    '
    Me.grp_UserAccount_Benutzerdaten.Panel.Controls.Add(Me.lblAccountLink)
    Me.grp_UserAccount_Benutzerdaten.Panel.Controls.Add(Me.lblAccountInfo)
    Me.grp_UserAccount_Benutzerdaten.Panel.Controls.Add(Me.txtPassword)
    Me.grp_UserAccount_Benutzerdaten.Panel.Controls.Add(Me.txtUserName)
    Me.grp_UserAccount_Benutzerdaten.Size = New System.Drawing.Size(488, 236)
    Me.grp_UserAccount_Benutzerdaten.TabIndex = 19
    Me.grp_UserAccount_Benutzerdaten.ValuesPrimary.Heading = "Eingabe Ihrer Benutzerinformationen"
    Me.grp_UserAccount_Benutzerdaten.ValuesPrimary.Image = Nothing
    '
    'lblAccountLink
    '
    Me.lblAccountLink.Location = New System.Drawing.Point(14, 175)
    Me.lblAccountLink.Name = "lblAccountLink"
    Me.lblAccountLink.Size = New System.Drawing.Size(189, 20)
    Me.lblAccountLink.TabIndex = 23
    Me.lblAccountLink.Values.Text = "Zum MultiBaseCS-Benutzerkonto"
    '
    'lblAccountInfo
    '
    Me.lblAccountInfo.AutoSize = False
    Me.lblAccountInfo.Location = New System.Drawing.Point(14, 83)
    Me.lblAccountInfo.Name = "lblAccountInfo"
    Me.lblAccountInfo.Size = New System.Drawing.Size(460, 86)
    Me.lblAccountInfo.TabIndex = 22
    Me.lblAccountInfo.Values.Text = resources.GetString("lblAccountInfo.Values.Text")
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
    Me.txtPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Eye
    Me.txtPassword.ButtonImageUser = Nothing
    Me.txtPassword.ButtonTabStop = False
    Me.txtPassword.ButtonToolTip = "Kennwort anzeigen"
    Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtPassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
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
    Me.txtPassword.IsSorted = True
    Me.txtPassword.IsUseAdjustWidthComboBox = True
    Me.txtPassword.Label = "Kennwort"
    Me.txtPassword.LabelWidth = 120
    Me.txtPassword.Location = New System.Drawing.Point(12, 39)
    Me.txtPassword.MaxLength = 0
    Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtPassword.Name = "txtPassword"
    Me.txtPassword.OLEDBConnection = Nothing
    Me.txtPassword.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtPassword.SelectOnFocus = True
    Me.txtPassword.SelectSQL = ""
    Me.txtPassword.Size = New System.Drawing.Size(462, 21)
    Me.txtPassword.TabIndex = 21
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
    'txtUserName
    '
    Me.txtUserName.AccessibleName = "Benutzername"
    Me.txtUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtUserName.AllowedChars = ""
    Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtUserName.BackGroundColor = System.Drawing.Color.Empty
    Me.txtUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtUserName.ButtonImageUser = Nothing
    Me.txtUserName.ButtonTabStop = False
    Me.txtUserName.ButtonToolTip = ""
    Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
    Me.txtUserName.ContextMenuInt = Nothing
    Me.txtUserName.DisplayMember = ""
    Me.txtUserName.DisplayText = ""
    Me.txtUserName.DropDownWidth = 80
    Me.txtUserName.EingabeToolTip = ""
    Me.txtUserName.Einheit = "Label1"
    Me.txtUserName.EinheitWidth = 30
    Me.txtUserName.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtUserName.FileDialog_FilterIndex = 1
    Me.txtUserName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtUserName.FileDialog_ShowNewFolderButton = True
    Me.txtUserName.ForeColor = System.Drawing.Color.Coral
    Me.txtUserName.IsButtonEnabled = True
    Me.txtUserName.IsButtonVisible = False
    Me.txtUserName.IsCheckForDistinctValues = True
    Me.txtUserName.IsCheckForListItems = False
    Me.txtUserName.IsDisableEvents = False
    Me.txtUserName.IsEinheitVisible = False
    Me.txtUserName.IsLabelBold = False
    Me.txtUserName.IsLabelVisible = True
    Me.txtUserName.IsMultiLine = False
    Me.txtUserName.IsReadOnly = False
    Me.txtUserName.IsShowActiveBackColor = False
    Me.txtUserName.IsShowReadOnlyBackColor = True
    Me.txtUserName.IsSorted = True
    Me.txtUserName.IsUseAdjustWidthComboBox = True
    Me.txtUserName.Label = "Benutzername"
    Me.txtUserName.LabelWidth = 120
    Me.txtUserName.Location = New System.Drawing.Point(12, 12)
    Me.txtUserName.MaxLength = 0
    Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtUserName.Name = "txtUserName"
    Me.txtUserName.OLEDBConnection = Nothing
    Me.txtUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtUserName.SelectOnFocus = True
    Me.txtUserName.SelectSQL = ""
    Me.txtUserName.Size = New System.Drawing.Size(462, 21)
    Me.txtUserName.TabIndex = 20
    Me.txtUserName.TagExt = Nothing
    Me.txtUserName.TextActiveBackColor = System.Drawing.Color.White
    Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtUserName.TextBackColor = System.Drawing.Color.White
    Me.txtUserName.TextBorderColor = Nothing
    Me.txtUserName.TextColor = System.Drawing.Color.Black
    Me.txtUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtUserName.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.txtUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtUserName.Value = ""
    Me.txtUserName.ValueMember = ""
    '
    'Page_UserAccount_Fertigstellen
    '
    Me.Page_UserAccount_Fertigstellen.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_UserAccount_Fertigstellen.Controls.Add(Me.Panel_UserAccount_Fertigstellen)
    Me.Page_UserAccount_Fertigstellen.Description = "This is the description of the Wizard Page"
    Me.Page_UserAccount_Fertigstellen.FullPage = False
    Me.Page_UserAccount_Fertigstellen.LayoutName = "Card2"
    Me.Page_UserAccount_Fertigstellen.Location = New System.Drawing.Point(0, 0)
    Me.Page_UserAccount_Fertigstellen.Name = "Page_UserAccount_Fertigstellen"
    Me.Page_UserAccount_Fertigstellen.NextPage = Nothing
    Me.Page_UserAccount_Fertigstellen.PreviousPage = Nothing
    Me.Page_UserAccount_Fertigstellen.Size = New System.Drawing.Size(512, 245)
    Me.Page_UserAccount_Fertigstellen.TabIndex = 7
    Me.Page_UserAccount_Fertigstellen.Title = "Page Title"
    '
    'Panel_UserAccount_Fertigstellen
    '
    Me.Panel_UserAccount_Fertigstellen.Controls.Add(Me.grp_UserAccount_Fertigstellen)
    Me.Panel_UserAccount_Fertigstellen.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel_UserAccount_Fertigstellen.Location = New System.Drawing.Point(0, 0)
    Me.Panel_UserAccount_Fertigstellen.Name = "Panel_UserAccount_Fertigstellen"
    Me.Panel_UserAccount_Fertigstellen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
    Me.Panel_UserAccount_Fertigstellen.Size = New System.Drawing.Size(512, 245)
    Me.Panel_UserAccount_Fertigstellen.TabIndex = 9
    '
    'grp_UserAccount_Fertigstellen
    '
    Me.grp_UserAccount_Fertigstellen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grp_UserAccount_Fertigstellen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.grp_UserAccount_Fertigstellen.HeaderVisibleSecondary = False
    Me.grp_UserAccount_Fertigstellen.Location = New System.Drawing.Point(12, 6)
    Me.grp_UserAccount_Fertigstellen.Name = "grp_UserAccount_Fertigstellen"
    '
    'grp_UserAccount_Fertigstellen.Panel
    '
    Me.grp_UserAccount_Fertigstellen.Panel.Controls.Add(Me.lblFinishUserAccount)
    Me.grp_UserAccount_Fertigstellen.Size = New System.Drawing.Size(488, 236)
    Me.grp_UserAccount_Fertigstellen.TabIndex = 19
    Me.grp_UserAccount_Fertigstellen.ValuesPrimary.Heading = "Aktivierung abgeschlossen"
    Me.grp_UserAccount_Fertigstellen.ValuesPrimary.Image = Nothing
    '
    'lblFinishUserAccount
    '
    Me.lblFinishUserAccount.AutoSize = False
    Me.lblFinishUserAccount.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.lblFinishUserAccount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
    Me.lblFinishUserAccount.Location = New System.Drawing.Point(14, 11)
    Me.lblFinishUserAccount.Name = "lblFinishUserAccount"
    Me.lblFinishUserAccount.Size = New System.Drawing.Size(459, 203)
    Me.lblFinishUserAccount.Text = "KryptonWrapLabel5"
    '
    'cmdSetProxy
    '
    Me.cmdSetProxy.UniqueName = "f5dbe1ffef4c4ee4a1a6d0c39d0ab836"
    '
    'frmAssiLicense
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(512, 356)
    Me.Controls.Add(Me.WizardControl)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAssiLicense"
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
    CType(Me.Page_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_UserAccount_Benutzerdaten.ResumeLayout(False)
    CType(Me.Panel_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel_UserAccount_Benutzerdaten.ResumeLayout(False)
    CType(Me.grp_UserAccount_Benutzerdaten.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grp_UserAccount_Benutzerdaten.Panel.ResumeLayout(False)
    Me.grp_UserAccount_Benutzerdaten.Panel.PerformLayout()
    CType(Me.grp_UserAccount_Benutzerdaten, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grp_UserAccount_Benutzerdaten.ResumeLayout(False)
    CType(Me.Page_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_UserAccount_Fertigstellen.ResumeLayout(False)
    CType(Me.Panel_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel_UserAccount_Fertigstellen.ResumeLayout(False)
    CType(Me.grp_UserAccount_Fertigstellen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grp_UserAccount_Fertigstellen.Panel.ResumeLayout(False)
    CType(Me.grp_UserAccount_Fertigstellen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grp_UserAccount_Fertigstellen.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
  Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
  Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
  Friend WithEvents lblTitle As System.Windows.Forms.Label
  Friend WithEvents lblDescription As System.Windows.Forms.Label
  Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
  Friend WithEvents Page_UserAccount_Benutzerdaten As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Private WithEvents Panel_UserAccount_Benutzerdaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Private WithEvents grp_UserAccount_Benutzerdaten As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
  Friend WithEvents Page_UserAccount_Fertigstellen As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Private WithEvents Panel_UserAccount_Fertigstellen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents grp_UserAccount_Fertigstellen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
  Friend WithEvents txtPassword As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents txtUserName As NORNERIO.Standard.Controls.Eingabe
  Friend WithEvents lblFinishUserAccount As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
  Friend WithEvents lblAccountLink As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
  Friend WithEvents lblAccountInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel  
  Friend WithEvents cmdSetProxy As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

End Class
