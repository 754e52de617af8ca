<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportFFH2017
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportFFH2017))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Auswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtSichprobenflaechen = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBioGeoRegion = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkBundesmonitoring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_FileName = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Begründung = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtGrundAbweichung = New NORNERIO.Standard.Controls.Eingabe()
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
        Me.WizardControl.BackButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.BackButton.IsBackStageButton = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(284, 330)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.IsBackStageButton = False
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(204, 330)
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
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(439, 330)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.IsBackStageButton = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(494, 359)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.NextButton.IsBackStageButton = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(359, 330)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_FileName
        Me.WizardControl.Size = New System.Drawing.Size(519, 358)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Auswahl, Me.Page_FileName, Me.Page_Begründung}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(448, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(519, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(275, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Bitte geben Sie den Speicherort für die Ausgabedatei an."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Auswahl)
        Me.WizardContainer.Controls.Add(Me.Page_FileName)
        Me.WizardContainer.Controls.Add(Me.Page_Begründung)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(519, 247)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Auswahl
        '
        Me.Page_Auswahl.BackEnabled = False
        Me.Page_Auswahl.Border3DStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.Page_Auswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Auswahl.CancelOverFinish = False
        Me.Page_Auswahl.Controls.Add(Me.KryptonPanel2)
        Me.Page_Auswahl.Description = "Bitte wählen Sie die zu exportierenden Datenbestände aus."
        Me.Page_Auswahl.FinishEnabled = False
        Me.Page_Auswahl.FullPage = False
        Me.Page_Auswahl.HelpEnabled = False
        Me.Page_Auswahl.HelpVisible = False
        Me.Page_Auswahl.LayoutName = "Card1"
        Me.Page_Auswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Auswahl.Name = "Page_Auswahl"
        Me.Page_Auswahl.NextPage = Nothing
        Me.Page_Auswahl.PreviousPage = Nothing
        Me.Page_Auswahl.Size = New System.Drawing.Size(519, 247)
        Me.Page_Auswahl.TabIndex = 1
        Me.Page_Auswahl.Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel2.Size = New System.Drawing.Size(519, 247)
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
        Me.GroupBox2.Panel.Controls.Add(Me.txtSichprobenflaechen)
        Me.GroupBox2.Panel.Controls.Add(Me.cboBioGeoRegion)
        Me.GroupBox2.Panel.Controls.Add(Me.chkBundesmonitoring)
        Me.GroupBox2.Panel.Controls.Add(Me.txtArt)
        Me.GroupBox2.Panel.Controls.Add(Me.cboJahr)
        Me.GroupBox2.Size = New System.Drawing.Size(495, 226)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.ValuesPrimary.Heading = "Exportumfang"
        Me.GroupBox2.ValuesPrimary.Image = Nothing
        '
        'txtSichprobenflaechen
        '
        Me.txtSichprobenflaechen.AllowedChars = ""
        Me.txtSichprobenflaechen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSichprobenflaechen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSichprobenflaechen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSichprobenflaechen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSichprobenflaechen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSichprobenflaechen.ButtonTabStop = False
        Me.txtSichprobenflaechen.ButtonToolTip = ""
        Me.txtSichprobenflaechen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSichprobenflaechen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSichprobenflaechen.ContextMenuInt = Nothing
        Me.txtSichprobenflaechen.DisplayMember = ""
        Me.txtSichprobenflaechen.DisplayText = ""
        Me.txtSichprobenflaechen.DropDownWidth = 80
        Me.txtSichprobenflaechen.EingabeToolTip = ""
        Me.txtSichprobenflaechen.Einheit = "Label1"
        Me.txtSichprobenflaechen.EinheitWidth = 30
        Me.txtSichprobenflaechen.ForeColor = System.Drawing.Color.Coral
        Me.txtSichprobenflaechen.IsButtonEnabled = True
        Me.txtSichprobenflaechen.IsButtonVisible = False
        Me.txtSichprobenflaechen.IsCheckForDistinctValues = True
        Me.txtSichprobenflaechen.IsCheckForListItems = False
        Me.txtSichprobenflaechen.IsDisableEvents = False
        Me.txtSichprobenflaechen.IsEinheitVisible = False
        Me.txtSichprobenflaechen.IsFileInput = False
        Me.txtSichprobenflaechen.IsLabelBold = False
        Me.txtSichprobenflaechen.IsLabelVisible = True
        Me.txtSichprobenflaechen.IsMultiLine = False
        Me.txtSichprobenflaechen.IsReadOnly = True
        Me.txtSichprobenflaechen.IsShowActiveBackColor = False
        Me.txtSichprobenflaechen.IsSorted = True
        Me.txtSichprobenflaechen.IsUseAdjustWidthComboBox = True
        Me.txtSichprobenflaechen.Label = "Untersuchungsgebiete"
        Me.txtSichprobenflaechen.LabelWidth = 160
        Me.txtSichprobenflaechen.Location = New System.Drawing.Point(11, 171)
        Me.txtSichprobenflaechen.MaxLength = 0
        Me.txtSichprobenflaechen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSichprobenflaechen.Name = "txtSichprobenflaechen"
        Me.txtSichprobenflaechen.OLEDBConnection = Nothing
        Me.txtSichprobenflaechen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSichprobenflaechen.SelectOnFocus = True
        Me.txtSichprobenflaechen.SelectSQL = ""
        Me.txtSichprobenflaechen.Size = New System.Drawing.Size(466, 21)
        Me.txtSichprobenflaechen.TabIndex = 12
        Me.txtSichprobenflaechen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSichprobenflaechen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSichprobenflaechen.TextBackColor = System.Drawing.Color.White
        Me.txtSichprobenflaechen.TextColor = System.Drawing.Color.Black
        Me.txtSichprobenflaechen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSichprobenflaechen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSichprobenflaechen.UseSystemPasswortChar = False
        Me.txtSichprobenflaechen.Value = ""
        Me.txtSichprobenflaechen.ValueMember = ""
        '
        'cboBioGeoRegion
        '
        Me.cboBioGeoRegion.AllowedChars = ""
        Me.cboBioGeoRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBioGeoRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBioGeoRegion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBioGeoRegion.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBioGeoRegion.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.cboBioGeoRegion.ForeColor = System.Drawing.Color.Coral
        Me.cboBioGeoRegion.IsButtonEnabled = True
        Me.cboBioGeoRegion.IsButtonVisible = False
        Me.cboBioGeoRegion.IsCheckForDistinctValues = True
        Me.cboBioGeoRegion.IsCheckForListItems = False
        Me.cboBioGeoRegion.IsDisableEvents = False
        Me.cboBioGeoRegion.IsEinheitVisible = False
        Me.cboBioGeoRegion.IsFileInput = False
        Me.cboBioGeoRegion.IsLabelBold = False
        Me.cboBioGeoRegion.IsLabelVisible = True
        Me.cboBioGeoRegion.IsMultiLine = False
        Me.cboBioGeoRegion.IsReadOnly = False
        Me.cboBioGeoRegion.IsShowActiveBackColor = False
        Me.cboBioGeoRegion.IsSorted = True
        Me.cboBioGeoRegion.IsUseAdjustWidthComboBox = True
        Me.cboBioGeoRegion.Label = "Biogeographische Region"
        Me.cboBioGeoRegion.LabelWidth = 160
        Me.cboBioGeoRegion.Location = New System.Drawing.Point(11, 35)
        Me.cboBioGeoRegion.MaxLength = 0
        Me.cboBioGeoRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBioGeoRegion.Name = "cboBioGeoRegion"
        Me.cboBioGeoRegion.OLEDBConnection = Nothing
        Me.cboBioGeoRegion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBioGeoRegion.SelectOnFocus = True
        Me.cboBioGeoRegion.SelectSQL = ""
        Me.cboBioGeoRegion.Size = New System.Drawing.Size(466, 21)
        Me.cboBioGeoRegion.TabIndex = 11
        Me.cboBioGeoRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBioGeoRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBioGeoRegion.TextBackColor = System.Drawing.Color.White
        Me.cboBioGeoRegion.TextColor = System.Drawing.Color.Black
        Me.cboBioGeoRegion.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBioGeoRegion.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboBioGeoRegion.UseSystemPasswortChar = False
        Me.cboBioGeoRegion.Value = ""
        Me.cboBioGeoRegion.ValueMember = ""
        '
        'chkBundesmonitoring
        '
        Me.chkBundesmonitoring.Location = New System.Drawing.Point(17, 90)
        Me.chkBundesmonitoring.Name = "chkBundesmonitoring"
        Me.chkBundesmonitoring.Size = New System.Drawing.Size(454, 20)
        Me.chkBundesmonitoring.TabIndex = 9
        Me.chkBundesmonitoring.Values.Text = "Nur als Bundesmonitoring gekennzeichnete Untersuchungsgebiete exportieren"
        '
        'txtArt
        '
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupInNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 160
        Me.txtArt.ListTimerInterval = 400
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(11, 62)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 400
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(466, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 8
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.CouldSelect
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboJahr
        '
        Me.cboJahr.AllowedChars = ""
        Me.cboJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.cboJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.cboJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboJahr.IsButtonEnabled = True
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.IsCheckForDistinctValues = True
        Me.cboJahr.IsCheckForListItems = False
        Me.cboJahr.IsDisableEvents = False
        Me.cboJahr.IsEinheitVisible = False
        Me.cboJahr.IsFileInput = False
        Me.cboJahr.IsLabelBold = False
        Me.cboJahr.IsLabelVisible = True
        Me.cboJahr.IsMultiLine = False
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.IsShowActiveBackColor = False
        Me.cboJahr.IsSorted = True
        Me.cboJahr.IsUseAdjustWidthComboBox = True
        Me.cboJahr.Label = "Berichtszeitraum"
        Me.cboJahr.LabelWidth = 160
        Me.cboJahr.Location = New System.Drawing.Point(11, 8)
        Me.cboJahr.MaxLength = 0
        Me.cboJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.OLEDBConnection = Nothing
        Me.cboJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.SelectSQL = ""
        Me.cboJahr.Size = New System.Drawing.Size(466, 21)
        Me.cboJahr.TabIndex = 6
        Me.cboJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboJahr.TextBackColor = System.Drawing.Color.White
        Me.cboJahr.TextColor = System.Drawing.Color.Black
        Me.cboJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboJahr.UseSystemPasswortChar = False
        Me.cboJahr.Value = ""
        Me.cboJahr.ValueMember = ""
        '
        'Page_FileName
        '
        Me.Page_FileName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_FileName.CancelOverFinish = False
        Me.Page_FileName.Controls.Add(Me.KryptonPanel1)
        Me.Page_FileName.Description = "Bitte geben Sie den Speicherort für die Ausgabedatei an."
        Me.Page_FileName.FinishEnabled = False
        Me.Page_FileName.FullPage = False
        Me.Page_FileName.HelpEnabled = False
        Me.Page_FileName.HelpVisible = False
        Me.Page_FileName.LayoutName = "Card2"
        Me.Page_FileName.Location = New System.Drawing.Point(0, 0)
        Me.Page_FileName.Name = "Page_FileName"
        Me.Page_FileName.NextPage = Nothing
        Me.Page_FileName.PreviousPage = Nothing
        Me.Page_FileName.Size = New System.Drawing.Size(519, 247)
        Me.Page_FileName.TabIndex = 0
        Me.Page_FileName.Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(519, 247)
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
        Me.GroupBox1.Size = New System.Drawing.Size(495, 226)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.ValuesPrimary.Heading = "Ausgabedatei"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtFileName
        '
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.txtFileName.ForeColor = System.Drawing.Color.Coral
        Me.txtFileName.IsButtonEnabled = True
        Me.txtFileName.IsButtonVisible = True
        Me.txtFileName.IsCheckForDistinctValues = True
        Me.txtFileName.IsCheckForListItems = False
        Me.txtFileName.IsDisableEvents = False
        Me.txtFileName.IsEinheitVisible = False
        Me.txtFileName.IsFileInput = False
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = True
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.IsShowActiveBackColor = False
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
        Me.txtFileName.Size = New System.Drawing.Size(466, 21)
        Me.txtFileName.TabIndex = 1
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileName.UseSystemPasswortChar = False
        Me.txtFileName.Value = ""
        Me.txtFileName.ValueMember = ""
        '
        'Page_Begründung
        '
        Me.Page_Begründung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Begründung.CancelOverFinish = False
        Me.Page_Begründung.Controls.Add(Me.KryptonPanel3)
        Me.Page_Begründung.Description = "Geben Sie den Grund an, warum nicht so viele Stichprobenfächen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "angegeben wurden wie vereinbart."
        Me.Page_Begründung.FullPage = False
        Me.Page_Begründung.HelpEnabled = False
        Me.Page_Begründung.HelpVisible = False
        Me.Page_Begründung.LayoutName = "Card3"
        Me.Page_Begründung.Location = New System.Drawing.Point(0, 0)
        Me.Page_Begründung.Name = "Page_Begründung"
        Me.Page_Begründung.NextEnabled = False
        Me.Page_Begründung.NextPage = Nothing
        Me.Page_Begründung.PreviousPage = Nothing
        Me.Page_Begründung.Size = New System.Drawing.Size(519, 247)
        Me.Page_Begründung.TabIndex = 2
        Me.Page_Begründung.Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel3.Size = New System.Drawing.Size(519, 247)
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
        Me.GroupBox3.Size = New System.Drawing.Size(495, 226)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.ValuesPrimary.Heading = "Begründung (falls weniger Stichprobenflächen)"
        Me.GroupBox3.ValuesPrimary.Image = Nothing
        '
        'txtGrundAbweichung
        '
        Me.txtGrundAbweichung.AllowedChars = ""
        Me.txtGrundAbweichung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGrundAbweichung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGrundAbweichung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGrundAbweichung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.txtGrundAbweichung.ForeColor = System.Drawing.Color.Coral
        Me.txtGrundAbweichung.IsButtonEnabled = True
        Me.txtGrundAbweichung.IsButtonVisible = False
        Me.txtGrundAbweichung.IsCheckForDistinctValues = True
        Me.txtGrundAbweichung.IsCheckForListItems = False
        Me.txtGrundAbweichung.IsDisableEvents = False
        Me.txtGrundAbweichung.IsEinheitVisible = False
        Me.txtGrundAbweichung.IsFileInput = False
        Me.txtGrundAbweichung.IsLabelBold = False
        Me.txtGrundAbweichung.IsLabelVisible = False
        Me.txtGrundAbweichung.IsMultiLine = True
        Me.txtGrundAbweichung.IsReadOnly = False
        Me.txtGrundAbweichung.IsShowActiveBackColor = False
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
        Me.txtGrundAbweichung.Size = New System.Drawing.Size(493, 203)
        Me.txtGrundAbweichung.TabIndex = 2
        Me.txtGrundAbweichung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGrundAbweichung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGrundAbweichung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGrundAbweichung.TextColor = System.Drawing.Color.Black
        Me.txtGrundAbweichung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGrundAbweichung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGrundAbweichung.UseSystemPasswortChar = False
        Me.txtGrundAbweichung.Value = ""
        Me.txtGrundAbweichung.ValueMember = ""
        '
        'frmAssiExportFFH2017
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.WizardControl.CancelButton
        Me.ClientSize = New System.Drawing.Size(519, 358)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportFFH2017"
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
    Friend WithEvents txtSichprobenflaechen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBioGeoRegion As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents chkBundesmonitoring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
