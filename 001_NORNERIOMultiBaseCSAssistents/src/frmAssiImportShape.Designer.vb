<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportShape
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

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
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
        Me.Page_ShapeFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboDataTable = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Referenzsystem = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.Page_Elementauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboShapeField_IDOrtFFHBFN = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboShapeField_GUID_Ort = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboShapeField_Synonyme = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboShapeField_Nummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboShapeField_Bemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboShapeField_Bezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Properties = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkImportAsBeobachtungsort = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboOrtstyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkImportAsGroups = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkImportShapeData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Properties_Transponierte_Orte = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtArt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtModultyp = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.WizardControl,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.WizardControl.GridBagLayout,System.ComponentModel.ISupportInitialize).BeginInit
        Me.WizardControl.SuspendLayout
        CType(Me.PictureBox,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GradientPanel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GradientPanel.SuspendLayout
        Me.WizardContainer.SuspendLayout
        CType(Me.Page_ShapeFile,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_ShapeFile.SuspendLayout
        CType(Me.KryptonPanel1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.KryptonPanel1.SuspendLayout
        CType(Me.GroupBox1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GroupBox1.Panel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox1.Panel.SuspendLayout
        Me.GroupBox1.SuspendLayout
        CType(Me.Page_Referenzsystem,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_Referenzsystem.SuspendLayout
        CType(Me.KryptonPanel2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.KryptonPanel2.SuspendLayout
        CType(Me.GroupBox2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GroupBox2.Panel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox2.Panel.SuspendLayout
        Me.GroupBox2.SuspendLayout
        CType(Me.Page_Elementauswahl,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_Elementauswahl.SuspendLayout
        CType(Me.KryptonPanel3,System.ComponentModel.ISupportInitialize).BeginInit
        Me.KryptonPanel3.SuspendLayout
        CType(Me.GroupBox3,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GroupBox3.Panel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox3.Panel.SuspendLayout
        Me.GroupBox3.SuspendLayout
        CType(Me.Page_Properties,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_Properties.SuspendLayout
        CType(Me.KryptonPanel4,System.ComponentModel.ISupportInitialize).BeginInit
        Me.KryptonPanel4.SuspendLayout
        CType(Me.GroupBox4,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.GroupBox4.Panel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox4.Panel.SuspendLayout
        Me.GroupBox4.SuspendLayout
        CType(Me.Page_Properties_Transponierte_Orte,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Page_Properties_Transponierte_Orte.SuspendLayout
        CType(Me.KryptonPanel5,System.ComponentModel.ISupportInitialize).BeginInit
        Me.KryptonPanel5.SuspendLayout
        CType(Me.KryptonGroupBox1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.KryptonGroupBox1.Panel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.KryptonGroupBox1.Panel.SuspendLayout
        Me.KryptonGroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(301, 333)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(221, 333)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = false
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(456, 333)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        '
        'WizardControl.GridBagLayout
        '
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(456, 419)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = false
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(376, 333)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Referenzsystem
        Me.WizardControl.Size = New System.Drawing.Size(536, 361)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_ShapeFile, Me.Page_Referenzsystem, Me.Page_Elementauswahl, Me.Page_Properties, Me.Page_Properties_Transponierte_Orte}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(465, 4)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(61, 61)
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = false
        Me.PictureBox.Visible = false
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
        Me.GradientPanel.Size = New System.Drawing.Size(536, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = true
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
        Me.lblDescription.Size = New System.Drawing.Size(439, 35)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page"
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_ShapeFile)
        Me.WizardContainer.Controls.Add(Me.Page_Referenzsystem)
        Me.WizardContainer.Controls.Add(Me.Page_Elementauswahl)
        Me.WizardContainer.Controls.Add(Me.Page_Properties)
        Me.WizardContainer.Controls.Add(Me.Page_Properties_Transponierte_Orte)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(536, 250)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.BackEnabled = false
        Me.Page_ShapeFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFile.CancelOverFinish = false
        Me.Page_ShapeFile.Controls.Add(Me.KryptonPanel1)
        Me.Page_ShapeFile.FinishEnabled = false
        Me.Page_ShapeFile.HelpEnabled = false
        Me.Page_ShapeFile.HelpVisible = false
        Me.Page_ShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(536, 250)
        Me.Page_ShapeFile.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(536, 250)
        Me.KryptonPanel1.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = false
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.cboDataTable)
        Me.GroupBox1.Panel.Controls.Add(Me.txtShapeFile)
        Me.GroupBox1.Size = New System.Drawing.Size(512, 241)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Shape-Datei auswählen"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'cboDataTable
        '
        Me.cboDataTable.AccessibleName = "Tabellenblatt"
        Me.cboDataTable.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboDataTable.AllowedChars = ""
        Me.cboDataTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboDataTable.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDataTable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDataTable.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDataTable.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDataTable.ButtonImageUser = Nothing
        Me.cboDataTable.ButtonTabStop = false
        Me.cboDataTable.ButtonToolTip = ""
        Me.cboDataTable.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDataTable.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboDataTable.ContextMenuInt = Nothing
        Me.cboDataTable.DisplayMember = ""
        Me.cboDataTable.DisplayText = ""
        Me.cboDataTable.DropDownWidth = 80
        Me.cboDataTable.EingabeToolTip = ""
        Me.cboDataTable.Einheit = "Label1"
        Me.cboDataTable.EinheitWidth = 30
        Me.cboDataTable.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboDataTable.FileDialog_FilterIndex = 1
        Me.cboDataTable.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboDataTable.FileDialog_ShowNewFolderButton = true
        Me.cboDataTable.ForeColor = System.Drawing.Color.Coral
        Me.cboDataTable.IsButtonEnabled = true
        Me.cboDataTable.IsButtonVisible = false
        Me.cboDataTable.IsCheckForDistinctValues = true
        Me.cboDataTable.IsCheckForListItems = false
        Me.cboDataTable.IsDisableEvents = false
        Me.cboDataTable.IsEinheitVisible = false
        Me.cboDataTable.IsLabelBold = false
        Me.cboDataTable.IsLabelVisible = true
        Me.cboDataTable.IsMultiLine = false
        Me.cboDataTable.IsReadOnly = false
        Me.cboDataTable.IsShowActiveBackColor = false
        Me.cboDataTable.IsShowReadOnlyBackColor = true
        Me.cboDataTable.IsSorted = true
        Me.cboDataTable.IsUseAdjustWidthComboBox = true
        Me.cboDataTable.Label = "Tabellenblatt"
        Me.cboDataTable.LabelWidth = 100
        Me.cboDataTable.Location = New System.Drawing.Point(11, 42)
        Me.cboDataTable.MaxLength = 0
        Me.cboDataTable.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDataTable.Name = "cboDataTable"
        Me.cboDataTable.OLEDBConnection = Nothing
        Me.cboDataTable.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDataTable.SelectOnFocus = true
        Me.cboDataTable.SelectSQL = ""
        Me.cboDataTable.Size = New System.Drawing.Size(490, 21)
        Me.cboDataTable.TabIndex = 2
        Me.cboDataTable.TagExt = Nothing
        Me.cboDataTable.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDataTable.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDataTable.TextBackColor = System.Drawing.Color.White
        Me.cboDataTable.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboDataTable.TextColor = System.Drawing.Color.Black
        Me.cboDataTable.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboDataTable.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDataTable.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboDataTable.Value = ""
        Me.cboDataTable.ValueMember = ""
        Me.cboDataTable.Visible = false
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleName = "Importdatei"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonImageUser = Nothing
        Me.txtShapeFile.ButtonTabStop = false
        Me.txtShapeFile.ButtonToolTip = ""
        Me.txtShapeFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeFile.ContextMenuInt = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.DropDownWidth = 80
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.Einheit = "Label1"
        Me.txtShapeFile.EinheitWidth = 30
        Me.txtShapeFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeFile.FileDialog_FilterIndex = 1
        Me.txtShapeFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeFile.FileDialog_ShowNewFolderButton = true
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = true
        Me.txtShapeFile.IsButtonVisible = true
        Me.txtShapeFile.IsCheckForDistinctValues = true
        Me.txtShapeFile.IsCheckForListItems = false
        Me.txtShapeFile.IsDisableEvents = false
        Me.txtShapeFile.IsEinheitVisible = false
        Me.txtShapeFile.IsLabelBold = false
        Me.txtShapeFile.IsLabelVisible = true
        Me.txtShapeFile.IsMultiLine = false
        Me.txtShapeFile.IsReadOnly = false
        Me.txtShapeFile.IsShowActiveBackColor = false
        Me.txtShapeFile.IsShowReadOnlyBackColor = true
        Me.txtShapeFile.IsSorted = true
        Me.txtShapeFile.IsUseAdjustWidthComboBox = true
        Me.txtShapeFile.Label = "Importdatei"
        Me.txtShapeFile.LabelWidth = 100
        Me.txtShapeFile.Location = New System.Drawing.Point(11, 15)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = true
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(490, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'Page_Referenzsystem
        '
        Me.Page_Referenzsystem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Referenzsystem.CancelOverFinish = false
        Me.Page_Referenzsystem.Controls.Add(Me.KryptonPanel2)
        Me.Page_Referenzsystem.FinishEnabled = false
        Me.Page_Referenzsystem.HelpVisible = false
        Me.Page_Referenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.Page_Referenzsystem.Name = "Page_Referenzsystem"
        Me.Page_Referenzsystem.Size = New System.Drawing.Size(536, 250)
        Me.Page_Referenzsystem.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(536, 250)
        Me.KryptonPanel2.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox2.HeaderVisibleSecondary = false
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        '
        'GroupBox2.Panel
        '
        Me.GroupBox2.Panel.Controls.Add(Me.cboEPSG)
        Me.GroupBox2.Size = New System.Drawing.Size(512, 241)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.ValuesPrimary.Heading = "Referenzsystem auswählen"
        Me.GroupBox2.ValuesPrimary.Image = Nothing
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
        Me.cboEPSG.IsLabelBold = false
        Me.cboEPSG.IsLabelVisible = false
        Me.cboEPSG.IsReadOnly = false
        Me.cboEPSG.IsShowActiveBackColor = false
        Me.cboEPSG.IsShowReadOnlyBackColor = true
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(11, 15)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(490, 21)
        Me.cboEPSG.TabIndex = 1
        Me.cboEPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBackColor = System.Drawing.Color.White
        Me.cboEPSG.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboEPSG.TextColor = System.Drawing.Color.Black
        Me.cboEPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboEPSG.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Elementauswahl.CancelOverFinish = false
        Me.Page_Elementauswahl.Controls.Add(Me.KryptonPanel3)
        Me.Page_Elementauswahl.FinishEnabled = false
        Me.Page_Elementauswahl.HelpVisible = false
        Me.Page_Elementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(536, 250)
        Me.Page_Elementauswahl.TabIndex = 2
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(536, 250)
        Me.KryptonPanel3.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox3.HeaderVisibleSecondary = false
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        '
        'GroupBox3.Panel
        '
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_IDOrtFFHBFN)
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_GUID_Ort)
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_Synonyme)
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_Nummer)
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_Bemerkung)
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_Bezeichnung)
        Me.GroupBox3.Size = New System.Drawing.Size(512, 241)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.ValuesPrimary.Heading = "Datenfelder"
        Me.GroupBox3.ValuesPrimary.Image = Nothing
        '
        'cboShapeField_IDOrtFFHBFN
        '
        Me.cboShapeField_IDOrtFFHBFN.AccessibleName = "Ortskennung (BfN)"
        Me.cboShapeField_IDOrtFFHBFN.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField_IDOrtFFHBFN.AllowedChars = ""
        Me.cboShapeField_IDOrtFFHBFN.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_IDOrtFFHBFN.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField_IDOrtFFHBFN.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField_IDOrtFFHBFN.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField_IDOrtFFHBFN.ButtonImageUser = Nothing
        Me.cboShapeField_IDOrtFFHBFN.ButtonTabStop = false
        Me.cboShapeField_IDOrtFFHBFN.ButtonToolTip = ""
        Me.cboShapeField_IDOrtFFHBFN.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField_IDOrtFFHBFN.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField_IDOrtFFHBFN.ContextMenuInt = Nothing
        Me.cboShapeField_IDOrtFFHBFN.DisplayMember = ""
        Me.cboShapeField_IDOrtFFHBFN.DisplayText = ""
        Me.cboShapeField_IDOrtFFHBFN.DropDownWidth = 80
        Me.cboShapeField_IDOrtFFHBFN.EingabeToolTip = ""
        Me.cboShapeField_IDOrtFFHBFN.Einheit = "Label1"
        Me.cboShapeField_IDOrtFFHBFN.EinheitWidth = 30
        Me.cboShapeField_IDOrtFFHBFN.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField_IDOrtFFHBFN.FileDialog_FilterIndex = 1
        Me.cboShapeField_IDOrtFFHBFN.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField_IDOrtFFHBFN.FileDialog_ShowNewFolderButton = true
        Me.cboShapeField_IDOrtFFHBFN.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField_IDOrtFFHBFN.IsButtonEnabled = true
        Me.cboShapeField_IDOrtFFHBFN.IsButtonVisible = false
        Me.cboShapeField_IDOrtFFHBFN.IsCheckForDistinctValues = true
        Me.cboShapeField_IDOrtFFHBFN.IsCheckForListItems = false
        Me.cboShapeField_IDOrtFFHBFN.IsDisableEvents = false
        Me.cboShapeField_IDOrtFFHBFN.IsEinheitVisible = false
        Me.cboShapeField_IDOrtFFHBFN.IsLabelBold = false
        Me.cboShapeField_IDOrtFFHBFN.IsLabelVisible = true
        Me.cboShapeField_IDOrtFFHBFN.IsMultiLine = false
        Me.cboShapeField_IDOrtFFHBFN.IsReadOnly = false
        Me.cboShapeField_IDOrtFFHBFN.IsShowActiveBackColor = false
        Me.cboShapeField_IDOrtFFHBFN.IsShowReadOnlyBackColor = true
        Me.cboShapeField_IDOrtFFHBFN.IsSorted = true
        Me.cboShapeField_IDOrtFFHBFN.IsUseAdjustWidthComboBox = true
        Me.cboShapeField_IDOrtFFHBFN.Label = "Ortskennung (BfN)"
        Me.cboShapeField_IDOrtFFHBFN.LabelWidth = 120
        Me.cboShapeField_IDOrtFFHBFN.Location = New System.Drawing.Point(10, 145)
        Me.cboShapeField_IDOrtFFHBFN.MaxLength = 0
        Me.cboShapeField_IDOrtFFHBFN.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_IDOrtFFHBFN.Name = "cboShapeField_IDOrtFFHBFN"
        Me.cboShapeField_IDOrtFFHBFN.OLEDBConnection = Nothing
        Me.cboShapeField_IDOrtFFHBFN.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField_IDOrtFFHBFN.SelectOnFocus = true
        Me.cboShapeField_IDOrtFFHBFN.SelectSQL = ""
        Me.cboShapeField_IDOrtFFHBFN.Size = New System.Drawing.Size(490, 21)
        Me.cboShapeField_IDOrtFFHBFN.TabIndex = 5
        Me.cboShapeField_IDOrtFFHBFN.TagExt = Nothing
        Me.cboShapeField_IDOrtFFHBFN.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField_IDOrtFFHBFN.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_IDOrtFFHBFN.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_IDOrtFFHBFN.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboShapeField_IDOrtFFHBFN.TextColor = System.Drawing.Color.Black
        Me.cboShapeField_IDOrtFFHBFN.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboShapeField_IDOrtFFHBFN.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField_IDOrtFFHBFN.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField_IDOrtFFHBFN.Value = ""
        Me.cboShapeField_IDOrtFFHBFN.ValueMember = ""
        '
        'cboShapeField_GUID_Ort
        '
        Me.cboShapeField_GUID_Ort.AccessibleName = "GUID_Ort"
        Me.cboShapeField_GUID_Ort.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField_GUID_Ort.AllowedChars = ""
        Me.cboShapeField_GUID_Ort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboShapeField_GUID_Ort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_GUID_Ort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField_GUID_Ort.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField_GUID_Ort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField_GUID_Ort.ButtonImageUser = Nothing
        Me.cboShapeField_GUID_Ort.ButtonTabStop = false
        Me.cboShapeField_GUID_Ort.ButtonToolTip = ""
        Me.cboShapeField_GUID_Ort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField_GUID_Ort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField_GUID_Ort.ContextMenuInt = Nothing
        Me.cboShapeField_GUID_Ort.DisplayMember = ""
        Me.cboShapeField_GUID_Ort.DisplayText = ""
        Me.cboShapeField_GUID_Ort.DropDownWidth = 80
        Me.cboShapeField_GUID_Ort.EingabeToolTip = ""
        Me.cboShapeField_GUID_Ort.Einheit = "Label1"
        Me.cboShapeField_GUID_Ort.EinheitWidth = 30
        Me.cboShapeField_GUID_Ort.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField_GUID_Ort.FileDialog_FilterIndex = 1
        Me.cboShapeField_GUID_Ort.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField_GUID_Ort.FileDialog_ShowNewFolderButton = true
        Me.cboShapeField_GUID_Ort.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField_GUID_Ort.IsButtonEnabled = true
        Me.cboShapeField_GUID_Ort.IsButtonVisible = false
        Me.cboShapeField_GUID_Ort.IsCheckForDistinctValues = true
        Me.cboShapeField_GUID_Ort.IsCheckForListItems = false
        Me.cboShapeField_GUID_Ort.IsDisableEvents = false
        Me.cboShapeField_GUID_Ort.IsEinheitVisible = false
        Me.cboShapeField_GUID_Ort.IsLabelBold = false
        Me.cboShapeField_GUID_Ort.IsLabelVisible = true
        Me.cboShapeField_GUID_Ort.IsMultiLine = false
        Me.cboShapeField_GUID_Ort.IsReadOnly = false
        Me.cboShapeField_GUID_Ort.IsShowActiveBackColor = false
        Me.cboShapeField_GUID_Ort.IsShowReadOnlyBackColor = true
        Me.cboShapeField_GUID_Ort.IsSorted = true
        Me.cboShapeField_GUID_Ort.IsUseAdjustWidthComboBox = true
        Me.cboShapeField_GUID_Ort.Label = "GUID_Ort"
        Me.cboShapeField_GUID_Ort.LabelWidth = 120
        Me.cboShapeField_GUID_Ort.Location = New System.Drawing.Point(10, 10)
        Me.cboShapeField_GUID_Ort.MaxLength = 0
        Me.cboShapeField_GUID_Ort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_GUID_Ort.Name = "cboShapeField_GUID_Ort"
        Me.cboShapeField_GUID_Ort.OLEDBConnection = Nothing
        Me.cboShapeField_GUID_Ort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField_GUID_Ort.SelectOnFocus = true
        Me.cboShapeField_GUID_Ort.SelectSQL = ""
        Me.cboShapeField_GUID_Ort.Size = New System.Drawing.Size(490, 21)
        Me.cboShapeField_GUID_Ort.TabIndex = 0
        Me.cboShapeField_GUID_Ort.TagExt = Nothing
        Me.cboShapeField_GUID_Ort.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField_GUID_Ort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_GUID_Ort.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_GUID_Ort.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboShapeField_GUID_Ort.TextColor = System.Drawing.Color.Black
        Me.cboShapeField_GUID_Ort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboShapeField_GUID_Ort.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField_GUID_Ort.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField_GUID_Ort.Value = ""
        Me.cboShapeField_GUID_Ort.ValueMember = ""
        '
        'cboShapeField_Synonyme
        '
        Me.cboShapeField_Synonyme.AccessibleName = "Synonyme"
        Me.cboShapeField_Synonyme.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField_Synonyme.AllowedChars = ""
        Me.cboShapeField_Synonyme.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_Synonyme.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField_Synonyme.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField_Synonyme.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField_Synonyme.ButtonImageUser = Nothing
        Me.cboShapeField_Synonyme.ButtonTabStop = false
        Me.cboShapeField_Synonyme.ButtonToolTip = ""
        Me.cboShapeField_Synonyme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField_Synonyme.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField_Synonyme.ContextMenuInt = Nothing
        Me.cboShapeField_Synonyme.DisplayMember = ""
        Me.cboShapeField_Synonyme.DisplayText = ""
        Me.cboShapeField_Synonyme.DropDownWidth = 80
        Me.cboShapeField_Synonyme.EingabeToolTip = ""
        Me.cboShapeField_Synonyme.Einheit = "Label1"
        Me.cboShapeField_Synonyme.EinheitWidth = 30
        Me.cboShapeField_Synonyme.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField_Synonyme.FileDialog_FilterIndex = 1
        Me.cboShapeField_Synonyme.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField_Synonyme.FileDialog_ShowNewFolderButton = true
        Me.cboShapeField_Synonyme.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField_Synonyme.IsButtonEnabled = true
        Me.cboShapeField_Synonyme.IsButtonVisible = false
        Me.cboShapeField_Synonyme.IsCheckForDistinctValues = true
        Me.cboShapeField_Synonyme.IsCheckForListItems = false
        Me.cboShapeField_Synonyme.IsDisableEvents = false
        Me.cboShapeField_Synonyme.IsEinheitVisible = false
        Me.cboShapeField_Synonyme.IsLabelBold = false
        Me.cboShapeField_Synonyme.IsLabelVisible = true
        Me.cboShapeField_Synonyme.IsMultiLine = false
        Me.cboShapeField_Synonyme.IsReadOnly = false
        Me.cboShapeField_Synonyme.IsShowActiveBackColor = false
        Me.cboShapeField_Synonyme.IsShowReadOnlyBackColor = true
        Me.cboShapeField_Synonyme.IsSorted = true
        Me.cboShapeField_Synonyme.IsUseAdjustWidthComboBox = true
        Me.cboShapeField_Synonyme.Label = "Synonyme"
        Me.cboShapeField_Synonyme.LabelWidth = 120
        Me.cboShapeField_Synonyme.Location = New System.Drawing.Point(10, 118)
        Me.cboShapeField_Synonyme.MaxLength = 0
        Me.cboShapeField_Synonyme.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_Synonyme.Name = "cboShapeField_Synonyme"
        Me.cboShapeField_Synonyme.OLEDBConnection = Nothing
        Me.cboShapeField_Synonyme.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField_Synonyme.SelectOnFocus = true
        Me.cboShapeField_Synonyme.SelectSQL = ""
        Me.cboShapeField_Synonyme.Size = New System.Drawing.Size(490, 21)
        Me.cboShapeField_Synonyme.TabIndex = 4
        Me.cboShapeField_Synonyme.TagExt = Nothing
        Me.cboShapeField_Synonyme.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField_Synonyme.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_Synonyme.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_Synonyme.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboShapeField_Synonyme.TextColor = System.Drawing.Color.Black
        Me.cboShapeField_Synonyme.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboShapeField_Synonyme.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField_Synonyme.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField_Synonyme.Value = ""
        Me.cboShapeField_Synonyme.ValueMember = ""
        '
        'cboShapeField_Nummer
        '
        Me.cboShapeField_Nummer.AccessibleName = "Nummer"
        Me.cboShapeField_Nummer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField_Nummer.AllowedChars = ""
        Me.cboShapeField_Nummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_Nummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField_Nummer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField_Nummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField_Nummer.ButtonImageUser = Nothing
        Me.cboShapeField_Nummer.ButtonTabStop = false
        Me.cboShapeField_Nummer.ButtonToolTip = ""
        Me.cboShapeField_Nummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField_Nummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField_Nummer.ContextMenuInt = Nothing
        Me.cboShapeField_Nummer.DisplayMember = ""
        Me.cboShapeField_Nummer.DisplayText = ""
        Me.cboShapeField_Nummer.DropDownWidth = 80
        Me.cboShapeField_Nummer.EingabeToolTip = ""
        Me.cboShapeField_Nummer.Einheit = "Label1"
        Me.cboShapeField_Nummer.EinheitWidth = 30
        Me.cboShapeField_Nummer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField_Nummer.FileDialog_FilterIndex = 1
        Me.cboShapeField_Nummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField_Nummer.FileDialog_ShowNewFolderButton = true
        Me.cboShapeField_Nummer.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField_Nummer.IsButtonEnabled = true
        Me.cboShapeField_Nummer.IsButtonVisible = false
        Me.cboShapeField_Nummer.IsCheckForDistinctValues = true
        Me.cboShapeField_Nummer.IsCheckForListItems = false
        Me.cboShapeField_Nummer.IsDisableEvents = false
        Me.cboShapeField_Nummer.IsEinheitVisible = false
        Me.cboShapeField_Nummer.IsLabelBold = false
        Me.cboShapeField_Nummer.IsLabelVisible = true
        Me.cboShapeField_Nummer.IsMultiLine = false
        Me.cboShapeField_Nummer.IsReadOnly = false
        Me.cboShapeField_Nummer.IsShowActiveBackColor = false
        Me.cboShapeField_Nummer.IsShowReadOnlyBackColor = true
        Me.cboShapeField_Nummer.IsSorted = true
        Me.cboShapeField_Nummer.IsUseAdjustWidthComboBox = true
        Me.cboShapeField_Nummer.Label = "Nummer"
        Me.cboShapeField_Nummer.LabelWidth = 120
        Me.cboShapeField_Nummer.Location = New System.Drawing.Point(10, 91)
        Me.cboShapeField_Nummer.MaxLength = 0
        Me.cboShapeField_Nummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_Nummer.Name = "cboShapeField_Nummer"
        Me.cboShapeField_Nummer.OLEDBConnection = Nothing
        Me.cboShapeField_Nummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField_Nummer.SelectOnFocus = true
        Me.cboShapeField_Nummer.SelectSQL = ""
        Me.cboShapeField_Nummer.Size = New System.Drawing.Size(490, 21)
        Me.cboShapeField_Nummer.TabIndex = 3
        Me.cboShapeField_Nummer.TagExt = Nothing
        Me.cboShapeField_Nummer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField_Nummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_Nummer.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_Nummer.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboShapeField_Nummer.TextColor = System.Drawing.Color.Black
        Me.cboShapeField_Nummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboShapeField_Nummer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField_Nummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField_Nummer.Value = ""
        Me.cboShapeField_Nummer.ValueMember = ""
        '
        'cboShapeField_Bemerkung
        '
        Me.cboShapeField_Bemerkung.AccessibleName = "Bemerkung"
        Me.cboShapeField_Bemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField_Bemerkung.AllowedChars = ""
        Me.cboShapeField_Bemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_Bemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField_Bemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField_Bemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField_Bemerkung.ButtonImageUser = Nothing
        Me.cboShapeField_Bemerkung.ButtonTabStop = false
        Me.cboShapeField_Bemerkung.ButtonToolTip = ""
        Me.cboShapeField_Bemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField_Bemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField_Bemerkung.ContextMenuInt = Nothing
        Me.cboShapeField_Bemerkung.DisplayMember = ""
        Me.cboShapeField_Bemerkung.DisplayText = ""
        Me.cboShapeField_Bemerkung.DropDownWidth = 80
        Me.cboShapeField_Bemerkung.EingabeToolTip = ""
        Me.cboShapeField_Bemerkung.Einheit = "Label1"
        Me.cboShapeField_Bemerkung.EinheitWidth = 30
        Me.cboShapeField_Bemerkung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField_Bemerkung.FileDialog_FilterIndex = 1
        Me.cboShapeField_Bemerkung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField_Bemerkung.FileDialog_ShowNewFolderButton = true
        Me.cboShapeField_Bemerkung.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField_Bemerkung.IsButtonEnabled = true
        Me.cboShapeField_Bemerkung.IsButtonVisible = false
        Me.cboShapeField_Bemerkung.IsCheckForDistinctValues = true
        Me.cboShapeField_Bemerkung.IsCheckForListItems = false
        Me.cboShapeField_Bemerkung.IsDisableEvents = false
        Me.cboShapeField_Bemerkung.IsEinheitVisible = false
        Me.cboShapeField_Bemerkung.IsLabelBold = false
        Me.cboShapeField_Bemerkung.IsLabelVisible = true
        Me.cboShapeField_Bemerkung.IsMultiLine = false
        Me.cboShapeField_Bemerkung.IsReadOnly = false
        Me.cboShapeField_Bemerkung.IsShowActiveBackColor = false
        Me.cboShapeField_Bemerkung.IsShowReadOnlyBackColor = true
        Me.cboShapeField_Bemerkung.IsSorted = true
        Me.cboShapeField_Bemerkung.IsUseAdjustWidthComboBox = true
        Me.cboShapeField_Bemerkung.Label = "Bemerkung"
        Me.cboShapeField_Bemerkung.LabelWidth = 120
        Me.cboShapeField_Bemerkung.Location = New System.Drawing.Point(10, 64)
        Me.cboShapeField_Bemerkung.MaxLength = 0
        Me.cboShapeField_Bemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_Bemerkung.Name = "cboShapeField_Bemerkung"
        Me.cboShapeField_Bemerkung.OLEDBConnection = Nothing
        Me.cboShapeField_Bemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField_Bemerkung.SelectOnFocus = true
        Me.cboShapeField_Bemerkung.SelectSQL = ""
        Me.cboShapeField_Bemerkung.Size = New System.Drawing.Size(490, 21)
        Me.cboShapeField_Bemerkung.TabIndex = 2
        Me.cboShapeField_Bemerkung.TagExt = Nothing
        Me.cboShapeField_Bemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField_Bemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_Bemerkung.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_Bemerkung.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboShapeField_Bemerkung.TextColor = System.Drawing.Color.Black
        Me.cboShapeField_Bemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboShapeField_Bemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField_Bemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField_Bemerkung.Value = ""
        Me.cboShapeField_Bemerkung.ValueMember = ""
        '
        'cboShapeField_Bezeichnung
        '
        Me.cboShapeField_Bezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.cboShapeField_Bezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField_Bezeichnung.AllowedChars = ""
        Me.cboShapeField_Bezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboShapeField_Bezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_Bezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField_Bezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField_Bezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField_Bezeichnung.ButtonImageUser = Nothing
        Me.cboShapeField_Bezeichnung.ButtonTabStop = false
        Me.cboShapeField_Bezeichnung.ButtonToolTip = ""
        Me.cboShapeField_Bezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField_Bezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField_Bezeichnung.ContextMenuInt = Nothing
        Me.cboShapeField_Bezeichnung.DisplayMember = ""
        Me.cboShapeField_Bezeichnung.DisplayText = ""
        Me.cboShapeField_Bezeichnung.DropDownWidth = 80
        Me.cboShapeField_Bezeichnung.EingabeToolTip = ""
        Me.cboShapeField_Bezeichnung.Einheit = "Label1"
        Me.cboShapeField_Bezeichnung.EinheitWidth = 30
        Me.cboShapeField_Bezeichnung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField_Bezeichnung.FileDialog_FilterIndex = 1
        Me.cboShapeField_Bezeichnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField_Bezeichnung.FileDialog_ShowNewFolderButton = true
        Me.cboShapeField_Bezeichnung.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField_Bezeichnung.IsButtonEnabled = true
        Me.cboShapeField_Bezeichnung.IsButtonVisible = false
        Me.cboShapeField_Bezeichnung.IsCheckForDistinctValues = true
        Me.cboShapeField_Bezeichnung.IsCheckForListItems = false
        Me.cboShapeField_Bezeichnung.IsDisableEvents = false
        Me.cboShapeField_Bezeichnung.IsEinheitVisible = false
        Me.cboShapeField_Bezeichnung.IsLabelBold = false
        Me.cboShapeField_Bezeichnung.IsLabelVisible = true
        Me.cboShapeField_Bezeichnung.IsMultiLine = false
        Me.cboShapeField_Bezeichnung.IsReadOnly = false
        Me.cboShapeField_Bezeichnung.IsShowActiveBackColor = false
        Me.cboShapeField_Bezeichnung.IsShowReadOnlyBackColor = true
        Me.cboShapeField_Bezeichnung.IsSorted = true
        Me.cboShapeField_Bezeichnung.IsUseAdjustWidthComboBox = true
        Me.cboShapeField_Bezeichnung.Label = "Ortsbezeichnung"
        Me.cboShapeField_Bezeichnung.LabelWidth = 120
        Me.cboShapeField_Bezeichnung.Location = New System.Drawing.Point(10, 37)
        Me.cboShapeField_Bezeichnung.MaxLength = 0
        Me.cboShapeField_Bezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_Bezeichnung.Name = "cboShapeField_Bezeichnung"
        Me.cboShapeField_Bezeichnung.OLEDBConnection = Nothing
        Me.cboShapeField_Bezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField_Bezeichnung.SelectOnFocus = true
        Me.cboShapeField_Bezeichnung.SelectSQL = ""
        Me.cboShapeField_Bezeichnung.Size = New System.Drawing.Size(490, 21)
        Me.cboShapeField_Bezeichnung.TabIndex = 1
        Me.cboShapeField_Bezeichnung.TagExt = Nothing
        Me.cboShapeField_Bezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField_Bezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_Bezeichnung.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_Bezeichnung.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboShapeField_Bezeichnung.TextColor = System.Drawing.Color.Black
        Me.cboShapeField_Bezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboShapeField_Bezeichnung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField_Bezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboShapeField_Bezeichnung.Value = ""
        Me.cboShapeField_Bezeichnung.ValueMember = ""
        '
        'Page_Properties
        '
        Me.Page_Properties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties.CancelOverFinish = false
        Me.Page_Properties.Controls.Add(Me.KryptonPanel4)
        Me.Page_Properties.HelpEnabled = false
        Me.Page_Properties.HelpVisible = false
        Me.Page_Properties.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.NextEnabled = false
        Me.Page_Properties.Size = New System.Drawing.Size(536, 250)
        Me.Page_Properties.TabIndex = 4
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.GroupBox4)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(536, 250)
        Me.KryptonPanel4.TabIndex = 7
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox4.HeaderVisibleSecondary = false
        Me.GroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox4.Name = "GroupBox4"
        '
        'GroupBox4.Panel
        '
        Me.GroupBox4.Panel.Controls.Add(Me.chkImportAsBeobachtungsort)
        Me.GroupBox4.Panel.Controls.Add(Me.cboOrtstyp)
        Me.GroupBox4.Panel.Controls.Add(Me.chkImportAsGroups)
        Me.GroupBox4.Panel.Controls.Add(Me.chkImportShapeData)
        Me.GroupBox4.Size = New System.Drawing.Size(512, 241)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.ValuesPrimary.Heading = "Weitere Importoptionen"
        Me.GroupBox4.ValuesPrimary.Image = Nothing
        '
        'chkImportAsBeobachtungsort
        '
        Me.chkImportAsBeobachtungsort.Location = New System.Drawing.Point(32, 72)
        Me.chkImportAsBeobachtungsort.Name = "chkImportAsBeobachtungsort"
        Me.chkImportAsBeobachtungsort.Size = New System.Drawing.Size(358, 20)
        Me.chkImportAsBeobachtungsort.TabIndex = 2
        Me.chkImportAsBeobachtungsort.Values.Text = "Als Beobachtungsort verwenden (wenn als Ordner importiert)"
        '
        'cboOrtstyp
        '
        Me.cboOrtstyp.AccessibleName = "Ortstyp festlegen"
        Me.cboOrtstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboOrtstyp.AllowedChars = ""
        Me.cboOrtstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboOrtstyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOrtstyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboOrtstyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboOrtstyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboOrtstyp.ButtonImageUser = Nothing
        Me.cboOrtstyp.ButtonTabStop = false
        Me.cboOrtstyp.ButtonToolTip = ""
        Me.cboOrtstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboOrtstyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboOrtstyp.ContextMenuInt = Nothing
        Me.cboOrtstyp.DisplayMember = ""
        Me.cboOrtstyp.DisplayText = ""
        Me.cboOrtstyp.DropDownWidth = 80
        Me.cboOrtstyp.EingabeToolTip = ""
        Me.cboOrtstyp.Einheit = "Label1"
        Me.cboOrtstyp.EinheitWidth = 30
        Me.cboOrtstyp.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboOrtstyp.FileDialog_FilterIndex = 1
        Me.cboOrtstyp.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboOrtstyp.FileDialog_ShowNewFolderButton = true
        Me.cboOrtstyp.ForeColor = System.Drawing.Color.Coral
        Me.cboOrtstyp.IsButtonEnabled = true
        Me.cboOrtstyp.IsButtonVisible = false
        Me.cboOrtstyp.IsCheckForDistinctValues = true
        Me.cboOrtstyp.IsCheckForListItems = false
        Me.cboOrtstyp.IsDisableEvents = false
        Me.cboOrtstyp.IsEinheitVisible = false
        Me.cboOrtstyp.IsLabelBold = false
        Me.cboOrtstyp.IsLabelVisible = true
        Me.cboOrtstyp.IsMultiLine = false
        Me.cboOrtstyp.IsReadOnly = false
        Me.cboOrtstyp.IsShowActiveBackColor = false
        Me.cboOrtstyp.IsShowReadOnlyBackColor = true
        Me.cboOrtstyp.IsSorted = true
        Me.cboOrtstyp.IsUseAdjustWidthComboBox = true
        Me.cboOrtstyp.Label = "Ortstyp festlegen"
        Me.cboOrtstyp.LabelWidth = 140
        Me.cboOrtstyp.Location = New System.Drawing.Point(11, 9)
        Me.cboOrtstyp.MaxLength = 0
        Me.cboOrtstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboOrtstyp.Name = "cboOrtstyp"
        Me.cboOrtstyp.OLEDBConnection = Nothing
        Me.cboOrtstyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboOrtstyp.SelectOnFocus = true
        Me.cboOrtstyp.SelectSQL = ""
        Me.cboOrtstyp.Size = New System.Drawing.Size(489, 21)
        Me.cboOrtstyp.TabIndex = 0
        Me.cboOrtstyp.TagExt = Nothing
        Me.cboOrtstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboOrtstyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboOrtstyp.TextBackColor = System.Drawing.Color.White
        Me.cboOrtstyp.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.cboOrtstyp.TextColor = System.Drawing.Color.Black
        Me.cboOrtstyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboOrtstyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboOrtstyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboOrtstyp.Value = ""
        Me.cboOrtstyp.ValueMember = ""
        '
        'chkImportAsGroups
        '
        Me.chkImportAsGroups.Location = New System.Drawing.Point(17, 46)
        Me.chkImportAsGroups.Name = "chkImportAsGroups"
        Me.chkImportAsGroups.Size = New System.Drawing.Size(149, 20)
        Me.chkImportAsGroups.TabIndex = 1
        Me.chkImportAsGroups.Values.Text = "Als Ordner importieren"
        '
        'chkImportShapeData
        '
        Me.chkImportShapeData.Location = New System.Drawing.Point(17, 98)
        Me.chkImportShapeData.Name = "chkImportShapeData"
        Me.chkImportShapeData.Size = New System.Drawing.Size(235, 20)
        Me.chkImportShapeData.TabIndex = 3
        Me.chkImportShapeData.Values.Text = "Shape-Datei Attributdaten importieren"
        '
        'Page_Properties_Transponierte_Orte
        '
        Me.Page_Properties_Transponierte_Orte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Transponierte_Orte.CancelOverFinish = false
        Me.Page_Properties_Transponierte_Orte.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties_Transponierte_Orte.HelpVisible = false
        Me.Page_Properties_Transponierte_Orte.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Transponierte_Orte.Name = "Page_Properties_Transponierte_Orte"
        Me.Page_Properties_Transponierte_Orte.NextEnabled = false
        Me.Page_Properties_Transponierte_Orte.Size = New System.Drawing.Size(536, 250)
        Me.Page_Properties_Transponierte_Orte.TabIndex = 3
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(536, 250)
        Me.KryptonPanel5.TabIndex = 5
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = false
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtArt)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrBis)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrVon)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtModultyp)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(512, 241)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Importoptionen"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtArt
        '
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtArt.AllowedChars = ""
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArt.ButtonImageUser = Nothing
        Me.txtArt.ButtonTabStop = false
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtArt.ContextMenuInt = Nothing
        Me.txtArt.DisplayMember = ""
        Me.txtArt.DisplayText = ""
        Me.txtArt.DropDownWidth = 80
        Me.txtArt.EingabeToolTip = ""
        Me.txtArt.Einheit = "Label1"
        Me.txtArt.EinheitWidth = 30
        Me.txtArt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArt.FileDialog_FilterIndex = 1
        Me.txtArt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArt.FileDialog_ShowNewFolderButton = true
        Me.txtArt.ForeColor = System.Drawing.Color.Coral
        Me.txtArt.IsButtonEnabled = true
        Me.txtArt.IsButtonVisible = false
        Me.txtArt.IsCheckForDistinctValues = true
        Me.txtArt.IsCheckForListItems = false
        Me.txtArt.IsDisableEvents = false
        Me.txtArt.IsEinheitVisible = false
        Me.txtArt.IsLabelBold = false
        Me.txtArt.IsLabelVisible = true
        Me.txtArt.IsMultiLine = false
        Me.txtArt.IsReadOnly = false
        Me.txtArt.IsShowActiveBackColor = false
        Me.txtArt.IsShowReadOnlyBackColor = true
        Me.txtArt.IsSorted = true
        Me.txtArt.IsUseAdjustWidthComboBox = true
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 180
        Me.txtArt.Location = New System.Drawing.Point(11, 69)
        Me.txtArt.MaxLength = 0
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OLEDBConnection = Nothing
        Me.txtArt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArt.SelectOnFocus = true
        Me.txtArt.SelectSQL = ""
        Me.txtArt.Size = New System.Drawing.Size(483, 21)
        Me.txtArt.TabIndex = 8
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArt.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AccessibleName = "Zeitraum (Startjahr/Endjahr)"
        Me.txtJahrBis.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtJahrBis.AllowedChars = "0123456789"
        Me.txtJahrBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtJahrBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrBis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahrBis.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrBis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahrBis.ButtonImageUser = Nothing
        Me.txtJahrBis.ButtonTabStop = false
        Me.txtJahrBis.ButtonToolTip = ""
        Me.txtJahrBis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahrBis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahrBis.ContextMenuInt = Nothing
        Me.txtJahrBis.DisplayMember = ""
        Me.txtJahrBis.DisplayText = ""
        Me.txtJahrBis.DropDownWidth = 80
        Me.txtJahrBis.EingabeToolTip = ""
        Me.txtJahrBis.Einheit = "Label1"
        Me.txtJahrBis.EinheitWidth = 30
        Me.txtJahrBis.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahrBis.FileDialog_FilterIndex = 1
        Me.txtJahrBis.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahrBis.FileDialog_ShowNewFolderButton = true
        Me.txtJahrBis.ForeColor = System.Drawing.Color.Coral
        Me.txtJahrBis.IsButtonEnabled = true
        Me.txtJahrBis.IsButtonVisible = false
        Me.txtJahrBis.IsCheckForDistinctValues = true
        Me.txtJahrBis.IsCheckForListItems = false
        Me.txtJahrBis.IsDisableEvents = false
        Me.txtJahrBis.IsEinheitVisible = false
        Me.txtJahrBis.IsLabelBold = false
        Me.txtJahrBis.IsLabelVisible = false
        Me.txtJahrBis.IsMultiLine = false
        Me.txtJahrBis.IsReadOnly = false
        Me.txtJahrBis.IsShowActiveBackColor = false
        Me.txtJahrBis.IsShowReadOnlyBackColor = true
        Me.txtJahrBis.IsSorted = true
        Me.txtJahrBis.IsUseAdjustWidthComboBox = true
        Me.txtJahrBis.Label = "Zeitraum (Startjahr/Endjahr)"
        Me.txtJahrBis.LabelWidth = 0
        Me.txtJahrBis.Location = New System.Drawing.Point(354, 42)
        Me.txtJahrBis.MaxLength = 0
        Me.txtJahrBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.OLEDBConnection = Nothing
        Me.txtJahrBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrBis.SelectOnFocus = true
        Me.txtJahrBis.SelectSQL = ""
        Me.txtJahrBis.Size = New System.Drawing.Size(140, 21)
        Me.txtJahrBis.TabIndex = 7
        Me.txtJahrBis.TagExt = Nothing
        Me.txtJahrBis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrBis.TextBackColor = System.Drawing.Color.White
        Me.txtJahrBis.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.txtJahrBis.TextColor = System.Drawing.Color.Black
        Me.txtJahrBis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtJahrBis.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahrBis.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtJahrBis.Value = ""
        Me.txtJahrBis.ValueMember = ""
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AccessibleName = "Zeitraum (Startjahr/Endjahr)"
        Me.txtJahrVon.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtJahrVon.AllowedChars = "0123456789"
        Me.txtJahrVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtJahrVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrVon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahrVon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrVon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahrVon.ButtonImageUser = Nothing
        Me.txtJahrVon.ButtonTabStop = false
        Me.txtJahrVon.ButtonToolTip = ""
        Me.txtJahrVon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahrVon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahrVon.ContextMenuInt = Nothing
        Me.txtJahrVon.DisplayMember = ""
        Me.txtJahrVon.DisplayText = ""
        Me.txtJahrVon.DropDownWidth = 80
        Me.txtJahrVon.EingabeToolTip = ""
        Me.txtJahrVon.Einheit = "Label1"
        Me.txtJahrVon.EinheitWidth = 30
        Me.txtJahrVon.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahrVon.FileDialog_FilterIndex = 1
        Me.txtJahrVon.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahrVon.FileDialog_ShowNewFolderButton = true
        Me.txtJahrVon.ForeColor = System.Drawing.Color.Coral
        Me.txtJahrVon.IsButtonEnabled = true
        Me.txtJahrVon.IsButtonVisible = false
        Me.txtJahrVon.IsCheckForDistinctValues = true
        Me.txtJahrVon.IsCheckForListItems = false
        Me.txtJahrVon.IsDisableEvents = false
        Me.txtJahrVon.IsEinheitVisible = false
        Me.txtJahrVon.IsLabelBold = false
        Me.txtJahrVon.IsLabelVisible = true
        Me.txtJahrVon.IsMultiLine = false
        Me.txtJahrVon.IsReadOnly = false
        Me.txtJahrVon.IsShowActiveBackColor = false
        Me.txtJahrVon.IsShowReadOnlyBackColor = true
        Me.txtJahrVon.IsSorted = true
        Me.txtJahrVon.IsUseAdjustWidthComboBox = true
        Me.txtJahrVon.Label = "Zeitraum (Startjahr/Endjahr)"
        Me.txtJahrVon.LabelWidth = 180
        Me.txtJahrVon.Location = New System.Drawing.Point(11, 42)
        Me.txtJahrVon.MaxLength = 0
        Me.txtJahrVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.OLEDBConnection = Nothing
        Me.txtJahrVon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrVon.SelectOnFocus = true
        Me.txtJahrVon.SelectSQL = ""
        Me.txtJahrVon.Size = New System.Drawing.Size(337, 21)
        Me.txtJahrVon.TabIndex = 6
        Me.txtJahrVon.TagExt = Nothing
        Me.txtJahrVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrVon.TextBackColor = System.Drawing.Color.White
        Me.txtJahrVon.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.txtJahrVon.TextColor = System.Drawing.Color.Black
        Me.txtJahrVon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtJahrVon.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahrVon.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtJahrVon.Value = ""
        Me.txtJahrVon.ValueMember = ""
        '
        'txtModultyp
        '
        Me.txtModultyp.AccessibleName = "Modultyp"
        Me.txtModultyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtModultyp.AllowedChars = "0123456789"
        Me.txtModultyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtModultyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtModultyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtModultyp.BackGroundColor = System.Drawing.Color.Empty
        Me.txtModultyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtModultyp.ButtonImageUser = Nothing
        Me.txtModultyp.ButtonTabStop = false
        Me.txtModultyp.ButtonToolTip = ""
        Me.txtModultyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtModultyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtModultyp.ContextMenuInt = Nothing
        Me.txtModultyp.DisplayMember = ""
        Me.txtModultyp.DisplayText = ""
        Me.txtModultyp.DropDownWidth = 80
        Me.txtModultyp.EingabeToolTip = ""
        Me.txtModultyp.Einheit = "Label1"
        Me.txtModultyp.EinheitWidth = 30
        Me.txtModultyp.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtModultyp.FileDialog_FilterIndex = 1
        Me.txtModultyp.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtModultyp.FileDialog_ShowNewFolderButton = true
        Me.txtModultyp.ForeColor = System.Drawing.Color.Coral
        Me.txtModultyp.IsButtonEnabled = true
        Me.txtModultyp.IsButtonVisible = false
        Me.txtModultyp.IsCheckForDistinctValues = true
        Me.txtModultyp.IsCheckForListItems = false
        Me.txtModultyp.IsDisableEvents = false
        Me.txtModultyp.IsEinheitVisible = false
        Me.txtModultyp.IsLabelBold = false
        Me.txtModultyp.IsLabelVisible = true
        Me.txtModultyp.IsMultiLine = false
        Me.txtModultyp.IsReadOnly = false
        Me.txtModultyp.IsShowActiveBackColor = false
        Me.txtModultyp.IsShowReadOnlyBackColor = true
        Me.txtModultyp.IsSorted = true
        Me.txtModultyp.IsUseAdjustWidthComboBox = true
        Me.txtModultyp.Label = "Modultyp"
        Me.txtModultyp.LabelWidth = 180
        Me.txtModultyp.Location = New System.Drawing.Point(11, 15)
        Me.txtModultyp.MaxLength = 0
        Me.txtModultyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtModultyp.Name = "txtModultyp"
        Me.txtModultyp.OLEDBConnection = Nothing
        Me.txtModultyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtModultyp.SelectOnFocus = true
        Me.txtModultyp.SelectSQL = ""
        Me.txtModultyp.Size = New System.Drawing.Size(483, 21)
        Me.txtModultyp.TabIndex = 5
        Me.txtModultyp.TagExt = Nothing
        Me.txtModultyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtModultyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtModultyp.TextBackColor = System.Drawing.Color.White
        Me.txtModultyp.TextBorderColor = New System.Nullable(Of System.Drawing.Color)
        Me.txtModultyp.TextColor = System.Drawing.Color.Black
        Me.txtModultyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtModultyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtModultyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtModultyp.Value = ""
        Me.txtModultyp.ValueMember = ""
        '
        'frmAssiImportShape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 361)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmAssiImportShape"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shape-Datei importieren"
        CType(Me.WizardControl.GridBagLayout,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.WizardControl,System.ComponentModel.ISupportInitialize).EndInit
        Me.WizardControl.ResumeLayout(false)
        CType(Me.PictureBox,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.GradientPanel,System.ComponentModel.ISupportInitialize).EndInit
        Me.GradientPanel.ResumeLayout(false)
        Me.GradientPanel.PerformLayout
        Me.WizardContainer.ResumeLayout(false)
        CType(Me.Page_ShapeFile,System.ComponentModel.ISupportInitialize).EndInit
        Me.Page_ShapeFile.ResumeLayout(false)
        CType(Me.KryptonPanel1,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonPanel1.ResumeLayout(false)
        CType(Me.GroupBox1.Panel,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.Panel.ResumeLayout(false)
        CType(Me.GroupBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.ResumeLayout(false)
        CType(Me.Page_Referenzsystem,System.ComponentModel.ISupportInitialize).EndInit
        Me.Page_Referenzsystem.ResumeLayout(false)
        CType(Me.KryptonPanel2,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonPanel2.ResumeLayout(false)
        CType(Me.GroupBox2.Panel,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox2.Panel.ResumeLayout(false)
        CType(Me.GroupBox2,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox2.ResumeLayout(false)
        CType(Me.Page_Elementauswahl,System.ComponentModel.ISupportInitialize).EndInit
        Me.Page_Elementauswahl.ResumeLayout(false)
        CType(Me.KryptonPanel3,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonPanel3.ResumeLayout(false)
        CType(Me.GroupBox3.Panel,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox3.Panel.ResumeLayout(false)
        CType(Me.GroupBox3,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox3.ResumeLayout(false)
        CType(Me.Page_Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.Page_Properties.ResumeLayout(false)
        CType(Me.KryptonPanel4,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonPanel4.ResumeLayout(false)
        CType(Me.GroupBox4.Panel,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox4.Panel.ResumeLayout(false)
        Me.GroupBox4.Panel.PerformLayout
        CType(Me.GroupBox4,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox4.ResumeLayout(false)
        CType(Me.Page_Properties_Transponierte_Orte,System.ComponentModel.ISupportInitialize).EndInit
        Me.Page_Properties_Transponierte_Orte.ResumeLayout(false)
        CType(Me.KryptonPanel5,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonPanel5.ResumeLayout(false)
        CType(Me.KryptonGroupBox1.Panel,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonGroupBox1.Panel.ResumeLayout(false)
        CType(Me.KryptonGroupBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.KryptonGroupBox1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Page_Referenzsystem As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Page_Elementauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents cboShapeField_Bemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboShapeField_Bezeichnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_Properties_Transponierte_Orte As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtModultyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboShapeField_Synonyme As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboShapeField_Nummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboShapeField_GUID_Ort As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Properties As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents cboShapeField_IDOrtFFHBFN As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkImportAsBeobachtungsort As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboOrtstyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkImportAsGroups As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkImportShapeData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboDataTable As NORNERIO.Standard.Controls.Eingabe
End Class
