<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportOrnitho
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportOrnitho))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Datenquelle = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Datenquelle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Datenquelle = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Login = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Login = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Login = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkStoreLoginData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtPassword = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBenutzername = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Filter_Aenderungsdatum = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Filter_Aenderungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Filter_Aenderungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lblHinweisAenderungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDatumEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Filter_Beobachter = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Filter_Beobachter = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Filter_Beobachter = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lblHinweisBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.Page_NeuOderGeaenderte = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_NeuOderGeaenderte = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_NeuOderGeaenderte = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optNeueUndGeaenderteDatensaetze = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optNeueDatensaetze = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_Finish = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Beobachter = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_Beobachter = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtDescription = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.Panel_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Datenquelle.SuspendLayout()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Datenquelle.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Datenquelle.Panel.SuspendLayout()
        Me.grp_Datenquelle.SuspendLayout()
        CType(Me.Page_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Login.SuspendLayout()
        CType(Me.Panel_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Login.SuspendLayout()
        CType(Me.grp_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Login.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Login.Panel.SuspendLayout()
        Me.grp_Login.SuspendLayout()
        CType(Me.Page_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filter_Aenderungsdatum.SuspendLayout()
        CType(Me.Panel_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Filter_Aenderungsdatum.SuspendLayout()
        CType(Me.grp_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Filter_Aenderungsdatum.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Filter_Aenderungsdatum.Panel.SuspendLayout()
        Me.grp_Filter_Aenderungsdatum.SuspendLayout()
        CType(Me.Page_Filter_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filter_Beobachter.SuspendLayout()
        CType(Me.Panel_Filter_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Filter_Beobachter.SuspendLayout()
        CType(Me.grp_Filter_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Filter_Beobachter.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Filter_Beobachter.Panel.SuspendLayout()
        Me.grp_Filter_Beobachter.SuspendLayout()
        CType(Me.Page_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_NeuOderGeaenderte.SuspendLayout()
        CType(Me.Panel_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_NeuOderGeaenderte.SuspendLayout()
        CType(Me.grp_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_NeuOderGeaenderte.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_NeuOderGeaenderte.Panel.SuspendLayout()
        Me.grp_NeuOderGeaenderte.SuspendLayout()
        CType(Me.Page_Finish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Finish.SuspendLayout()
        CType(Me.Panel_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Beobachter.SuspendLayout()
        CType(Me.grp_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Beobachter.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Beobachter.Panel.SuspendLayout()
        Me.grp_Beobachter.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 330)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 330)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 330)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(404, 330)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 330)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Filter_Aenderungsdatum
        Me.WizardControl.Size = New System.Drawing.Size(484, 358)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Datenquelle, Me.Page_Login, Me.Page_Filter_Aenderungsdatum, Me.Page_Filter_Beobachter, Me.Page_NeuOderGeaenderte, Me.Page_Finish}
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
        Me.WizardContainer.Controls.Add(Me.Page_Datenquelle)
        Me.WizardContainer.Controls.Add(Me.Page_Login)
        Me.WizardContainer.Controls.Add(Me.Page_Filter_Aenderungsdatum)
        Me.WizardContainer.Controls.Add(Me.Page_Filter_Beobachter)
        Me.WizardContainer.Controls.Add(Me.Page_NeuOderGeaenderte)
        Me.WizardContainer.Controls.Add(Me.Page_Finish)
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
        Me.Page_Datenquelle.Controls.Add(Me.Panel_Datenquelle)
        Me.Page_Datenquelle.FinishEnabled = False
        Me.Page_Datenquelle.HelpVisible = False
        Me.Page_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(484, 247)
        Me.Page_Datenquelle.TabIndex = 2
        Me.Page_Datenquelle.ThemesEnabled = True
        '
        'Panel_Datenquelle
        '
        Me.Panel_Datenquelle.Controls.Add(Me.grp_Datenquelle)
        Me.Panel_Datenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Datenquelle.Name = "Panel_Datenquelle"
        Me.Panel_Datenquelle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.Panel_Datenquelle.Size = New System.Drawing.Size(484, 247)
        Me.Panel_Datenquelle.TabIndex = 5
        '
        'grp_Datenquelle
        '
        Me.grp_Datenquelle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Datenquelle.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Datenquelle.HeaderVisibleSecondary = False
        Me.grp_Datenquelle.Location = New System.Drawing.Point(12, 6)
        Me.grp_Datenquelle.Name = "grp_Datenquelle"
        '
        'grp_Datenquelle.Panel
        '
        Me.grp_Datenquelle.Panel.Controls.Add(Me.optDataBase)
        Me.grp_Datenquelle.Panel.Controls.Add(Me.optFilter)
        Me.grp_Datenquelle.Size = New System.Drawing.Size(460, 238)
        Me.grp_Datenquelle.TabIndex = 3
        Me.grp_Datenquelle.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.grp_Datenquelle.ValuesPrimary.Image = Nothing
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
        Me.Page_Login.Controls.Add(Me.Panel_Login)
        Me.Page_Login.FinishEnabled = False
        Me.Page_Login.HelpEnabled = False
        Me.Page_Login.HelpVisible = False
        Me.Page_Login.Location = New System.Drawing.Point(0, 0)
        Me.Page_Login.Name = "Page_Login"
        Me.Page_Login.Size = New System.Drawing.Size(484, 247)
        Me.Page_Login.TabIndex = 0
        '
        'Panel_Login
        '
        Me.Panel_Login.Controls.Add(Me.grp_Login)
        Me.Panel_Login.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Login.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Login.Name = "Panel_Login"
        Me.Panel_Login.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.Panel_Login.Size = New System.Drawing.Size(484, 247)
        Me.Panel_Login.TabIndex = 2
        '
        'grp_Login
        '
        Me.grp_Login.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Login.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Login.HeaderVisibleSecondary = False
        Me.grp_Login.Location = New System.Drawing.Point(12, 6)
        Me.grp_Login.Name = "grp_Login"
        '
        'grp_Login.Panel
        '
        Me.grp_Login.Panel.Controls.Add(Me.chkStoreLoginData)
        Me.grp_Login.Panel.Controls.Add(Me.txtPassword)
        Me.grp_Login.Panel.Controls.Add(Me.txtBenutzername)
        Me.grp_Login.Size = New System.Drawing.Size(460, 238)
        Me.grp_Login.TabIndex = 2
        Me.grp_Login.ValuesPrimary.Heading = "Zugangsdaten zum Portal ornitho.de"
        Me.grp_Login.ValuesPrimary.Image = Nothing
        '
        'chkStoreLoginData
        '
        Me.chkStoreLoginData.Location = New System.Drawing.Point(141, 69)
        Me.chkStoreLoginData.Name = "chkStoreLoginData"
        Me.chkStoreLoginData.Size = New System.Drawing.Size(158, 20)
        Me.chkStoreLoginData.TabIndex = 5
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
        Me.txtPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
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
        Me.txtPassword.LabelWidth = 130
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
        Me.txtBenutzername.AccessibleName = "E-Mail-Adresse"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBenutzername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBenutzername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBenutzername.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBenutzername.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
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
        Me.txtBenutzername.Label = "E-Mail-Adresse"
        Me.txtBenutzername.LabelWidth = 130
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
        'Page_Filter_Aenderungsdatum
        '
        Me.Page_Filter_Aenderungsdatum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Filter_Aenderungsdatum.CancelOverFinish = False
        Me.Page_Filter_Aenderungsdatum.Controls.Add(Me.Panel_Filter_Aenderungsdatum)
        Me.Page_Filter_Aenderungsdatum.FinishEnabled = False
        Me.Page_Filter_Aenderungsdatum.HelpVisible = False
        Me.Page_Filter_Aenderungsdatum.Location = New System.Drawing.Point(0, 0)
        Me.Page_Filter_Aenderungsdatum.Name = "Page_Filter_Aenderungsdatum"
        Me.Page_Filter_Aenderungsdatum.Size = New System.Drawing.Size(484, 247)
        Me.Page_Filter_Aenderungsdatum.TabIndex = 3
        '
        'Panel_Filter_Aenderungsdatum
        '
        Me.Panel_Filter_Aenderungsdatum.Controls.Add(Me.grp_Filter_Aenderungsdatum)
        Me.Panel_Filter_Aenderungsdatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Filter_Aenderungsdatum.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Filter_Aenderungsdatum.Name = "Panel_Filter_Aenderungsdatum"
        Me.Panel_Filter_Aenderungsdatum.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.Panel_Filter_Aenderungsdatum.Size = New System.Drawing.Size(484, 247)
        Me.Panel_Filter_Aenderungsdatum.TabIndex = 3
        '
        'grp_Filter_Aenderungsdatum
        '
        Me.grp_Filter_Aenderungsdatum.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Filter_Aenderungsdatum.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Filter_Aenderungsdatum.HeaderVisibleSecondary = False
        Me.grp_Filter_Aenderungsdatum.Location = New System.Drawing.Point(12, 6)
        Me.grp_Filter_Aenderungsdatum.Name = "grp_Filter_Aenderungsdatum"
        '
        'grp_Filter_Aenderungsdatum.Panel
        '
        Me.grp_Filter_Aenderungsdatum.Panel.Controls.Add(Me.lblHinweisAenderungsdatum)
        Me.grp_Filter_Aenderungsdatum.Panel.Controls.Add(Me.txtDatumEnde)
        Me.grp_Filter_Aenderungsdatum.Panel.Controls.Add(Me.txtDatumStart)
        Me.grp_Filter_Aenderungsdatum.Size = New System.Drawing.Size(460, 238)
        Me.grp_Filter_Aenderungsdatum.TabIndex = 0
        Me.grp_Filter_Aenderungsdatum.ValuesPrimary.Heading = "Export einschränken nach Änderungsdatum"
        Me.grp_Filter_Aenderungsdatum.ValuesPrimary.Image = Nothing
        '
        'lblHinweisAenderungsdatum
        '
        Me.lblHinweisAenderungsdatum.AutoSize = False
        Me.lblHinweisAenderungsdatum.Location = New System.Drawing.Point(8, 109)
        Me.lblHinweisAenderungsdatum.Name = "lblHinweisAenderungsdatum"
        Me.lblHinweisAenderungsdatum.Size = New System.Drawing.Size(447, 103)
        Me.lblHinweisAenderungsdatum.TabIndex = 5
        Me.lblHinweisAenderungsdatum.Values.Text = resources.GetString("lblHinweisAenderungsdatum.Values.Text")
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleName = "bis Änderungsdatum"
        Me.txtDatumEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumEnde.AllowedChars = "0123456789."
        Me.txtDatumEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtDatumEnde.ButtonImageUser = Nothing
        Me.txtDatumEnde.ButtonTabStop = False
        Me.txtDatumEnde.ButtonToolTip = "Datum auswählen..."
        Me.txtDatumEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDatumEnde.ContextMenuInt = Nothing
        Me.txtDatumEnde.DisplayMember = ""
        Me.txtDatumEnde.DisplayText = ""
        Me.txtDatumEnde.DropDownWidth = 80
        Me.txtDatumEnde.EingabeToolTip = ""
        Me.txtDatumEnde.Einheit = "Label1"
        Me.txtDatumEnde.EinheitWidth = 30
        Me.txtDatumEnde.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumEnde.FileDialog_FilterIndex = 1
        Me.txtDatumEnde.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumEnde.FileDialog_ShowNewFolderButton = True
        Me.txtDatumEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumEnde.IsButtonEnabled = True
        Me.txtDatumEnde.IsButtonVisible = True
        Me.txtDatumEnde.IsCheckForDistinctValues = True
        Me.txtDatumEnde.IsCheckForListItems = False
        Me.txtDatumEnde.IsDisableEvents = False
        Me.txtDatumEnde.IsEinheitVisible = False
        Me.txtDatumEnde.IsLabelBold = False
        Me.txtDatumEnde.IsLabelVisible = True
        Me.txtDatumEnde.IsMultiLine = False
        Me.txtDatumEnde.IsReadOnly = False
        Me.txtDatumEnde.IsShowActiveBackColor = False
        Me.txtDatumEnde.IsShowReadOnlyBackColor = True
        Me.txtDatumEnde.IsSorted = True
        Me.txtDatumEnde.IsUseAdjustWidthComboBox = True
        Me.txtDatumEnde.Label = "bis Änderungsdatum"
        Me.txtDatumEnde.LabelWidth = 130
        Me.txtDatumEnde.Location = New System.Drawing.Point(11, 42)
        Me.txtDatumEnde.MaxLength = 10
        Me.txtDatumEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.OLEDBConnection = Nothing
        Me.txtDatumEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumEnde.SelectOnFocus = True
        Me.txtDatumEnde.SelectSQL = ""
        Me.txtDatumEnde.Size = New System.Drawing.Size(431, 21)
        Me.txtDatumEnde.TabIndex = 1
        Me.txtDatumEnde.TagExt = Nothing
        Me.txtDatumEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumEnde.TextBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextBorderColor = Nothing
        Me.txtDatumEnde.TextColor = System.Drawing.Color.Black
        Me.txtDatumEnde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumEnde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumEnde.Value = ""
        Me.txtDatumEnde.ValueMember = ""
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleName = "ab Änderungsdatum"
        Me.txtDatumStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumStart.AllowedChars = "0123456789."
        Me.txtDatumStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtDatumStart.ButtonImageUser = Nothing
        Me.txtDatumStart.ButtonTabStop = False
        Me.txtDatumStart.ButtonToolTip = "Datum auswählen..."
        Me.txtDatumStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDatumStart.ContextMenuInt = Nothing
        Me.txtDatumStart.DisplayMember = ""
        Me.txtDatumStart.DisplayText = ""
        Me.txtDatumStart.DropDownWidth = 80
        Me.txtDatumStart.EingabeToolTip = ""
        Me.txtDatumStart.Einheit = "Label1"
        Me.txtDatumStart.EinheitWidth = 30
        Me.txtDatumStart.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumStart.FileDialog_FilterIndex = 1
        Me.txtDatumStart.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumStart.FileDialog_ShowNewFolderButton = True
        Me.txtDatumStart.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumStart.IsButtonEnabled = True
        Me.txtDatumStart.IsButtonVisible = True
        Me.txtDatumStart.IsCheckForDistinctValues = True
        Me.txtDatumStart.IsCheckForListItems = False
        Me.txtDatumStart.IsDisableEvents = False
        Me.txtDatumStart.IsEinheitVisible = False
        Me.txtDatumStart.IsLabelBold = False
        Me.txtDatumStart.IsLabelVisible = True
        Me.txtDatumStart.IsMultiLine = False
        Me.txtDatumStart.IsReadOnly = False
        Me.txtDatumStart.IsShowActiveBackColor = False
        Me.txtDatumStart.IsShowReadOnlyBackColor = True
        Me.txtDatumStart.IsSorted = True
        Me.txtDatumStart.IsUseAdjustWidthComboBox = True
        Me.txtDatumStart.Label = "ab Änderungsdatum"
        Me.txtDatumStart.LabelWidth = 130
        Me.txtDatumStart.Location = New System.Drawing.Point(11, 15)
        Me.txtDatumStart.MaxLength = 10
        Me.txtDatumStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.OLEDBConnection = Nothing
        Me.txtDatumStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumStart.SelectOnFocus = True
        Me.txtDatumStart.SelectSQL = ""
        Me.txtDatumStart.Size = New System.Drawing.Size(431, 21)
        Me.txtDatumStart.TabIndex = 0
        Me.txtDatumStart.TagExt = Nothing
        Me.txtDatumStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumStart.TextBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextBorderColor = Nothing
        Me.txtDatumStart.TextColor = System.Drawing.Color.Black
        Me.txtDatumStart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumStart.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumStart.Value = ""
        Me.txtDatumStart.ValueMember = ""
        '
        'Page_Filter_Beobachter
        '
        Me.Page_Filter_Beobachter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Filter_Beobachter.CancelOverFinish = False
        Me.Page_Filter_Beobachter.Controls.Add(Me.Panel_Filter_Beobachter)
        Me.Page_Filter_Beobachter.FinishEnabled = False
        Me.Page_Filter_Beobachter.HelpVisible = False
        Me.Page_Filter_Beobachter.Location = New System.Drawing.Point(0, 0)
        Me.Page_Filter_Beobachter.Name = "Page_Filter_Beobachter"
        Me.Page_Filter_Beobachter.Size = New System.Drawing.Size(484, 247)
        Me.Page_Filter_Beobachter.TabIndex = 4
        '
        'Panel_Filter_Beobachter
        '
        Me.Panel_Filter_Beobachter.Controls.Add(Me.grp_Filter_Beobachter)
        Me.Panel_Filter_Beobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Filter_Beobachter.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Filter_Beobachter.Name = "Panel_Filter_Beobachter"
        Me.Panel_Filter_Beobachter.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.Panel_Filter_Beobachter.Size = New System.Drawing.Size(484, 247)
        Me.Panel_Filter_Beobachter.TabIndex = 4
        '
        'grp_Filter_Beobachter
        '
        Me.grp_Filter_Beobachter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Filter_Beobachter.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Filter_Beobachter.HeaderVisibleSecondary = False
        Me.grp_Filter_Beobachter.Location = New System.Drawing.Point(12, 6)
        Me.grp_Filter_Beobachter.Name = "grp_Filter_Beobachter"
        '
        'grp_Filter_Beobachter.Panel
        '
        Me.grp_Filter_Beobachter.Panel.Controls.Add(Me.lblHinweisBeobachter)
        Me.grp_Filter_Beobachter.Panel.Controls.Add(Me.txtBeobachter)
        Me.grp_Filter_Beobachter.Size = New System.Drawing.Size(460, 238)
        Me.grp_Filter_Beobachter.TabIndex = 0
        Me.grp_Filter_Beobachter.ValuesPrimary.Heading = "Export einschränken nach Beobachter"
        Me.grp_Filter_Beobachter.ValuesPrimary.Image = Nothing
        '
        'lblHinweisBeobachter
        '
        Me.lblHinweisBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweisBeobachter.AutoSize = False
        Me.lblHinweisBeobachter.Location = New System.Drawing.Point(8, 125)
        Me.lblHinweisBeobachter.Name = "lblHinweisBeobachter"
        Me.lblHinweisBeobachter.Size = New System.Drawing.Size(447, 87)
        Me.lblHinweisBeobachter.TabIndex = 4
        Me.lblHinweisBeobachter.Values.Text = resources.GetString("lblHinweisBeobachter.Values.Text")
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.DataFilter = ""
        Me.txtBeobachter.DataTable = Nothing
        Me.txtBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.ExcludeSearchColumns = CType(resources.GetObject("txtBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.InfoText = ""
        Me.txtBeobachter.IsButtonEnabled = True
        Me.txtBeobachter.IsClosePopupIfNone = True
        Me.txtBeobachter.IsLabelBold = False
        Me.txtBeobachter.IsLabelVisible = True
        Me.txtBeobachter.IsOpenPopupIfNone = True
        Me.txtBeobachter.IsReadOnly = False
        Me.txtBeobachter.IsResetTextOnValidate = True
        Me.txtBeobachter.IsShowActiveBackColor = False
        Me.txtBeobachter.IsShowAllIfNone = True
        Me.txtBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.txtBeobachter.IsShowInfoTextTooltip = False
        Me.txtBeobachter.IsShowListToolTips = True
        Me.txtBeobachter.IsShowReadOnlyBackColor = True
        Me.txtBeobachter.IsSorted = True
        Me.txtBeobachter.Label = "Beobachter"
        Me.txtBeobachter.LabelWidth = 130
        Me.txtBeobachter.ListTimerInterval = 200
        Me.txtBeobachter.ListToolTipsDelay = 1000
        Me.txtBeobachter.ListToolTipsPositionDelta_X = 10
        Me.txtBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.txtBeobachter.Location = New System.Drawing.Point(11, 15)
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OnlySearchColumns = CType(resources.GetObject("txtBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.OwnerForm = Nothing
        Me.txtBeobachter.PopupMinimumWidth = 300
        Me.txtBeobachter.SearchInText = True
        Me.txtBeobachter.SearchInValueMember = True
        Me.txtBeobachter.SearchOnlyDisplayMember = False
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.Size = New System.Drawing.Size(431, 24)
        Me.txtBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeobachter.SortedColumn = ""
        Me.txtBeobachter.TabIndex = 3
        Me.txtBeobachter.TagExt = Nothing
        Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBorderColor = Nothing
        Me.txtBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeobachter.Ticks = CType(0, Long)
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        Me.txtBeobachter.VisibleColumns = CType(resources.GetObject("txtBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.WatermarkText = ""
        '
        'Page_NeuOderGeaenderte
        '
        Me.Page_NeuOderGeaenderte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_NeuOderGeaenderte.CancelOverFinish = False
        Me.Page_NeuOderGeaenderte.Controls.Add(Me.Panel_NeuOderGeaenderte)
        Me.Page_NeuOderGeaenderte.FinishEnabled = False
        Me.Page_NeuOderGeaenderte.HelpVisible = False
        Me.Page_NeuOderGeaenderte.Location = New System.Drawing.Point(0, 0)
        Me.Page_NeuOderGeaenderte.Name = "Page_NeuOderGeaenderte"
        Me.Page_NeuOderGeaenderte.Size = New System.Drawing.Size(484, 247)
        Me.Page_NeuOderGeaenderte.TabIndex = 6
        '
        'Panel_NeuOderGeaenderte
        '
        Me.Panel_NeuOderGeaenderte.Controls.Add(Me.grp_NeuOderGeaenderte)
        Me.Panel_NeuOderGeaenderte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_NeuOderGeaenderte.Location = New System.Drawing.Point(0, 0)
        Me.Panel_NeuOderGeaenderte.Name = "Panel_NeuOderGeaenderte"
        Me.Panel_NeuOderGeaenderte.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.Panel_NeuOderGeaenderte.Size = New System.Drawing.Size(484, 247)
        Me.Panel_NeuOderGeaenderte.TabIndex = 4
        '
        'grp_NeuOderGeaenderte
        '
        Me.grp_NeuOderGeaenderte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_NeuOderGeaenderte.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_NeuOderGeaenderte.HeaderVisibleSecondary = False
        Me.grp_NeuOderGeaenderte.Location = New System.Drawing.Point(12, 6)
        Me.grp_NeuOderGeaenderte.Name = "grp_NeuOderGeaenderte"
        '
        'grp_NeuOderGeaenderte.Panel
        '
        Me.grp_NeuOderGeaenderte.Panel.Controls.Add(Me.optNeueUndGeaenderteDatensaetze)
        Me.grp_NeuOderGeaenderte.Panel.Controls.Add(Me.optNeueDatensaetze)
        Me.grp_NeuOderGeaenderte.Size = New System.Drawing.Size(460, 238)
        Me.grp_NeuOderGeaenderte.TabIndex = 2
        Me.grp_NeuOderGeaenderte.ValuesPrimary.Heading = "Neue oder neue und geänderte Datensätze exportieren"
        Me.grp_NeuOderGeaenderte.ValuesPrimary.Image = Nothing
        '
        'optNeueUndGeaenderteDatensaetze
        '
        Me.optNeueUndGeaenderteDatensaetze.Location = New System.Drawing.Point(11, 34)
        Me.optNeueUndGeaenderteDatensaetze.Name = "optNeueUndGeaenderteDatensaetze"
        Me.optNeueUndGeaenderteDatensaetze.Size = New System.Drawing.Size(197, 20)
        Me.optNeueUndGeaenderteDatensaetze.TabIndex = 4
        Me.optNeueUndGeaenderteDatensaetze.Values.Text = "neue und geänderte Datensätze"
        '
        'optNeueDatensaetze
        '
        Me.optNeueDatensaetze.Checked = True
        Me.optNeueDatensaetze.Location = New System.Drawing.Point(11, 8)
        Me.optNeueDatensaetze.Name = "optNeueDatensaetze"
        Me.optNeueDatensaetze.Size = New System.Drawing.Size(135, 20)
        Me.optNeueDatensaetze.TabIndex = 3
        Me.optNeueDatensaetze.Values.Text = "nur neue Datensätze"
        '
        'Page_Finish
        '
        Me.Page_Finish.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Finish.CancelOverFinish = False
        Me.Page_Finish.Controls.Add(Me.Panel_Beobachter)
        Me.Page_Finish.HelpVisible = False
        Me.Page_Finish.Location = New System.Drawing.Point(0, 0)
        Me.Page_Finish.Name = "Page_Finish"
        Me.Page_Finish.NextEnabled = False
        Me.Page_Finish.Size = New System.Drawing.Size(484, 247)
        Me.Page_Finish.TabIndex = 4
        '
        'Panel_Beobachter
        '
        Me.Panel_Beobachter.Controls.Add(Me.grp_Beobachter)
        Me.Panel_Beobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Beobachter.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Beobachter.Name = "Panel_Beobachter"
        Me.Panel_Beobachter.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.Panel_Beobachter.Size = New System.Drawing.Size(484, 247)
        Me.Panel_Beobachter.TabIndex = 3
        '
        'grp_Beobachter
        '
        Me.grp_Beobachter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Beobachter.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Beobachter.HeaderVisibleSecondary = False
        Me.grp_Beobachter.Location = New System.Drawing.Point(12, 6)
        Me.grp_Beobachter.Name = "grp_Beobachter"
        '
        'grp_Beobachter.Panel
        '
        Me.grp_Beobachter.Panel.Controls.Add(Me.txtDescription)
        Me.grp_Beobachter.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.grp_Beobachter.Size = New System.Drawing.Size(460, 238)
        Me.grp_Beobachter.TabIndex = 2
        Me.grp_Beobachter.ValuesPrimary.Heading = "Hinweise für den Export zum Portal ornitho.de"
        Me.grp_Beobachter.ValuesPrimary.Image = Nothing
        '
        'txtDescription
        '
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Location = New System.Drawing.Point(5, 5)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(448, 205)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.Text = "KryptonRichTextBox1"
        '
        'frmAssiExportOrnitho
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
        Me.Name = "frmAssiExportOrnitho"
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
        CType(Me.Panel_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Datenquelle.ResumeLayout(False)
        CType(Me.grp_Datenquelle.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datenquelle.Panel.ResumeLayout(False)
        Me.grp_Datenquelle.Panel.PerformLayout()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Datenquelle.ResumeLayout(False)
        CType(Me.Page_Login, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Login.ResumeLayout(False)
        CType(Me.Panel_Login, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Login.ResumeLayout(False)
        CType(Me.grp_Login.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Login.Panel.ResumeLayout(False)
        Me.grp_Login.Panel.PerformLayout()
        CType(Me.grp_Login, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Login.ResumeLayout(False)
        CType(Me.Page_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filter_Aenderungsdatum.ResumeLayout(False)
        CType(Me.Panel_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Filter_Aenderungsdatum.ResumeLayout(False)
        CType(Me.grp_Filter_Aenderungsdatum.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Filter_Aenderungsdatum.Panel.ResumeLayout(False)
        CType(Me.grp_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Filter_Aenderungsdatum.ResumeLayout(False)
        CType(Me.Page_Filter_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filter_Beobachter.ResumeLayout(False)
        CType(Me.Panel_Filter_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Filter_Beobachter.ResumeLayout(False)
        CType(Me.grp_Filter_Beobachter.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Filter_Beobachter.Panel.ResumeLayout(False)
        CType(Me.grp_Filter_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Filter_Beobachter.ResumeLayout(False)
        CType(Me.Page_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_NeuOderGeaenderte.ResumeLayout(False)
        CType(Me.Panel_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_NeuOderGeaenderte.ResumeLayout(False)
        CType(Me.grp_NeuOderGeaenderte.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_NeuOderGeaenderte.Panel.ResumeLayout(False)
        Me.grp_NeuOderGeaenderte.Panel.PerformLayout()
        CType(Me.grp_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_NeuOderGeaenderte.ResumeLayout(False)
        CType(Me.Page_Finish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Finish.ResumeLayout(False)
        CType(Me.Panel_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Beobachter.ResumeLayout(False)
        CType(Me.grp_Beobachter.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Beobachter.Panel.ResumeLayout(False)
        CType(Me.grp_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Beobachter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblDescription As Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Login As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents grp_Login As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Panel_Login As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_Datenquelle As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_Datenquelle As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Datenquelle As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtBenutzername As Standard.Controls.Eingabe
    Friend WithEvents txtPassword As Standard.Controls.Eingabe
    Friend WithEvents Page_Filter_Aenderungsdatum As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Finish As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_Filter_Aenderungsdatum As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Filter_Aenderungsdatum As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Panel_Beobachter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Beobachter As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtDatumEnde As Standard.Controls.Eingabe
    Friend WithEvents txtDatumStart As Standard.Controls.Eingabe
    Friend WithEvents Page_NeuOderGeaenderte As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_NeuOderGeaenderte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_NeuOderGeaenderte As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optNeueUndGeaenderteDatensaetze As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optNeueDatensaetze As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtDescription As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox

    Friend WithEvents chkStoreLoginData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Page_Filter_Beobachter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_Filter_Beobachter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents grp_Filter_Beobachter As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtBeobachter As Standard.Controls.FilterTextBox
    Friend WithEvents lblHinweisBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblHinweisAenderungsdatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
