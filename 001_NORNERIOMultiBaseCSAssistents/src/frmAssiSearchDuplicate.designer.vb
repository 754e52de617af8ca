<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiSearchDuplicate
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.Page_Duplikatsuche = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grpOptionen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboRoundCoords = New Standard.Controls.Eingabe()
        Me.grpSQL = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtSQL = New Standard.Controls.Eingabe()
        Me.grpFeldauswahl = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMonat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDatum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBiotop = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRegion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkToleranz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkRaster = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMTBQ = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMTB = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkKoordinaten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkArt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEinheit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAnzahl_Max = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAnzahl_Min = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerhalten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkQuelle = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkJahr = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Duplikatsuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Duplikatsuche.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptionen.Panel.SuspendLayout()
        Me.grpOptionen.SuspendLayout()
        CType(Me.grpSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSQL.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSQL.Panel.SuspendLayout()
        Me.grpSQL.SuspendLayout()
        CType(Me.grpFeldauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFeldauswahl.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFeldauswahl.Panel.SuspendLayout()
        Me.grpFeldauswahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(407, 549)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.BackButton.Visible = False
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(327, 549)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(407, 549)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        '
        '
        '
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(487, 549)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(407, 549)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.NextButton.Visible = False
        Me.WizardControl.SelectedWizardPage = Me.Page_Duplikatsuche
        Me.WizardControl.Size = New System.Drawing.Size(567, 577)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Duplikatsuche}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(496, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(567, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(208, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "This is the title of the Wizard Page."
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(395, 26)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Duplikatsuche)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(567, 466)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Duplikatsuche
        '
        Me.Page_Duplikatsuche.BackEnabled = False
        Me.Page_Duplikatsuche.BackVisible = False
        Me.Page_Duplikatsuche.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Duplikatsuche.CancelOverFinish = False
        Me.Page_Duplikatsuche.Controls.Add(Me.KryptonPanel1)
        Me.Page_Duplikatsuche.Location = New System.Drawing.Point(0, 0)
        Me.Page_Duplikatsuche.Name = "Page_Duplikatsuche"
        Me.Page_Duplikatsuche.NextEnabled = False
        Me.Page_Duplikatsuche.NextVisible = False
        Me.Page_Duplikatsuche.Size = New System.Drawing.Size(567, 466)
        Me.Page_Duplikatsuche.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.grpOptionen)
        Me.KryptonPanel1.Controls.Add(Me.grpSQL)
        Me.KryptonPanel1.Controls.Add(Me.grpFeldauswahl)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(567, 466)
        Me.KryptonPanel1.TabIndex = 3
        '
        'grpOptionen
        '
        Me.grpOptionen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOptionen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpOptionen.HeaderVisibleSecondary = False
        Me.grpOptionen.Location = New System.Drawing.Point(12, 399)
        Me.grpOptionen.Name = "grpOptionen"
        '
        'grpOptionen.Panel
        '
        Me.grpOptionen.Panel.Controls.Add(Me.cboRoundCoords)
        Me.grpOptionen.Size = New System.Drawing.Size(543, 64)
        Me.grpOptionen.TabIndex = 5
        Me.grpOptionen.ValuesPrimary.Heading = "Weitere Optionen"
        Me.grpOptionen.ValuesPrimary.Image = Nothing
        '
        'cboRoundCoords
        '
        Me.cboRoundCoords.AccessibleName = "Koordinaten runden"
        Me.cboRoundCoords.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRoundCoords.AllowedChars = ""
        Me.cboRoundCoords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRoundCoords.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRoundCoords.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRoundCoords.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRoundCoords.ButtonImage = CType(0, Standard.Controls.Eingabe.eButtonImage)
        Me.cboRoundCoords.ButtonImageUser = Nothing
        Me.cboRoundCoords.ButtonTabStop = False
        Me.cboRoundCoords.ButtonToolTip = ""
        Me.cboRoundCoords.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRoundCoords.CheckListItemsMode = CType(1, Standard.Controls.Eingabe.eCheckListItemsMode)
        Me.cboRoundCoords.ContextMenuInt = Nothing
        Me.cboRoundCoords.DisplayMember = ""
        Me.cboRoundCoords.DisplayText = ""
        Me.cboRoundCoords.DropDownWidth = 80
        Me.cboRoundCoords.EingabeToolTip = ""
        Me.cboRoundCoords.Einheit = "Label1"
        Me.cboRoundCoords.EinheitWidth = 30
        Me.cboRoundCoords.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboRoundCoords.FileDialog_FilterIndex = 1
        Me.cboRoundCoords.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboRoundCoords.FileDialog_ShowNewFolderButton = True
        Me.cboRoundCoords.ForeColor = System.Drawing.Color.Coral
        Me.cboRoundCoords.IsButtonEnabled = True
        Me.cboRoundCoords.IsButtonVisible = False
        Me.cboRoundCoords.IsCheckForDistinctValues = True
        Me.cboRoundCoords.IsCheckForListItems = False
        Me.cboRoundCoords.IsDisableEvents = False
        Me.cboRoundCoords.IsEinheitVisible = False
        Me.cboRoundCoords.IsLabelBold = False
        Me.cboRoundCoords.IsLabelVisible = True
        Me.cboRoundCoords.IsMultiLine = False
        Me.cboRoundCoords.IsReadOnly = False
        Me.cboRoundCoords.IsShowActiveBackColor = False
        Me.cboRoundCoords.IsShowReadOnlyBackColor = True
        Me.cboRoundCoords.IsSorted = True
        Me.cboRoundCoords.IsUseAdjustWidthComboBox = True
        Me.cboRoundCoords.Label = "Koordinaten runden"
        Me.cboRoundCoords.LabelWidth = 200
        Me.cboRoundCoords.Location = New System.Drawing.Point(12, 10)
        Me.cboRoundCoords.Margin = New System.Windows.Forms.Padding(0)
        Me.cboRoundCoords.MaxLength = 0
        Me.cboRoundCoords.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRoundCoords.Name = "cboRoundCoords"
        Me.cboRoundCoords.OLEDBConnection = Nothing
        Me.cboRoundCoords.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRoundCoords.SelectOnFocus = True
        Me.cboRoundCoords.SelectSQL = ""
        Me.cboRoundCoords.Size = New System.Drawing.Size(513, 21)
        Me.cboRoundCoords.TabIndex = 1
        Me.cboRoundCoords.TagExt = Nothing
        Me.cboRoundCoords.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRoundCoords.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRoundCoords.TextBackColor = System.Drawing.Color.White
        Me.cboRoundCoords.TextBorderColor = Nothing
        Me.cboRoundCoords.TextColor = System.Drawing.Color.Black
        Me.cboRoundCoords.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboRoundCoords.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboRoundCoords.Type = CType(3, Standard.Controls.Eingabe.eType)
        Me.cboRoundCoords.Value = ""
        Me.cboRoundCoords.ValueMember = ""
        '
        'grpSQL
        '
        Me.grpSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSQL.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpSQL.HeaderVisibleSecondary = False
        Me.grpSQL.Location = New System.Drawing.Point(12, 223)
        Me.grpSQL.Name = "grpSQL"
        '
        'grpSQL.Panel
        '
        Me.grpSQL.Panel.Controls.Add(Me.txtSQL)
        Me.grpSQL.Size = New System.Drawing.Size(543, 170)
        Me.grpSQL.TabIndex = 4
        Me.grpSQL.ValuesPrimary.Heading = "Benutzerdefinierter SQL-Filter (optional)"
        Me.grpSQL.ValuesPrimary.Image = Nothing
        '
        'txtSQL
        '
        Me.txtSQL.AccessibleName = "Label1"
        Me.txtSQL.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSQL.AllowedChars = ""
        Me.txtSQL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSQL.AutoScroll = True
        Me.txtSQL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSQL.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSQL.ButtonImage = CType(0, Standard.Controls.Eingabe.eButtonImage)
        Me.txtSQL.ButtonImageUser = Nothing
        Me.txtSQL.ButtonTabStop = False
        Me.txtSQL.ButtonToolTip = ""
        Me.txtSQL.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSQL.CheckListItemsMode = CType(1, Standard.Controls.Eingabe.eCheckListItemsMode)
        Me.txtSQL.ContextMenuInt = Nothing
        Me.txtSQL.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtSQL.DisplayMember = ""
        Me.txtSQL.DisplayText = ""
        Me.txtSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSQL.DropDownWidth = 80
        Me.txtSQL.EingabeToolTip = ""
        Me.txtSQL.Einheit = "Label1"
        Me.txtSQL.EinheitWidth = 30
        Me.txtSQL.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSQL.FileDialog_FilterIndex = 1
        Me.txtSQL.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSQL.FileDialog_ShowNewFolderButton = True
        Me.txtSQL.ForeColor = System.Drawing.Color.Coral
        Me.txtSQL.IsButtonEnabled = False
        Me.txtSQL.IsButtonVisible = False
        Me.txtSQL.IsCheckForDistinctValues = False
        Me.txtSQL.IsCheckForListItems = False
        Me.txtSQL.IsDisableEvents = False
        Me.txtSQL.IsEinheitVisible = False
        Me.txtSQL.IsLabelBold = False
        Me.txtSQL.IsLabelVisible = False
        Me.txtSQL.IsMultiLine = True
        Me.txtSQL.IsReadOnly = False
        Me.txtSQL.IsShowActiveBackColor = False
        Me.txtSQL.IsShowReadOnlyBackColor = True
        Me.txtSQL.IsSorted = True
        Me.txtSQL.IsUseAdjustWidthComboBox = True
        Me.txtSQL.Label = "Label1"
        Me.txtSQL.LabelWidth = 120
        Me.txtSQL.Location = New System.Drawing.Point(0, 0)
        Me.txtSQL.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSQL.MaxLength = 32767
        Me.txtSQL.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.OLEDBConnection = Nothing
        Me.txtSQL.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSQL.SelectOnFocus = True
        Me.txtSQL.SelectSQL = ""
        Me.txtSQL.Size = New System.Drawing.Size(541, 147)
        Me.txtSQL.TabIndex = 2
        Me.txtSQL.TagExt = Nothing
        Me.txtSQL.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSQL.TextBackColor = System.Drawing.Color.White
        Me.txtSQL.TextBorderColor = Nothing
        Me.txtSQL.TextColor = System.Drawing.Color.Black
        Me.txtSQL.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSQL.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSQL.Type = CType(1, Standard.Controls.Eingabe.eType)
        Me.txtSQL.Value = ""
        Me.txtSQL.ValueMember = ""
        '
        'grpFeldauswahl
        '
        Me.grpFeldauswahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFeldauswahl.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grpFeldauswahl.HeaderVisibleSecondary = False
        Me.grpFeldauswahl.Location = New System.Drawing.Point(12, 6)
        Me.grpFeldauswahl.Name = "grpFeldauswahl"
        '
        'grpFeldauswahl.Panel
        '
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkBemerkung)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkMonat)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkDatum)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkRingnummer)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkBiotop)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkRegion)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkToleranz)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkRaster)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkMTBQ)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkMTB)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkKoordinaten)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkOrtsbezeichnung)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkArt)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkEinheit)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkAnzahl_Max)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkAnzahl_Min)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkReproduktion)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkVerhalten)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkNachweistyp)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkQuelle)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkHerkunft)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkSammlung)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkBestimmer)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkBeobachter)
        Me.grpFeldauswahl.Panel.Controls.Add(Me.chkJahr)
        Me.grpFeldauswahl.Size = New System.Drawing.Size(543, 211)
        Me.grpFeldauswahl.TabIndex = 3
        Me.grpFeldauswahl.ValuesPrimary.Heading = "Feldauswahl"
        Me.grpFeldauswahl.ValuesPrimary.Image = Nothing
        '
        'chkBemerkung
        '
        Me.chkBemerkung.Checked = True
        Me.chkBemerkung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBemerkung.Location = New System.Drawing.Point(431, 81)
        Me.chkBemerkung.Name = "chkBemerkung"
        Me.chkBemerkung.Size = New System.Drawing.Size(86, 20)
        Me.chkBemerkung.TabIndex = 41
        Me.chkBemerkung.Tag = "Bemerkung"
        Me.chkBemerkung.Values.Text = "Bemerkung"
        '
        'chkMonat
        '
        Me.chkMonat.Checked = True
        Me.chkMonat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMonat.Location = New System.Drawing.Point(151, 107)
        Me.chkMonat.Name = "chkMonat"
        Me.chkMonat.Size = New System.Drawing.Size(59, 20)
        Me.chkMonat.TabIndex = 28
        Me.chkMonat.Tag = "Monat"
        Me.chkMonat.Values.Text = "Monat"
        '
        'chkDatum
        '
        Me.chkDatum.Checked = True
        Me.chkDatum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDatum.Location = New System.Drawing.Point(151, 81)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Size = New System.Drawing.Size(60, 20)
        Me.chkDatum.TabIndex = 27
        Me.chkDatum.Tag = "Datum"
        Me.chkDatum.Values.Text = "Datum"
        '
        'chkRingnummer
        '
        Me.chkRingnummer.Checked = True
        Me.chkRingnummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRingnummer.Location = New System.Drawing.Point(151, 55)
        Me.chkRingnummer.Name = "chkRingnummer"
        Me.chkRingnummer.Size = New System.Drawing.Size(94, 20)
        Me.chkRingnummer.TabIndex = 26
        Me.chkRingnummer.Tag = "Ringnummer"
        Me.chkRingnummer.Values.Text = "Ringnummer"
        '
        'chkBiotop
        '
        Me.chkBiotop.Checked = True
        Me.chkBiotop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBiotop.Location = New System.Drawing.Point(151, 29)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Size = New System.Drawing.Size(60, 20)
        Me.chkBiotop.TabIndex = 25
        Me.chkBiotop.Tag = "Biotop"
        Me.chkBiotop.Values.Text = "Biotop"
        '
        'chkRegion
        '
        Me.chkRegion.Checked = True
        Me.chkRegion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRegion.Location = New System.Drawing.Point(151, 3)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Size = New System.Drawing.Size(62, 20)
        Me.chkRegion.TabIndex = 24
        Me.chkRegion.Tag = "Region"
        Me.chkRegion.Values.Text = "Region"
        '
        'chkToleranz
        '
        Me.chkToleranz.Checked = True
        Me.chkToleranz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkToleranz.Location = New System.Drawing.Point(11, 159)
        Me.chkToleranz.Name = "chkToleranz"
        Me.chkToleranz.Size = New System.Drawing.Size(70, 20)
        Me.chkToleranz.TabIndex = 23
        Me.chkToleranz.Tag = "ID_Toleranz"
        Me.chkToleranz.Values.Text = "Toleranz"
        '
        'chkRaster
        '
        Me.chkRaster.Checked = True
        Me.chkRaster.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRaster.Location = New System.Drawing.Point(11, 133)
        Me.chkRaster.Name = "chkRaster"
        Me.chkRaster.Size = New System.Drawing.Size(57, 20)
        Me.chkRaster.TabIndex = 22
        Me.chkRaster.Tag = "Raster"
        Me.chkRaster.Values.Text = "Raster"
        '
        'chkMTBQ
        '
        Me.chkMTBQ.Checked = True
        Me.chkMTBQ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMTBQ.Location = New System.Drawing.Point(11, 107)
        Me.chkMTBQ.Name = "chkMTBQ"
        Me.chkMTBQ.Size = New System.Drawing.Size(75, 20)
        Me.chkMTBQ.TabIndex = 21
        Me.chkMTBQ.Tag = "MTBQ"
        Me.chkMTBQ.Values.Text = "Quadrant"
        '
        'chkMTB
        '
        Me.chkMTB.Checked = True
        Me.chkMTB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMTB.Location = New System.Drawing.Point(11, 81)
        Me.chkMTB.Name = "chkMTB"
        Me.chkMTB.Size = New System.Drawing.Size(48, 20)
        Me.chkMTB.TabIndex = 20
        Me.chkMTB.Tag = "MTB"
        Me.chkMTB.Values.Text = "MTB"
        '
        'chkKoordinaten
        '
        Me.chkKoordinaten.Checked = True
        Me.chkKoordinaten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKoordinaten.Location = New System.Drawing.Point(11, 55)
        Me.chkKoordinaten.Name = "chkKoordinaten"
        Me.chkKoordinaten.Size = New System.Drawing.Size(91, 20)
        Me.chkKoordinaten.TabIndex = 19
        Me.chkKoordinaten.Tag = "Koordinaten"
        Me.chkKoordinaten.Values.Text = "Koordinaten"
        '
        'chkOrtsbezeichnung
        '
        Me.chkOrtsbezeichnung.Checked = True
        Me.chkOrtsbezeichnung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOrtsbezeichnung.Location = New System.Drawing.Point(11, 29)
        Me.chkOrtsbezeichnung.Name = "chkOrtsbezeichnung"
        Me.chkOrtsbezeichnung.Size = New System.Drawing.Size(116, 20)
        Me.chkOrtsbezeichnung.TabIndex = 18
        Me.chkOrtsbezeichnung.Tag = "Ortsbezeichnung"
        Me.chkOrtsbezeichnung.Values.Text = "Ortsbezeichnung"
        '
        'chkArt
        '
        Me.chkArt.Checked = True
        Me.chkArt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkArt.Location = New System.Drawing.Point(11, 3)
        Me.chkArt.Name = "chkArt"
        Me.chkArt.Size = New System.Drawing.Size(40, 20)
        Me.chkArt.TabIndex = 17
        Me.chkArt.Tag = "ID_Art"
        Me.chkArt.Values.Text = "Art"
        '
        'chkEinheit
        '
        Me.chkEinheit.Checked = True
        Me.chkEinheit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEinheit.Location = New System.Drawing.Point(431, 55)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Size = New System.Drawing.Size(60, 20)
        Me.chkEinheit.TabIndex = 40
        Me.chkEinheit.Tag = "ID_Einheit"
        Me.chkEinheit.Values.Text = "Einheit"
        '
        'chkAnzahl_Max
        '
        Me.chkAnzahl_Max.Checked = True
        Me.chkAnzahl_Max.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnzahl_Max.Location = New System.Drawing.Point(431, 29)
        Me.chkAnzahl_Max.Name = "chkAnzahl_Max"
        Me.chkAnzahl_Max.Size = New System.Drawing.Size(94, 20)
        Me.chkAnzahl_Max.TabIndex = 39
        Me.chkAnzahl_Max.Tag = "Anzahl_Max"
        Me.chkAnzahl_Max.Values.Text = "Anzahl (Max)"
        '
        'chkAnzahl_Min
        '
        Me.chkAnzahl_Min.Checked = True
        Me.chkAnzahl_Min.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnzahl_Min.Location = New System.Drawing.Point(431, 3)
        Me.chkAnzahl_Min.Name = "chkAnzahl_Min"
        Me.chkAnzahl_Min.Size = New System.Drawing.Size(92, 20)
        Me.chkAnzahl_Min.TabIndex = 38
        Me.chkAnzahl_Min.Tag = "Anzahl_Min"
        Me.chkAnzahl_Min.Values.Text = "Anzahl (Min)"
        '
        'chkReproduktion
        '
        Me.chkReproduktion.Checked = True
        Me.chkReproduktion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReproduktion.Location = New System.Drawing.Point(291, 159)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(98, 20)
        Me.chkReproduktion.TabIndex = 37
        Me.chkReproduktion.Tag = "ID_Reproduktion"
        Me.chkReproduktion.Values.Text = "Reproduktion"
        '
        'chkVerhalten
        '
        Me.chkVerhalten.Checked = True
        Me.chkVerhalten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerhalten.Location = New System.Drawing.Point(291, 133)
        Me.chkVerhalten.Name = "chkVerhalten"
        Me.chkVerhalten.Size = New System.Drawing.Size(76, 20)
        Me.chkVerhalten.TabIndex = 36
        Me.chkVerhalten.Tag = "ID_Verhalten"
        Me.chkVerhalten.Values.Text = "Verhalten"
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.Checked = True
        Me.chkNachweistyp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNachweistyp.Location = New System.Drawing.Point(291, 107)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(93, 20)
        Me.chkNachweistyp.TabIndex = 35
        Me.chkNachweistyp.Tag = "ID_Nachweistyp"
        Me.chkNachweistyp.Values.Text = "Nachweistyp"
        '
        'chkQuelle
        '
        Me.chkQuelle.Checked = True
        Me.chkQuelle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQuelle.Location = New System.Drawing.Point(291, 81)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Size = New System.Drawing.Size(59, 20)
        Me.chkQuelle.TabIndex = 34
        Me.chkQuelle.Tag = "Quelle"
        Me.chkQuelle.Values.Text = "Quelle"
        '
        'chkHerkunft
        '
        Me.chkHerkunft.Checked = True
        Me.chkHerkunft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHerkunft.Location = New System.Drawing.Point(291, 55)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(71, 20)
        Me.chkHerkunft.TabIndex = 33
        Me.chkHerkunft.Tag = "GUID_Herkunft"
        Me.chkHerkunft.Values.Text = "Herkunft"
        '
        'chkSammlung
        '
        Me.chkSammlung.Checked = True
        Me.chkSammlung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSammlung.Location = New System.Drawing.Point(291, 29)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(82, 20)
        Me.chkSammlung.TabIndex = 32
        Me.chkSammlung.Tag = "GUID_Sammlung"
        Me.chkSammlung.Values.Text = "Sammlung"
        '
        'chkBestimmer
        '
        Me.chkBestimmer.Checked = True
        Me.chkBestimmer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBestimmer.Location = New System.Drawing.Point(291, 3)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(82, 20)
        Me.chkBestimmer.TabIndex = 31
        Me.chkBestimmer.Tag = "GUID_Bestimmer"
        Me.chkBestimmer.Values.Text = "Bestimmer"
        '
        'chkBeobachter
        '
        Me.chkBeobachter.Checked = True
        Me.chkBeobachter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBeobachter.Location = New System.Drawing.Point(151, 159)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(85, 20)
        Me.chkBeobachter.TabIndex = 30
        Me.chkBeobachter.Tag = "GUID_Beobachter"
        Me.chkBeobachter.Values.Text = "Beobachter"
        '
        'chkJahr
        '
        Me.chkJahr.Checked = True
        Me.chkJahr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkJahr.Location = New System.Drawing.Point(151, 133)
        Me.chkJahr.Name = "chkJahr"
        Me.chkJahr.Size = New System.Drawing.Size(45, 20)
        Me.chkJahr.TabIndex = 29
        Me.chkJahr.Tag = "Jahr"
        Me.chkJahr.Values.Text = "Jahr"
        '
        'frmAssiSearchDuplicate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(567, 577)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiSearchDuplicate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assistent zur Duplikatsuche"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_Duplikatsuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Duplikatsuche.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.grpOptionen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionen.Panel.ResumeLayout(False)
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptionen.ResumeLayout(False)
        CType(Me.grpSQL.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSQL.Panel.ResumeLayout(False)
        CType(Me.grpSQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSQL.ResumeLayout(False)
        CType(Me.grpFeldauswahl.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFeldauswahl.Panel.ResumeLayout(False)
        Me.grpFeldauswahl.Panel.PerformLayout()
        CType(Me.grpFeldauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFeldauswahl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Duplikatsuche As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Private WithEvents grpFeldauswahl As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents chkMonat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkDatum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkBiotop As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkRegion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkToleranz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkRaster As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkMTBQ As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkMTB As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkKoordinaten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkArt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkEinheit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkAnzahl_Max As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkAnzahl_Min As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkVerhalten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkQuelle As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkSammlung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkBestimmer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkJahr As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents grpSQL As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtSQL As Standard.Controls.Eingabe
    Private WithEvents chkBemerkung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents grpOptionen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboRoundCoords As Standard.Controls.Eingabe
End Class
