<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportFFH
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportFFH))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
        Me.Page_Auswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_Bundesland
        Me.chkOnlyUsedUGs = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtPersonenkennzeichen = New NORNERIO.Standard.Controls.Eingabe
        Me.cboBioGeoRegion = New NORNERIO.Standard.Controls.Eingabe
        Me.chkBundesmonitoring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtLRT = New NORNERIO.Standard.Controls.FilterTextBox
        Me.cboJahr = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_Untersuchungsgebiete = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.lstUGs = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
        Me.Page_FileName = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_Begründung = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtGrundAbweichung = New NORNERIO.Standard.Controls.Eingabe
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Auswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Auswahl.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.Panel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Page_Untersuchungsgebiete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Untersuchungsgebiete.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        CType(Me.Page_FileName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_FileName.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_Begründung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Begründung.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.Panel.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(289, 330)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(209, 330)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(444, 330)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(439, 330)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(364, 330)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Untersuchungsgebiete
        Me.WizardControl.Size = New System.Drawing.Size(524, 358)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Auswahl, Me.Page_Untersuchungsgebiete, Me.Page_FileName, Me.Page_Begründung}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(453, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(524, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(268, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(427, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie hier fest, für welche Untersuchungsgebiete Daten exportiert werden sollen" & _
            "."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Auswahl)
        Me.WizardContainer.Controls.Add(Me.Page_Untersuchungsgebiete)
        Me.WizardContainer.Controls.Add(Me.Page_FileName)
        Me.WizardContainer.Controls.Add(Me.Page_Begründung)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(524, 247)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Auswahl
        '
        Me.Page_Auswahl.BackEnabled = False
        Me.Page_Auswahl.Border3DStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.Page_Auswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Auswahl.CancelOverFinish = False
        Me.Page_Auswahl.Controls.Add(Me.KryptonPanel2)
        Me.Page_Auswahl.FinishEnabled = False
        Me.Page_Auswahl.HelpEnabled = False
        Me.Page_Auswahl.HelpVisible = False
        Me.Page_Auswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Auswahl.Name = "Page_Auswahl"
        Me.Page_Auswahl.Size = New System.Drawing.Size(524, 247)
        Me.Page_Auswahl.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(524, 247)
        Me.KryptonPanel2.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox2.HeaderVisibleSecondary = False
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        '
        'GroupBox2.Panel
        '
        Me.GroupBox2.Panel.Controls.Add(Me.cboBundesland)
        Me.GroupBox2.Panel.Controls.Add(Me.chkOnlyUsedUGs)
        Me.GroupBox2.Panel.Controls.Add(Me.txtPersonenkennzeichen)
        Me.GroupBox2.Panel.Controls.Add(Me.cboBioGeoRegion)
        Me.GroupBox2.Panel.Controls.Add(Me.chkBundesmonitoring)
        Me.GroupBox2.Panel.Controls.Add(Me.txtArt)
        Me.GroupBox2.Panel.Controls.Add(Me.txtLRT)
        Me.GroupBox2.Panel.Controls.Add(Me.cboJahr)
        Me.GroupBox2.Size = New System.Drawing.Size(500, 226)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.ValuesPrimary.Heading = "Exportumfang"
        Me.GroupBox2.ValuesPrimary.Image = Nothing
        '
        'cboBundesland
        '
        Me.cboBundesland.Bundesland = CType(20001, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
        Me.cboBundesland.IncludeAWZ = False
        Me.cboBundesland.IncludeDL = False
        Me.cboBundesland.IncludeNoItem = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = True
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.IsShowActiveBackColor = False
        Me.cboBundesland.IsShowReadOnlyBackColor = True
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.LabelWidth = 180
        Me.cboBundesland.Location = New System.Drawing.Point(11, 35)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(471, 23)
        Me.cboBundesland.TabIndex = 1
        Me.cboBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBorderColor = Nothing
        Me.cboBundesland.TextColor = System.Drawing.Color.Black
        Me.cboBundesland.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBundesland.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'chkOnlyUsedUGs
        '
        Me.chkOnlyUsedUGs.Location = New System.Drawing.Point(17, 171)
        Me.chkOnlyUsedUGs.Name = "chkOnlyUsedUGs"
        Me.chkOnlyUsedUGs.Size = New System.Drawing.Size(421, 20)
        Me.chkOnlyUsedUGs.TabIndex = 6
        Me.chkOnlyUsedUGs.Values.Text = "Nur Untersuchungsgebiete mit Bewertungen oder erloschene verwenden"
        '
        'txtPersonenkennzeichen
        '
        Me.txtPersonenkennzeichen.AccessibleName = "Personenkennzeichen (Kürzel)"
        Me.txtPersonenkennzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPersonenkennzeichen.AllowedChars = ""
        Me.txtPersonenkennzeichen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonenkennzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPersonenkennzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPersonenkennzeichen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPersonenkennzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPersonenkennzeichen.ButtonImageUser = Nothing
        Me.txtPersonenkennzeichen.ButtonTabStop = False
        Me.txtPersonenkennzeichen.ButtonToolTip = ""
        Me.txtPersonenkennzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPersonenkennzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPersonenkennzeichen.ContextMenuInt = Nothing
        Me.txtPersonenkennzeichen.DisplayMember = ""
        Me.txtPersonenkennzeichen.DisplayText = ""
        Me.txtPersonenkennzeichen.DropDownWidth = 80
        Me.txtPersonenkennzeichen.EingabeToolTip = ""
        Me.txtPersonenkennzeichen.Einheit = "Label1"
        Me.txtPersonenkennzeichen.EinheitWidth = 30
        Me.txtPersonenkennzeichen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPersonenkennzeichen.FileDialog_FilterIndex = 1
        Me.txtPersonenkennzeichen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPersonenkennzeichen.FileDialog_ShowNewFolderButton = True
        Me.txtPersonenkennzeichen.ForeColor = System.Drawing.Color.Coral
        Me.txtPersonenkennzeichen.IsButtonEnabled = True
        Me.txtPersonenkennzeichen.IsButtonVisible = False
        Me.txtPersonenkennzeichen.IsCheckForDistinctValues = True
        Me.txtPersonenkennzeichen.IsCheckForListItems = False
        Me.txtPersonenkennzeichen.IsDisableEvents = False
        Me.txtPersonenkennzeichen.IsEinheitVisible = False
        Me.txtPersonenkennzeichen.IsLabelBold = False
        Me.txtPersonenkennzeichen.IsLabelVisible = True
        Me.txtPersonenkennzeichen.IsMultiLine = False
        Me.txtPersonenkennzeichen.IsReadOnly = False
        Me.txtPersonenkennzeichen.IsShowActiveBackColor = False
        Me.txtPersonenkennzeichen.IsShowReadOnlyBackColor = True
        Me.txtPersonenkennzeichen.IsSorted = True
        Me.txtPersonenkennzeichen.IsUseAdjustWidthComboBox = True
        Me.txtPersonenkennzeichen.Label = "Personenkennzeichen (Kürzel)"
        Me.txtPersonenkennzeichen.LabelWidth = 180
        Me.txtPersonenkennzeichen.Location = New System.Drawing.Point(11, 118)
        Me.txtPersonenkennzeichen.MaxLength = 32767
        Me.txtPersonenkennzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPersonenkennzeichen.Name = "txtPersonenkennzeichen"
        Me.txtPersonenkennzeichen.OLEDBConnection = Nothing
        Me.txtPersonenkennzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPersonenkennzeichen.SelectOnFocus = True
        Me.txtPersonenkennzeichen.SelectSQL = ""
        Me.txtPersonenkennzeichen.Size = New System.Drawing.Size(471, 21)
        Me.txtPersonenkennzeichen.TabIndex = 4
        Me.txtPersonenkennzeichen.TagExt = Nothing
        Me.txtPersonenkennzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPersonenkennzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPersonenkennzeichen.TextBackColor = System.Drawing.Color.White
        Me.txtPersonenkennzeichen.TextBorderColor = Nothing
        Me.txtPersonenkennzeichen.TextColor = System.Drawing.Color.Black
        Me.txtPersonenkennzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPersonenkennzeichen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPersonenkennzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPersonenkennzeichen.Value = ""
        Me.txtPersonenkennzeichen.ValueMember = ""
        '
        'cboBioGeoRegion
        '
        Me.cboBioGeoRegion.AccessibleName = "Biogeographische Region"
        Me.cboBioGeoRegion.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBioGeoRegion.AllowedChars = ""
        Me.cboBioGeoRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBioGeoRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBioGeoRegion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBioGeoRegion.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBioGeoRegion.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboBioGeoRegion.ButtonImageUser = Nothing
        Me.cboBioGeoRegion.ButtonTabStop = False
        Me.cboBioGeoRegion.ButtonToolTip = ""
        Me.cboBioGeoRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBioGeoRegion.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboBioGeoRegion.ContextMenuInt = Nothing
        Me.cboBioGeoRegion.DisplayMember = ""
        Me.cboBioGeoRegion.DisplayText = ""
        Me.cboBioGeoRegion.DropDownWidth = 80
        Me.cboBioGeoRegion.EingabeToolTip = ""
        Me.cboBioGeoRegion.Einheit = "Label1"
        Me.cboBioGeoRegion.EinheitWidth = 30
        Me.cboBioGeoRegion.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBioGeoRegion.FileDialog_FilterIndex = 1
        Me.cboBioGeoRegion.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBioGeoRegion.FileDialog_ShowNewFolderButton = True
        Me.cboBioGeoRegion.ForeColor = System.Drawing.Color.Coral
        Me.cboBioGeoRegion.IsButtonEnabled = True
        Me.cboBioGeoRegion.IsButtonVisible = False
        Me.cboBioGeoRegion.IsCheckForDistinctValues = True
        Me.cboBioGeoRegion.IsCheckForListItems = False
        Me.cboBioGeoRegion.IsDisableEvents = False
        Me.cboBioGeoRegion.IsEinheitVisible = False
        Me.cboBioGeoRegion.IsLabelBold = False
        Me.cboBioGeoRegion.IsLabelVisible = True
        Me.cboBioGeoRegion.IsMultiLine = False
        Me.cboBioGeoRegion.IsReadOnly = False
        Me.cboBioGeoRegion.IsShowActiveBackColor = False
        Me.cboBioGeoRegion.IsShowReadOnlyBackColor = True
        Me.cboBioGeoRegion.IsSorted = True
        Me.cboBioGeoRegion.IsUseAdjustWidthComboBox = True
        Me.cboBioGeoRegion.Label = "Biogeographische Region"
        Me.cboBioGeoRegion.LabelWidth = 180
        Me.cboBioGeoRegion.Location = New System.Drawing.Point(11, 64)
        Me.cboBioGeoRegion.MaxLength = 0
        Me.cboBioGeoRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBioGeoRegion.Name = "cboBioGeoRegion"
        Me.cboBioGeoRegion.OLEDBConnection = Nothing
        Me.cboBioGeoRegion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBioGeoRegion.SelectOnFocus = True
        Me.cboBioGeoRegion.SelectSQL = ""
        Me.cboBioGeoRegion.Size = New System.Drawing.Size(471, 21)
        Me.cboBioGeoRegion.TabIndex = 2
        Me.cboBioGeoRegion.TagExt = Nothing
        Me.cboBioGeoRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBioGeoRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBioGeoRegion.TextBackColor = System.Drawing.Color.White
        Me.cboBioGeoRegion.TextBorderColor = Nothing
        Me.cboBioGeoRegion.TextColor = System.Drawing.Color.Black
        Me.cboBioGeoRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBioGeoRegion.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBioGeoRegion.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboBioGeoRegion.Value = ""
        Me.cboBioGeoRegion.ValueMember = ""
        '
        'chkBundesmonitoring
        '
        Me.chkBundesmonitoring.Location = New System.Drawing.Point(17, 145)
        Me.chkBundesmonitoring.Name = "chkBundesmonitoring"
        Me.chkBundesmonitoring.Size = New System.Drawing.Size(451, 20)
        Me.chkBundesmonitoring.TabIndex = 5
        Me.chkBundesmonitoring.Values.Text = "Nur als Bundesmonitoring gekennzeichnete Untersuchungsgebiete verwenden"
        '
        'txtArt
        '
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowInfoTextTooltip = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 180
        Me.txtArt.ListTimerInterval = 400
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(11, 91)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 400
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(471, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 3
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtLRT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLRT.ButtonTabStop = False
        Me.txtLRT.ButtonToolTip = ""
        Me.txtLRT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLRT.DataFilter = ""
        Me.txtLRT.DataTable = Nothing
        Me.txtLRT.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtLRT.DisplayMember = ""
        Me.txtLRT.ExcludeSearchColumns = CType(resources.GetObject("txtLRT.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.InfoText = ""
        Me.txtLRT.IsButtonEnabled = True
        Me.txtLRT.IsClosePopupIfNone = True
        Me.txtLRT.IsLabelBold = False
        Me.txtLRT.IsLabelVisible = True
        Me.txtLRT.IsOpenPopupIfNone = True
        Me.txtLRT.IsReadOnly = False
        Me.txtLRT.IsResetTextOnValidate = True
        Me.txtLRT.IsShowActiveBackColor = False
        Me.txtLRT.IsShowAllIfNone = True
        Me.txtLRT.IsShowAllIfOnlyOneLeft = False
        Me.txtLRT.IsShowInfoTextTooltip = False
        Me.txtLRT.IsShowListToolTips = True
        Me.txtLRT.IsShowReadOnlyBackColor = True
        Me.txtLRT.IsSorted = True
        Me.txtLRT.Label = "LRT"
        Me.txtLRT.LabelWidth = 160
        Me.txtLRT.ListTimerInterval = 400
        Me.txtLRT.ListToolTipsDelay = 1000
        Me.txtLRT.ListToolTipsPositionDelta_X = 10
        Me.txtLRT.ListToolTipsPositionDelta_Y = 24
        Me.txtLRT.Location = New System.Drawing.Point(11, 91)
        Me.txtLRT.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.OnlySearchColumns = CType(resources.GetObject("txtLRT.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.OwnerForm = Nothing
        Me.txtLRT.PopupMinimumWidth = 400
        Me.txtLRT.SearchInText = True
        Me.txtLRT.SearchInValueMember = True
        Me.txtLRT.SearchOnlyDisplayMember = False
        Me.txtLRT.SelectOnFocus = True
        Me.txtLRT.Size = New System.Drawing.Size(471, 21)
        Me.txtLRT.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLRT.SortedColumn = ""
        Me.txtLRT.TabIndex = 8
        Me.txtLRT.TagExt = Nothing
        Me.txtLRT.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBorderColor = Nothing
        Me.txtLRT.TextColor = System.Drawing.Color.Black
        Me.txtLRT.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLRT.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLRT.Ticks = CType(0, Long)
        Me.txtLRT.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtLRT.Value = ""
        Me.txtLRT.ValueMember = ""
        Me.txtLRT.Visible = False
        Me.txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.WatermarkText = ""
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleName = "Berichtszeitraum"
        Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboJahr.AllowedChars = ""
        Me.cboJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.cboJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboJahr.ButtonImageUser = Nothing
        Me.cboJahr.ButtonTabStop = False
        Me.cboJahr.ButtonToolTip = ""
        Me.cboJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboJahr.ContextMenuInt = Nothing
        Me.cboJahr.DisplayMember = ""
        Me.cboJahr.DisplayText = ""
        Me.cboJahr.DropDownWidth = 80
        Me.cboJahr.EingabeToolTip = ""
        Me.cboJahr.Einheit = "Label1"
        Me.cboJahr.EinheitWidth = 30
        Me.cboJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboJahr.FileDialog_FilterIndex = 1
        Me.cboJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboJahr.FileDialog_ShowNewFolderButton = True
        Me.cboJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboJahr.IsButtonEnabled = True
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.IsCheckForDistinctValues = True
        Me.cboJahr.IsCheckForListItems = False
        Me.cboJahr.IsDisableEvents = False
        Me.cboJahr.IsEinheitVisible = False
        Me.cboJahr.IsLabelBold = False
        Me.cboJahr.IsLabelVisible = True
        Me.cboJahr.IsMultiLine = False
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.IsShowActiveBackColor = False
        Me.cboJahr.IsShowReadOnlyBackColor = True
        Me.cboJahr.IsSorted = True
        Me.cboJahr.IsUseAdjustWidthComboBox = True
        Me.cboJahr.Label = "Berichtszeitraum"
        Me.cboJahr.LabelWidth = 180
        Me.cboJahr.Location = New System.Drawing.Point(11, 8)
        Me.cboJahr.MaxLength = 0
        Me.cboJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.OLEDBConnection = Nothing
        Me.cboJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.SelectSQL = ""
        Me.cboJahr.Size = New System.Drawing.Size(471, 21)
        Me.cboJahr.TabIndex = 0
        Me.cboJahr.TagExt = Nothing
        Me.cboJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboJahr.TextBackColor = System.Drawing.Color.White
        Me.cboJahr.TextBorderColor = Nothing
        Me.cboJahr.TextColor = System.Drawing.Color.Black
        Me.cboJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboJahr.Value = ""
        Me.cboJahr.ValueMember = ""
        '
        'Page_Untersuchungsgebiete
        '
        Me.Page_Untersuchungsgebiete.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Untersuchungsgebiete.CancelOverFinish = False
        Me.Page_Untersuchungsgebiete.Controls.Add(Me.KryptonPanel5)
        Me.Page_Untersuchungsgebiete.FinishEnabled = False
        Me.Page_Untersuchungsgebiete.HelpVisible = False
        Me.Page_Untersuchungsgebiete.Location = New System.Drawing.Point(0, 0)
        Me.Page_Untersuchungsgebiete.Name = "Page_Untersuchungsgebiete"
        Me.Page_Untersuchungsgebiete.Size = New System.Drawing.Size(524, 247)
        Me.Page_Untersuchungsgebiete.TabIndex = 2
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(524, 247)
        Me.KryptonPanel5.TabIndex = 20
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.lstUGs)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(500, 226)
        Me.KryptonHeaderGroup2.TabIndex = 18
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Untersuchungsgebiete"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'lstUGs
        '
        Me.lstUGs.CheckOnClick = True
        Me.lstUGs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUGs.Location = New System.Drawing.Point(0, 0)
        Me.lstUGs.Name = "lstUGs"
        Me.lstUGs.Size = New System.Drawing.Size(498, 203)
        Me.lstUGs.TabIndex = 0
        '
        'Page_FileName
        '
        Me.Page_FileName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FileName.CancelOverFinish = False
        Me.Page_FileName.Controls.Add(Me.KryptonPanel1)
        Me.Page_FileName.HelpEnabled = False
        Me.Page_FileName.HelpVisible = False
        Me.Page_FileName.Location = New System.Drawing.Point(0, 0)
        Me.Page_FileName.Name = "Page_FileName"
        Me.Page_FileName.NextEnabled = False
        Me.Page_FileName.Size = New System.Drawing.Size(524, 247)
        Me.Page_FileName.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(524, 247)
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
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(500, 226)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.ValuesPrimary.Heading = "Ausgabedatei"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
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
        Me.txtFileName.IsLabelVisible = True
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Ausgabedatei"
        Me.txtFileName.LabelWidth = 120
        Me.txtFileName.Location = New System.Drawing.Point(11, 8)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(471, 21)
        Me.txtFileName.TabIndex = 1
        Me.txtFileName.TagExt = Nothing
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.Color.White
        Me.txtFileName.TextBorderColor = Nothing
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'Page_Begründung
        '
        Me.Page_Begründung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Begründung.CancelOverFinish = False
        Me.Page_Begründung.Controls.Add(Me.KryptonPanel3)
        Me.Page_Begründung.Enabled = False
        Me.Page_Begründung.HelpEnabled = False
        Me.Page_Begründung.HelpVisible = False
        Me.Page_Begründung.Location = New System.Drawing.Point(0, 0)
        Me.Page_Begründung.Name = "Page_Begründung"
        Me.Page_Begründung.NextEnabled = False
        Me.Page_Begründung.Size = New System.Drawing.Size(524, 247)
        Me.Page_Begründung.TabIndex = 2
        Me.Page_Begründung.Visible = False
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(524, 247)
        Me.KryptonPanel3.TabIndex = 18
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox3.HeaderVisibleSecondary = False
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        '
        'GroupBox3.Panel
        '
        Me.GroupBox3.Panel.Controls.Add(Me.txtGrundAbweichung)
        Me.GroupBox3.Size = New System.Drawing.Size(500, 226)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.ValuesPrimary.Heading = "Begründung (falls weniger Stichprobenflächen)"
        Me.GroupBox3.ValuesPrimary.Image = Nothing
        '
        'txtGrundAbweichung
        '
        Me.txtGrundAbweichung.AccessibleName = "Label1"
        Me.txtGrundAbweichung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGrundAbweichung.AllowedChars = ""
        Me.txtGrundAbweichung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGrundAbweichung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGrundAbweichung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGrundAbweichung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtGrundAbweichung.ButtonImageUser = Nothing
        Me.txtGrundAbweichung.ButtonTabStop = False
        Me.txtGrundAbweichung.ButtonToolTip = ""
        Me.txtGrundAbweichung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGrundAbweichung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGrundAbweichung.ContextMenuInt = Nothing
        Me.txtGrundAbweichung.DisplayMember = ""
        Me.txtGrundAbweichung.DisplayText = ""
        Me.txtGrundAbweichung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGrundAbweichung.DropDownWidth = 80
        Me.txtGrundAbweichung.EingabeToolTip = ""
        Me.txtGrundAbweichung.Einheit = "Label1"
        Me.txtGrundAbweichung.EinheitWidth = 30
        Me.txtGrundAbweichung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGrundAbweichung.FileDialog_FilterIndex = 1
        Me.txtGrundAbweichung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGrundAbweichung.FileDialog_ShowNewFolderButton = True
        Me.txtGrundAbweichung.ForeColor = System.Drawing.Color.Coral
        Me.txtGrundAbweichung.IsButtonEnabled = True
        Me.txtGrundAbweichung.IsButtonVisible = False
        Me.txtGrundAbweichung.IsCheckForDistinctValues = True
        Me.txtGrundAbweichung.IsCheckForListItems = False
        Me.txtGrundAbweichung.IsDisableEvents = False
        Me.txtGrundAbweichung.IsEinheitVisible = False
        Me.txtGrundAbweichung.IsLabelBold = False
        Me.txtGrundAbweichung.IsLabelVisible = False
        Me.txtGrundAbweichung.IsMultiLine = True
        Me.txtGrundAbweichung.IsReadOnly = False
        Me.txtGrundAbweichung.IsShowActiveBackColor = False
        Me.txtGrundAbweichung.IsShowReadOnlyBackColor = True
        Me.txtGrundAbweichung.IsSorted = True
        Me.txtGrundAbweichung.IsUseAdjustWidthComboBox = True
        Me.txtGrundAbweichung.Label = "Label1"
        Me.txtGrundAbweichung.LabelWidth = 0
        Me.txtGrundAbweichung.Location = New System.Drawing.Point(0, 0)
        Me.txtGrundAbweichung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGrundAbweichung.MaxLength = 32767
        Me.txtGrundAbweichung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGrundAbweichung.Name = "txtGrundAbweichung"
        Me.txtGrundAbweichung.OLEDBConnection = Nothing
        Me.txtGrundAbweichung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGrundAbweichung.SelectOnFocus = True
        Me.txtGrundAbweichung.SelectSQL = ""
        Me.txtGrundAbweichung.Size = New System.Drawing.Size(498, 203)
        Me.txtGrundAbweichung.TabIndex = 2
        Me.txtGrundAbweichung.TagExt = Nothing
        Me.txtGrundAbweichung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGrundAbweichung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGrundAbweichung.TextBackColor = System.Drawing.Color.White
        Me.txtGrundAbweichung.TextBorderColor = Nothing
        Me.txtGrundAbweichung.TextColor = System.Drawing.Color.Black
        Me.txtGrundAbweichung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGrundAbweichung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGrundAbweichung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGrundAbweichung.Value = ""
        Me.txtGrundAbweichung.ValueMember = ""
        '
        'frmAssiExportFFH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.WizardControl.CancelButton
        Me.ClientSize = New System.Drawing.Size(524, 358)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportFFH"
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
        CType(Me.Page_Auswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Auswahl.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.GroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.Panel.ResumeLayout(False)
        Me.GroupBox2.Panel.PerformLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Page_Untersuchungsgebiete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Untersuchungsgebiete.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.Page_FileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_FileName.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_Begründung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Begründung.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.GroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.Panel.ResumeLayout(False)
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_FileName As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Auswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_Begründung As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtGrundAbweichung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBioGeoRegion As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents chkBundesmonitoring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents Page_Untersuchungsgebiete As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Private WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lstUGs As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents txtPersonenkennzeichen As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents chkOnlyUsedUGs As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Combo_Bundesland
End Class
