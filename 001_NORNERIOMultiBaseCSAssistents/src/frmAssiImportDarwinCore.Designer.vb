<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportDarwinCore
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
        Me.Page_Filename = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_MappingFields = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txt_FieldName_Art = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_MappingValues = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.grp_ReferenceMapping = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdImportMapping = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdExportMapping = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdExportMappingItems = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.DataGrid_ValueMapping = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.cboValueMapping = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_UserFields = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstUserFields = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filename.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_MappingFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MappingFields.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.Page_MappingValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MappingValues.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_ReferenceMapping.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_ReferenceMapping.Panel.SuspendLayout()
        Me.grp_ReferenceMapping.SuspendLayout()
        CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page_UserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UserFields.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 380)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 380)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 380)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(404, 380)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 380)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_UserFields
        Me.WizardControl.Size = New System.Drawing.Size(484, 408)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Filename, Me.Page_MappingFields, Me.Page_MappingValues, Me.Page_UserFields}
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
        Me.WizardContainer.Controls.Add(Me.Page_Filename)
        Me.WizardContainer.Controls.Add(Me.Page_MappingFields)
        Me.WizardContainer.Controls.Add(Me.Page_MappingValues)
        Me.WizardContainer.Controls.Add(Me.Page_UserFields)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 297)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Filename
        '
        Me.Page_Filename.BackEnabled = False
        Me.Page_Filename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Filename.CancelOverFinish = False
        Me.Page_Filename.Controls.Add(Me.KryptonPanel1)
        Me.Page_Filename.FinishEnabled = False
        Me.Page_Filename.HelpEnabled = False
        Me.Page_Filename.HelpVisible = False
        Me.Page_Filename.Location = New System.Drawing.Point(0, 0)
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(484, 297)
        Me.Page_Filename.TabIndex = 0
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
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 288)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Darwin Core-Archiv auswählen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup1.UniqueName = "3f40988617c541a69d1dd2372d63d2bc"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleName = "Importdatei"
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
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsShowReadOnlyBackColor = True
        Me.txtFileName.IsSorted = True
        Me.txtFileName.IsUseAdjustWidthComboBox = True
        Me.txtFileName.Label = "Importdatei"
        Me.txtFileName.LabelWidth = 100
        Me.txtFileName.Location = New System.Drawing.Point(12, 15)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(435, 21)
        Me.txtFileName.TabIndex = 1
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
        'Page_MappingFields
        '
        Me.Page_MappingFields.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MappingFields.CancelOverFinish = False
        Me.Page_MappingFields.Controls.Add(Me.KryptonPanel2)
        Me.Page_MappingFields.FinishEnabled = False
        Me.Page_MappingFields.HelpEnabled = False
        Me.Page_MappingFields.HelpVisible = False
        Me.Page_MappingFields.Location = New System.Drawing.Point(0, 0)
        Me.Page_MappingFields.Name = "Page_MappingFields"
        Me.Page_MappingFields.Size = New System.Drawing.Size(484, 297)
        Me.Page_MappingFields.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel2.Size = New System.Drawing.Size(484, 297)
        Me.KryptonPanel2.TabIndex = 4
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup2})
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txt_FieldName_Art)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(460, 288)
        Me.KryptonHeaderGroup1.TabIndex = 3
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Feld-Mapping festlegen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup2.UniqueName = "3f40988617c541a69d1dd2372d63d2bc"
        '
        'txt_FieldName_Art
        '
        Me.txt_FieldName_Art.AccessibleName = "Art"
        Me.txt_FieldName_Art.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Art.AllowedChars = ""
        Me.txt_FieldName_Art.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_FieldName_Art.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txt_FieldName_Art.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txt_FieldName_Art.BackGroundColor = System.Drawing.Color.Empty
        Me.txt_FieldName_Art.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txt_FieldName_Art.ButtonImageUser = Nothing
        Me.txt_FieldName_Art.ButtonTabStop = False
        Me.txt_FieldName_Art.ButtonToolTip = "Werte anzeigen"
        Me.txt_FieldName_Art.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txt_FieldName_Art.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txt_FieldName_Art.ContextMenuInt = Nothing
        Me.txt_FieldName_Art.DisplayMember = ""
        Me.txt_FieldName_Art.DisplayText = ""
        Me.txt_FieldName_Art.DropDownWidth = 80
        Me.txt_FieldName_Art.EingabeToolTip = ""
        Me.txt_FieldName_Art.Einheit = "Label1"
        Me.txt_FieldName_Art.EinheitWidth = 30
        Me.txt_FieldName_Art.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txt_FieldName_Art.FileDialog_FilterIndex = 1
        Me.txt_FieldName_Art.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txt_FieldName_Art.FileDialog_ShowNewFolderButton = True
        Me.txt_FieldName_Art.ForeColor = System.Drawing.Color.Coral
        Me.txt_FieldName_Art.IsButtonEnabled = True
        Me.txt_FieldName_Art.IsButtonVisible = True
        Me.txt_FieldName_Art.IsCheckForDistinctValues = True
        Me.txt_FieldName_Art.IsCheckForListItems = False
        Me.txt_FieldName_Art.IsDisableEvents = False
        Me.txt_FieldName_Art.IsEinheitVisible = False
        Me.txt_FieldName_Art.IsLabelBold = False
        Me.txt_FieldName_Art.IsLabelVisible = True
        Me.txt_FieldName_Art.IsMultiLine = False
        Me.txt_FieldName_Art.IsReadOnly = False
        Me.txt_FieldName_Art.IsShowActiveBackColor = False
        Me.txt_FieldName_Art.IsShowReadOnlyBackColor = True
        Me.txt_FieldName_Art.IsSorted = True
        Me.txt_FieldName_Art.IsUseAdjustWidthComboBox = True
        Me.txt_FieldName_Art.Label = "Art"
        Me.txt_FieldName_Art.LabelWidth = 100
        Me.txt_FieldName_Art.Location = New System.Drawing.Point(12, 15)
        Me.txt_FieldName_Art.MaxLength = 0
        Me.txt_FieldName_Art.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txt_FieldName_Art.Name = "txt_FieldName_Art"
        Me.txt_FieldName_Art.OLEDBConnection = Nothing
        Me.txt_FieldName_Art.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txt_FieldName_Art.SelectOnFocus = True
        Me.txt_FieldName_Art.SelectSQL = ""
        Me.txt_FieldName_Art.Size = New System.Drawing.Size(435, 21)
        Me.txt_FieldName_Art.TabIndex = 3
        Me.txt_FieldName_Art.TagExt = Nothing
        Me.txt_FieldName_Art.TextActiveBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Art.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_FieldName_Art.TextBackColor = System.Drawing.Color.White
        Me.txt_FieldName_Art.TextBorderColor = Nothing
        Me.txt_FieldName_Art.TextColor = System.Drawing.Color.Black
        Me.txt_FieldName_Art.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txt_FieldName_Art.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txt_FieldName_Art.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txt_FieldName_Art.Value = ""
        Me.txt_FieldName_Art.ValueMember = ""
        '
        'Page_MappingValues
        '
        Me.Page_MappingValues.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MappingValues.CancelOverFinish = False
        Me.Page_MappingValues.Controls.Add(Me.KryptonPanel4)
        Me.Page_MappingValues.FinishEnabled = False
        Me.Page_MappingValues.HelpEnabled = False
        Me.Page_MappingValues.HelpVisible = False
        Me.Page_MappingValues.Location = New System.Drawing.Point(0, 0)
        Me.Page_MappingValues.Name = "Page_MappingValues"
        Me.Page_MappingValues.Size = New System.Drawing.Size(484, 297)
        Me.Page_MappingValues.TabIndex = 1
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.grp_ReferenceMapping)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel4.Size = New System.Drawing.Size(484, 297)
        Me.KryptonPanel4.TabIndex = 6
        '
        'grp_ReferenceMapping
        '
        Me.grp_ReferenceMapping.AllowButtonSpecToolTips = True
        Me.grp_ReferenceMapping.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grp_ReferenceMapping.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdImportMapping, Me.cmdExportMapping, Me.cmdExportMappingItems})
        Me.grp_ReferenceMapping.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_ReferenceMapping.HeaderVisibleSecondary = False
        Me.grp_ReferenceMapping.Location = New System.Drawing.Point(12, 6)
        Me.grp_ReferenceMapping.Name = "grp_ReferenceMapping"
        '
        'grp_ReferenceMapping.Panel
        '
        Me.grp_ReferenceMapping.Panel.Controls.Add(Me.DataGrid_ValueMapping)
        Me.grp_ReferenceMapping.Panel.Controls.Add(Me.cboValueMapping)
        Me.grp_ReferenceMapping.Size = New System.Drawing.Size(460, 288)
        Me.grp_ReferenceMapping.TabIndex = 4
        Me.grp_ReferenceMapping.ValuesPrimary.Heading = "Wertezuordnung definieren"
        Me.grp_ReferenceMapping.ValuesPrimary.Image = Nothing
        '
        'cmdImportMapping
        '
        Me.cmdImportMapping.ToolTipTitle = "Wertezuordnungen aus einer XML-Datei importieren"
        Me.cmdImportMapping.UniqueName = "65d9e147745f411ab73319947007df44"
        '
        'cmdExportMapping
        '
        Me.cmdExportMapping.ToolTipTitle = "Wertezuordnungen in eine XML-Datei exportieren"
        Me.cmdExportMapping.UniqueName = "bde072ccb592438eb5a9b6cca6b8175b"
        '
        'cmdExportMappingItems
        '
        Me.cmdExportMappingItems.ToolTipTitle = "Wertzuordnungen exportieren"
        Me.cmdExportMappingItems.UniqueName = "f9c3351eb0da4760a3396368d988c8f8"
        '
        'DataGrid_ValueMapping
        '
        Me.DataGrid_ValueMapping.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_ValueMapping.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.DataGrid_ValueMapping.Location = New System.Drawing.Point(2, 50)
        Me.DataGrid_ValueMapping.Name = "DataGrid_ValueMapping"
        Me.DataGrid_ValueMapping.RowTemplate.Height = 24
        Me.DataGrid_ValueMapping.Size = New System.Drawing.Size(453, 208)
        Me.DataGrid_ValueMapping.TabIndex = 3
        '
        'cboValueMapping
        '
        Me.cboValueMapping.AccessibleName = "Zielfeld"
        Me.cboValueMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboValueMapping.AllowedChars = ""
        Me.cboValueMapping.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboValueMapping.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboValueMapping.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboValueMapping.BackGroundColor = System.Drawing.Color.Empty
        Me.cboValueMapping.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboValueMapping.ButtonImageUser = Nothing
        Me.cboValueMapping.ButtonTabStop = False
        Me.cboValueMapping.ButtonToolTip = ""
        Me.cboValueMapping.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboValueMapping.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboValueMapping.ContextMenuInt = Nothing
        Me.cboValueMapping.DisplayMember = ""
        Me.cboValueMapping.DisplayText = ""
        Me.cboValueMapping.DropDownWidth = 80
        Me.cboValueMapping.EingabeToolTip = ""
        Me.cboValueMapping.Einheit = "Label1"
        Me.cboValueMapping.EinheitWidth = 30
        Me.cboValueMapping.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboValueMapping.FileDialog_FilterIndex = 1
        Me.cboValueMapping.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboValueMapping.FileDialog_ShowNewFolderButton = True
        Me.cboValueMapping.ForeColor = System.Drawing.Color.Coral
        Me.cboValueMapping.IsButtonEnabled = True
        Me.cboValueMapping.IsButtonVisible = False
        Me.cboValueMapping.IsCheckForDistinctValues = True
        Me.cboValueMapping.IsCheckForListItems = False
        Me.cboValueMapping.IsDisableEvents = False
        Me.cboValueMapping.IsEinheitVisible = False
        Me.cboValueMapping.IsLabelBold = False
        Me.cboValueMapping.IsLabelVisible = True
        Me.cboValueMapping.IsMultiLine = False
        Me.cboValueMapping.IsReadOnly = False
        Me.cboValueMapping.IsShowActiveBackColor = False
        Me.cboValueMapping.IsShowReadOnlyBackColor = True
        Me.cboValueMapping.IsSorted = True
        Me.cboValueMapping.IsUseAdjustWidthComboBox = True
        Me.cboValueMapping.Label = "Zielfeld"
        Me.cboValueMapping.LabelWidth = 100
        Me.cboValueMapping.Location = New System.Drawing.Point(12, 14)
        Me.cboValueMapping.MaxLength = 0
        Me.cboValueMapping.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboValueMapping.Name = "cboValueMapping"
        Me.cboValueMapping.OLEDBConnection = Nothing
        Me.cboValueMapping.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboValueMapping.SelectOnFocus = True
        Me.cboValueMapping.SelectSQL = ""
        Me.cboValueMapping.Size = New System.Drawing.Size(435, 21)
        Me.cboValueMapping.TabIndex = 2
        Me.cboValueMapping.TagExt = Nothing
        Me.cboValueMapping.TextActiveBackColor = System.Drawing.Color.White
        Me.cboValueMapping.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboValueMapping.TextBackColor = System.Drawing.Color.White
        Me.cboValueMapping.TextBorderColor = Nothing
        Me.cboValueMapping.TextColor = System.Drawing.Color.Black
        Me.cboValueMapping.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboValueMapping.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboValueMapping.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboValueMapping.Value = ""
        Me.cboValueMapping.ValueMember = ""
        '
        'Page_UserFields
        '
        Me.Page_UserFields.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_UserFields.CancelOverFinish = False
        Me.Page_UserFields.Controls.Add(Me.KryptonPanel3)
        Me.Page_UserFields.HelpEnabled = False
        Me.Page_UserFields.HelpVisible = False
        Me.Page_UserFields.Location = New System.Drawing.Point(0, 0)
        Me.Page_UserFields.Name = "Page_UserFields"
        Me.Page_UserFields.NextEnabled = False
        Me.Page_UserFields.Size = New System.Drawing.Size(484, 297)
        Me.Page_UserFields.TabIndex = 2
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel3.Size = New System.Drawing.Size(484, 297)
        Me.KryptonPanel3.TabIndex = 5
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup3})
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.lstUserFields)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(460, 288)
        Me.KryptonHeaderGroup2.TabIndex = 3
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Zusatzfelder übernehmen"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup3
        '
        Me.ButtonSpecHeaderGroup3.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup3.UniqueName = "3f40988617c541a69d1dd2372d63d2bc"
        '
        'lstUserFields
        '
        Me.lstUserFields.CheckOnClick = True
        Me.lstUserFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUserFields.Location = New System.Drawing.Point(0, 0)
        Me.lstUserFields.Name = "lstUserFields"
        Me.lstUserFields.Size = New System.Drawing.Size(458, 265)
        Me.lstUserFields.Sorted = True
        Me.lstUserFields.TabIndex = 1
        '
        'frmAssiImportDarwinCore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportDarwinCore"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Darwin Core-Archiv importieren"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_MappingFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MappingFields.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.Page_MappingValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MappingValues.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.grp_ReferenceMapping.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ReferenceMapping.Panel.ResumeLayout(False)
        CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ReferenceMapping.ResumeLayout(False)
        CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page_UserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UserFields.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Filename As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_MappingValues As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents grp_ReferenceMapping As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdImportMapping As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdExportMapping As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdExportMappingItems As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents DataGrid_ValueMapping As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents cboValueMapping As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_MappingFields As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txt_FieldName_Art As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_UserFields As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup3 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents lstUserFields As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
End Class
