<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssiImportWinArt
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
        Dim WizardControlVisualStyle1 As Syncfusion.Windows.Forms.Tools.WizardControlVisualStyle = New Syncfusion.Windows.Forms.Tools.WizardControlVisualStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiImportWinArt))
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.PageFiles = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdFilesClear = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdFilesDelete = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdFilesAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lstFiles = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.PageProperties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtMapping = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKategorie = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.PageFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageFiles.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PageProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageProperties.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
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
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.IsBackStageButton = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 380)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.IsBackStageButton = False
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 380)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.BeforeTouchSize = New System.Drawing.Size(75, 23)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.IsBackStageButton = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 380)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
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
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 380)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.PageFiles
        Me.WizardControl.Size = New System.Drawing.Size(484, 408)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.ThemeStyle = WizardControlVisualStyle1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.PageFiles, Me.PageProperties}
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
        Me.lblTitle.Size = New System.Drawing.Size(189, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "WinArt-Datendateien auswählen"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(327, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Wählen Sie alle vorhandenen Dateien einer WinArt-Datenbank aus."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.PageFiles)
        Me.WizardContainer.Controls.Add(Me.PageProperties)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 297)
        Me.WizardContainer.TabIndex = 1
        '
        'PageFiles
        '
        Me.PageFiles.BackEnabled = False
        Me.PageFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageFiles.CancelOverFinish = False
        Me.PageFiles.Controls.Add(Me.KryptonPanel1)
        Me.PageFiles.Description = "Wählen Sie alle vorhandenen Dateien einer WinArt-Datenbank aus."
        Me.PageFiles.FinishEnabled = False
        Me.PageFiles.FullPage = False
        Me.PageFiles.HelpEnabled = False
        Me.PageFiles.HelpVisible = False
        Me.PageFiles.LayoutName = "Card1"
        Me.PageFiles.Location = New System.Drawing.Point(0, 0)
        Me.PageFiles.Name = "PageFiles"
        Me.PageFiles.NextPage = Nothing
        Me.PageFiles.PreviousPage = Nothing
        Me.PageFiles.Size = New System.Drawing.Size(484, 297)
        Me.PageFiles.TabIndex = 0
        Me.PageFiles.Title = "WinArt-Datendateien auswählen"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 297)
        Me.KryptonPanel1.TabIndex = 3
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
        Me.GroupBox1.Panel.Controls.Add(Me.cmdFilesClear)
        Me.GroupBox1.Panel.Controls.Add(Me.cmdFilesDelete)
        Me.GroupBox1.Panel.Controls.Add(Me.cmdFilesAdd)
        Me.GroupBox1.Panel.Controls.Add(Me.lstFiles)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 288)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Dateien auswählen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'cmdFilesClear
        '
        Me.cmdFilesClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilesClear.Location = New System.Drawing.Point(418, 3)
        Me.cmdFilesClear.Name = "cmdFilesClear"
        Me.cmdFilesClear.Size = New System.Drawing.Size(35, 25)
        Me.cmdFilesClear.TabIndex = 12
        Me.cmdFilesClear.Values.Text = ""
        '
        'cmdFilesDelete
        '
        Me.cmdFilesDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilesDelete.Location = New System.Drawing.Point(377, 3)
        Me.cmdFilesDelete.Name = "cmdFilesDelete"
        Me.cmdFilesDelete.Size = New System.Drawing.Size(35, 25)
        Me.cmdFilesDelete.TabIndex = 13
        Me.cmdFilesDelete.Values.Text = ""
        '
        'cmdFilesAdd
        '
        Me.cmdFilesAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilesAdd.Location = New System.Drawing.Point(336, 3)
        Me.cmdFilesAdd.Name = "cmdFilesAdd"
        Me.cmdFilesAdd.Size = New System.Drawing.Size(35, 25)
        Me.cmdFilesAdd.TabIndex = 15
        Me.cmdFilesAdd.Values.Image = Nothing
        Me.cmdFilesAdd.Values.Text = ""
        '
        'lstFiles
        '
        Me.lstFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.Location = New System.Drawing.Point(3, 34)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFiles.Size = New System.Drawing.Size(450, 227)
        Me.lstFiles.TabIndex = 14
        '
        'PageProperties
        '
        Me.PageProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PageProperties.CancelOverFinish = False
        Me.PageProperties.Controls.Add(Me.KryptonPanel2)
        Me.PageProperties.Description = "Legen Sie weitere Optionen für den Import fest."
        Me.PageProperties.FullPage = False
        Me.PageProperties.HelpEnabled = False
        Me.PageProperties.HelpVisible = False
        Me.PageProperties.LayoutName = "Card2"
        Me.PageProperties.Location = New System.Drawing.Point(0, 0)
        Me.PageProperties.Name = "PageProperties"
        Me.PageProperties.NextEnabled = False
        Me.PageProperties.NextPage = Nothing
        Me.PageProperties.PreviousPage = Nothing
        Me.PageProperties.Size = New System.Drawing.Size(484, 297)
        Me.PageProperties.TabIndex = 1
        Me.PageProperties.Title = "Importeigenschaften"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel2.Size = New System.Drawing.Size(484, 297)
        Me.KryptonPanel2.TabIndex = 4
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
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtMapping)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtKategorie)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtHerkunft)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(460, 288)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Importeigenschaften"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtMapping
        '
        Me.txtMapping.AllowedChars = ""
        Me.txtMapping.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMapping.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMapping.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMapping.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMapping.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtMapping.ButtonTabStop = False
        Me.txtMapping.ButtonToolTip = ""
        Me.txtMapping.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMapping.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMapping.ContextMenuInt = Nothing
        Me.txtMapping.DisplayMember = ""
        Me.txtMapping.DisplayText = ""
        Me.txtMapping.DropDownWidth = 80
        Me.txtMapping.EingabeToolTip = ""
        Me.txtMapping.Einheit = "Label1"
        Me.txtMapping.EinheitWidth = 30
        Me.txtMapping.ForeColor = System.Drawing.Color.Coral
        Me.txtMapping.IsButtonEnabled = True
        Me.txtMapping.IsButtonVisible = False
        Me.txtMapping.IsCheckForDistinctValues = True
        Me.txtMapping.IsCheckForListItems = False
        Me.txtMapping.IsDisableEvents = False
        Me.txtMapping.IsEinheitVisible = False
        Me.txtMapping.IsLabelBold = False
        Me.txtMapping.IsLabelVisible = True
        Me.txtMapping.IsMultiLine = False
        Me.txtMapping.IsReadOnly = False
        Me.txtMapping.IsShowActiveBackColor = False
        Me.txtMapping.IsShowReadOnlyBackColor = True
        Me.txtMapping.IsSorted = True
        Me.txtMapping.IsUseAdjustWidthComboBox = True
        Me.txtMapping.Label = "Mapping-Tabellen"
        Me.txtMapping.LabelWidth = 120
        Me.txtMapping.Location = New System.Drawing.Point(3, 68)
        Me.txtMapping.MaxLength = 0
        Me.txtMapping.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMapping.Name = "txtMapping"
        Me.txtMapping.OLEDBConnection = Nothing
        Me.txtMapping.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMapping.SelectOnFocus = True
        Me.txtMapping.SelectSQL = ""
        Me.txtMapping.Size = New System.Drawing.Size(439, 21)
        Me.txtMapping.TabIndex = 30
        Me.txtMapping.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMapping.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMapping.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMapping.TextColor = System.Drawing.Color.Black
        Me.txtMapping.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMapping.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMapping.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtMapping.Value = ""
        Me.txtMapping.ValueMember = ""
        '
        'txtKategorie
        '
        Me.txtKategorie.AllowedChars = "0123456789"
        Me.txtKategorie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKategorie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtKategorie.ButtonTabStop = False
        Me.txtKategorie.ButtonToolTip = ""
        Me.txtKategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKategorie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtKategorie.ContextMenuInt = Nothing
        Me.txtKategorie.DisplayMember = ""
        Me.txtKategorie.DisplayText = ""
        Me.txtKategorie.DropDownWidth = 80
        Me.txtKategorie.EingabeToolTip = ""
        Me.txtKategorie.Einheit = "Label1"
        Me.txtKategorie.EinheitWidth = 30
        Me.txtKategorie.ForeColor = System.Drawing.Color.Coral
        Me.txtKategorie.IsButtonEnabled = True
        Me.txtKategorie.IsButtonVisible = False
        Me.txtKategorie.IsCheckForDistinctValues = True
        Me.txtKategorie.IsCheckForListItems = False
        Me.txtKategorie.IsDisableEvents = False
        Me.txtKategorie.IsEinheitVisible = False
        Me.txtKategorie.IsLabelBold = False
        Me.txtKategorie.IsLabelVisible = True
        Me.txtKategorie.IsMultiLine = False
        Me.txtKategorie.IsReadOnly = False
        Me.txtKategorie.IsShowActiveBackColor = False
        Me.txtKategorie.IsShowReadOnlyBackColor = True
        Me.txtKategorie.IsSorted = True
        Me.txtKategorie.IsUseAdjustWidthComboBox = True
        Me.txtKategorie.Label = "Kategorie"
        Me.txtKategorie.LabelWidth = 120
        Me.txtKategorie.Location = New System.Drawing.Point(3, 41)
        Me.txtKategorie.MaxLength = 0
        Me.txtKategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKategorie.Name = "txtKategorie"
        Me.txtKategorie.OLEDBConnection = Nothing
        Me.txtKategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKategorie.SelectOnFocus = True
        Me.txtKategorie.SelectSQL = ""
        Me.txtKategorie.Size = New System.Drawing.Size(439, 21)
        Me.txtKategorie.TabIndex = 29
        Me.txtKategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKategorie.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKategorie.TextColor = System.Drawing.Color.Black
        Me.txtKategorie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKategorie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKategorie.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtKategorie.Value = ""
        Me.txtKategorie.ValueMember = ""
        '
        'txtHerkunft
        '
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = ""
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtHerkunft.DisplayMember = ""
        Me.txtHerkunft.ExcludeSearchColumns = CType(resources.GetObject("txtHerkunft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.ForeColor = System.Drawing.Color.Coral
        Me.txtHerkunft.InfoText = ""
        Me.txtHerkunft.IsButtonEnabled = True
        Me.txtHerkunft.IsClosePopupIfNone = True
        Me.txtHerkunft.IsLabelBold = False
        Me.txtHerkunft.IsLabelVisible = True
        Me.txtHerkunft.IsOpenPopupIfNone = True
        Me.txtHerkunft.IsReadOnly = False
        Me.txtHerkunft.IsResetTextOnValidate = True
        Me.txtHerkunft.IsShowActiveBackColor = False
        Me.txtHerkunft.IsShowAllIfNone = True
        Me.txtHerkunft.IsShowAllIfOnlyOneLeft = True
        Me.txtHerkunft.IsShowInfoTextTooltip = False
        Me.txtHerkunft.IsShowListToolTips = True
        Me.txtHerkunft.IsShowReadOnlyBackColor = True
        Me.txtHerkunft.IsSorted = True
        Me.txtHerkunft.Label = "Herkunft"
        Me.txtHerkunft.LabelWidth = 120
        Me.txtHerkunft.ListTimerInterval = 400
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(3, 14)
        Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(1)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(439, 21)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 28
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = CType(0, Long)
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Dropdown
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'frmAssiImportWinArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportWinArt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WinArt-Datenbank importieren"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.PageFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageFiles.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PageProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageProperties.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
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
    Friend WithEvents PageFiles As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdFilesClear As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdFilesDelete As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdFilesAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstFiles As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents PageProperties As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtMapping As NORNERIO.Standard.Controls.Eingabe
End Class
