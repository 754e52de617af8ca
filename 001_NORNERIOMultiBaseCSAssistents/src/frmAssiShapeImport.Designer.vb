<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiShapeImport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.lblShapeFileStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.Page_Referenzsystem = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSGStyle()
        Me.Page_Elementauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.cboShapeField_Bemerkung = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboShapeField_Bezeichnung = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.GroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.chkImportShapeData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Page_Properties_Transponierte_Orte = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
        Me.txtArt = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtModultyp = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Page_Referenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Referenzsystem.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.Panel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Page_Elementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Elementauswahl.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.Panel.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.GroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.Panel.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Page_Properties_Transponierte_Orte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Transponierte_Orte.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 302)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 302)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(402, 302)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.WizardControl.NextButton.Enabled = False
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 302)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Elementauswahl
        Me.WizardControl.Size = New System.Drawing.Size(482, 330)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_ShapeFile, Me.Page_Referenzsystem, Me.Page_Elementauswahl, Me.Page_Properties_Transponierte_Orte}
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
        Me.lblDescription.Size = New System.Drawing.Size(188, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie weitere Importoptionen fest."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_ShapeFile)
        Me.WizardContainer.Controls.Add(Me.Page_Referenzsystem)
        Me.WizardContainer.Controls.Add(Me.Page_Elementauswahl)
        Me.WizardContainer.Controls.Add(Me.Page_Properties_Transponierte_Orte)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(482, 219)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.BackEnabled = False
        Me.Page_ShapeFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFile.CancelOverFinish = False
        Me.Page_ShapeFile.Controls.Add(Me.KryptonPanel1)
        Me.Page_ShapeFile.Description = "Wählen Sie eine Shape-Datei als Datenquelle aus."
        Me.Page_ShapeFile.FinishEnabled = False
        Me.Page_ShapeFile.FullPage = False
        Me.Page_ShapeFile.HelpEnabled = False
        Me.Page_ShapeFile.HelpVisible = False
        Me.Page_ShapeFile.LayoutName = "Card1"
        Me.Page_ShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.NextPage = Nothing
        Me.Page_ShapeFile.PreviousPage = Nothing
        Me.Page_ShapeFile.Size = New System.Drawing.Size(482, 219)
        Me.Page_ShapeFile.TabIndex = 0
        Me.Page_ShapeFile.Title = "Shape-Datei auswählen"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel1.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.lblShapeFileStatus)
        Me.GroupBox1.Panel.Controls.Add(Me.txtShapeFile)
        Me.GroupBox1.Size = New System.Drawing.Size(458, 210)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.Values.Heading = "Shape-Datei auswählen"
        '
        'lblShapeFileStatus
        '
        Me.lblShapeFileStatus.Location = New System.Drawing.Point(11, 40)
        Me.lblShapeFileStatus.Name = "lblShapeFileStatus"
        Me.lblShapeFileStatus.Size = New System.Drawing.Size(46, 20)
        Me.lblShapeFileStatus.TabIndex = 1
        Me.lblShapeFileStatus.Values.Text = "Label1"
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.txtShapeFile.ButtonTabStop = False
        Me.txtShapeFile.ButtonToolTip = ""
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.txtShapeFile.Datasource = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = False
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = False
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.Label = "Label1"
        Me.txtShapeFile.LabelWidth = 120
        Me.txtShapeFile.Location = New System.Drawing.Point(11, 15)
        Me.txtShapeFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(431, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.FileDialog
        Me.txtShapeFile.UseSystemPasswortChar = False
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'Page_Referenzsystem
        '
        Me.Page_Referenzsystem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Referenzsystem.CancelOverFinish = False
        Me.Page_Referenzsystem.Controls.Add(Me.KryptonPanel2)
        Me.Page_Referenzsystem.Description = "Wählen Sie das Referenzsystem der Shape-Datei aus."
        Me.Page_Referenzsystem.FinishEnabled = False
        Me.Page_Referenzsystem.FullPage = False
        Me.Page_Referenzsystem.HelpVisible = False
        Me.Page_Referenzsystem.LayoutName = "Card2"
        Me.Page_Referenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.Page_Referenzsystem.Name = "Page_Referenzsystem"
        Me.Page_Referenzsystem.NextPage = Nothing
        Me.Page_Referenzsystem.PreviousPage = Nothing
        Me.Page_Referenzsystem.Size = New System.Drawing.Size(482, 219)
        Me.Page_Referenzsystem.TabIndex = 1
        Me.Page_Referenzsystem.Title = "Referenzsystem auswählen"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.GroupBox2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel2.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox2.Name = "GroupBox2"
        '
        'GroupBox2.Panel
        '
        Me.GroupBox2.Panel.Controls.Add(Me.cboEPSG)
        Me.GroupBox2.Size = New System.Drawing.Size(458, 210)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.Values.Heading = "Referenzsystem auswählen"
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystem.eKnownEPSGSystems.DHDN_Gauss_Kruger_Zone3
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = False
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(11, 15)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.Size = New System.Drawing.Size(428, 21)
        Me.cboEPSG.TabIndex = 1
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Elementauswahl.CancelOverFinish = False
        Me.Page_Elementauswahl.Controls.Add(Me.KryptonPanel3)
        Me.Page_Elementauswahl.Description = "Legen Sie weitere Importoptionen fest."
        Me.Page_Elementauswahl.FullPage = False
        Me.Page_Elementauswahl.HelpVisible = False
        Me.Page_Elementauswahl.LayoutName = "Card3"
        Me.Page_Elementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.NextEnabled = False
        Me.Page_Elementauswahl.NextPage = Nothing
        Me.Page_Elementauswahl.PreviousPage = Nothing
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(482, 219)
        Me.Page_Elementauswahl.TabIndex = 2
        Me.Page_Elementauswahl.Title = "Importoptionen"
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
        Me.KryptonPanel3.Controls.Add(Me.GroupBox4)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel3.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel3.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        '
        'GroupBox3.Panel
        '
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_Bemerkung)
        Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField_Bezeichnung)
        Me.GroupBox3.Size = New System.Drawing.Size(458, 92)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.Values.Heading = "Datenfelder"
        '
        'cboShapeField_Bemerkung
        '
        Me.cboShapeField_Bemerkung.AllowedChars = ""
        Me.cboShapeField_Bemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_Bemerkung.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.cboShapeField_Bemerkung.ButtonTabStop = False
        Me.cboShapeField_Bemerkung.ButtonToolTip = ""
        Me.cboShapeField_Bemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.cboShapeField_Bemerkung.Datasource = Nothing
        Me.cboShapeField_Bemerkung.DisplayMember = ""
        Me.cboShapeField_Bemerkung.DisplayText = ""
        Me.cboShapeField_Bemerkung.EingabeToolTip = ""
        Me.cboShapeField_Bemerkung.IsButtonVisible = False
        Me.cboShapeField_Bemerkung.IsCheckForDistinctValues = True
        Me.cboShapeField_Bemerkung.IsCheckForListItems = False
        Me.cboShapeField_Bemerkung.IsLabelBold = False
        Me.cboShapeField_Bemerkung.IsLabelVisible = True
        Me.cboShapeField_Bemerkung.IsMultiLine = False
        Me.cboShapeField_Bemerkung.IsReadOnly = False
        Me.cboShapeField_Bemerkung.IsSorted = True
        Me.cboShapeField_Bemerkung.Label = "Bemerkung:"
        Me.cboShapeField_Bemerkung.LabelWidth = 120
        Me.cboShapeField_Bemerkung.Location = New System.Drawing.Point(11, 38)
        Me.cboShapeField_Bemerkung.Margin = New System.Windows.Forms.Padding(1)
        Me.cboShapeField_Bemerkung.MaxLength = 0
        Me.cboShapeField_Bemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_Bemerkung.Name = "cboShapeField_Bemerkung"
        Me.cboShapeField_Bemerkung.OLEDBConnection = Nothing
        Me.cboShapeField_Bemerkung.SelectOnFocus = True
        Me.cboShapeField_Bemerkung.SelectSQL = ""
        Me.cboShapeField_Bemerkung.Size = New System.Drawing.Size(429, 21)
        Me.cboShapeField_Bemerkung.TabIndex = 1
        Me.cboShapeField_Bemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_Bemerkung.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_Bemerkung.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.cboShapeField_Bemerkung.UseSystemPasswortChar = False
        Me.cboShapeField_Bemerkung.Value = ""
        Me.cboShapeField_Bemerkung.ValueMember = ""
        '
        'cboShapeField_Bezeichnung
        '
        Me.cboShapeField_Bezeichnung.AllowedChars = ""
        Me.cboShapeField_Bezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField_Bezeichnung.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.cboShapeField_Bezeichnung.ButtonTabStop = False
        Me.cboShapeField_Bezeichnung.ButtonToolTip = ""
        Me.cboShapeField_Bezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.cboShapeField_Bezeichnung.Datasource = Nothing
        Me.cboShapeField_Bezeichnung.DisplayMember = ""
        Me.cboShapeField_Bezeichnung.DisplayText = ""
        Me.cboShapeField_Bezeichnung.EingabeToolTip = ""
        Me.cboShapeField_Bezeichnung.IsButtonVisible = False
        Me.cboShapeField_Bezeichnung.IsCheckForDistinctValues = True
        Me.cboShapeField_Bezeichnung.IsCheckForListItems = False
        Me.cboShapeField_Bezeichnung.IsLabelBold = False
        Me.cboShapeField_Bezeichnung.IsLabelVisible = True
        Me.cboShapeField_Bezeichnung.IsMultiLine = False
        Me.cboShapeField_Bezeichnung.IsReadOnly = False
        Me.cboShapeField_Bezeichnung.IsSorted = True
        Me.cboShapeField_Bezeichnung.Label = "Ortsbezeichnung:"
        Me.cboShapeField_Bezeichnung.LabelWidth = 120
        Me.cboShapeField_Bezeichnung.Location = New System.Drawing.Point(11, 15)
        Me.cboShapeField_Bezeichnung.Margin = New System.Windows.Forms.Padding(1)
        Me.cboShapeField_Bezeichnung.MaxLength = 0
        Me.cboShapeField_Bezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField_Bezeichnung.Name = "cboShapeField_Bezeichnung"
        Me.cboShapeField_Bezeichnung.OLEDBConnection = Nothing
        Me.cboShapeField_Bezeichnung.SelectOnFocus = True
        Me.cboShapeField_Bezeichnung.SelectSQL = ""
        Me.cboShapeField_Bezeichnung.Size = New System.Drawing.Size(429, 21)
        Me.cboShapeField_Bezeichnung.TabIndex = 0
        Me.cboShapeField_Bezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField_Bezeichnung.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField_Bezeichnung.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.cboShapeField_Bezeichnung.UseSystemPasswortChar = False
        Me.cboShapeField_Bezeichnung.Value = ""
        Me.cboShapeField_Bezeichnung.ValueMember = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 104)
        Me.GroupBox4.Name = "GroupBox4"
        '
        'GroupBox4.Panel
        '
        Me.GroupBox4.Panel.Controls.Add(Me.chkImportShapeData)
        Me.GroupBox4.Size = New System.Drawing.Size(458, 112)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.Values.Heading = "Shape-Datei Daten"
        '
        'chkImportShapeData
        '
        Me.chkImportShapeData.Location = New System.Drawing.Point(11, 15)
        Me.chkImportShapeData.Name = "chkImportShapeData"
        Me.chkImportShapeData.Size = New System.Drawing.Size(235, 20)
        Me.chkImportShapeData.TabIndex = 0
        Me.chkImportShapeData.Values.Text = "Shape-Datei Attributdaten importieren"
        '
        'Page_Properties_Transponierte_Orte
        '
        Me.Page_Properties_Transponierte_Orte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Properties_Transponierte_Orte.CancelOverFinish = False
        Me.Page_Properties_Transponierte_Orte.Controls.Add(Me.KryptonPanel5)
        Me.Page_Properties_Transponierte_Orte.Description = "Hier können Sie weitere Importoptionen festlegen."
        Me.Page_Properties_Transponierte_Orte.FullPage = False
        Me.Page_Properties_Transponierte_Orte.HelpVisible = False
        Me.Page_Properties_Transponierte_Orte.LayoutName = "Card4"
        Me.Page_Properties_Transponierte_Orte.Location = New System.Drawing.Point(0, 0)
        Me.Page_Properties_Transponierte_Orte.Name = "Page_Properties_Transponierte_Orte"
        Me.Page_Properties_Transponierte_Orte.NextEnabled = False
        Me.Page_Properties_Transponierte_Orte.NextPage = Nothing
        Me.Page_Properties_Transponierte_Orte.PreviousPage = Nothing
        Me.Page_Properties_Transponierte_Orte.Size = New System.Drawing.Size(482, 219)
        Me.Page_Properties_Transponierte_Orte.TabIndex = 3
        Me.Page_Properties_Transponierte_Orte.Title = "Importoptionen"
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel5.Size = New System.Drawing.Size(482, 219)
        Me.KryptonPanel5.TabIndex = 5
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.GroupBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtArt)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrBis)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtJahrVon)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtModultyp)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(458, 210)
        Me.KryptonGroupBox1.TabIndex = 3
        Me.KryptonGroupBox1.Values.Heading = "Importoptionen"
        '
        'txtArt
        '
        Me.txtArt.AllowedChars = ""
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArt.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.txtArt.Datasource = Nothing
        Me.txtArt.DisplayMember = ""
        Me.txtArt.DisplayText = ""
        Me.txtArt.EingabeToolTip = ""
        Me.txtArt.IsButtonVisible = False
        Me.txtArt.IsCheckForDistinctValues = True
        Me.txtArt.IsCheckForListItems = False
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsMultiLine = False
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 180
        Me.txtArt.Location = New System.Drawing.Point(11, 51)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArt.MaxLength = 0
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OLEDBConnection = Nothing
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.SelectSQL = ""
        Me.txtArt.Size = New System.Drawing.Size(432, 21)
        Me.txtArt.TabIndex = 8
        Me.txtArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.txtArt.UseSystemPasswortChar = False
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AllowedChars = "0123456789"
        Me.txtJahrBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahrBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrBis.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.txtJahrBis.ButtonTabStop = False
        Me.txtJahrBis.ButtonToolTip = ""
        Me.txtJahrBis.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.txtJahrBis.Datasource = Nothing
        Me.txtJahrBis.DisplayMember = ""
        Me.txtJahrBis.DisplayText = ""
        Me.txtJahrBis.EingabeToolTip = ""
        Me.txtJahrBis.IsButtonVisible = False
        Me.txtJahrBis.IsCheckForDistinctValues = True
        Me.txtJahrBis.IsCheckForListItems = False
        Me.txtJahrBis.IsLabelBold = False
        Me.txtJahrBis.IsLabelVisible = False
        Me.txtJahrBis.IsMultiLine = False
        Me.txtJahrBis.IsReadOnly = False
        Me.txtJahrBis.IsSorted = True
        Me.txtJahrBis.Label = "Zeitraum (Startjahr/Endjahr)"
        Me.txtJahrBis.LabelWidth = 0
        Me.txtJahrBis.Location = New System.Drawing.Point(322, 28)
        Me.txtJahrBis.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahrBis.MaxLength = 0
        Me.txtJahrBis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.OLEDBConnection = Nothing
        Me.txtJahrBis.SelectOnFocus = True
        Me.txtJahrBis.SelectSQL = ""
        Me.txtJahrBis.Size = New System.Drawing.Size(121, 21)
        Me.txtJahrBis.TabIndex = 7
        Me.txtJahrBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrBis.TextBackColor = System.Drawing.Color.White
        Me.txtJahrBis.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.txtJahrBis.UseSystemPasswortChar = False
        Me.txtJahrBis.Value = ""
        Me.txtJahrBis.ValueMember = ""
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AllowedChars = "0123456789"
        Me.txtJahrVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahrVon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrVon.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.txtJahrVon.ButtonTabStop = False
        Me.txtJahrVon.ButtonToolTip = ""
        Me.txtJahrVon.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.txtJahrVon.Datasource = Nothing
        Me.txtJahrVon.DisplayMember = ""
        Me.txtJahrVon.DisplayText = ""
        Me.txtJahrVon.EingabeToolTip = ""
        Me.txtJahrVon.IsButtonVisible = False
        Me.txtJahrVon.IsCheckForDistinctValues = True
        Me.txtJahrVon.IsCheckForListItems = False
        Me.txtJahrVon.IsLabelBold = False
        Me.txtJahrVon.IsLabelVisible = True
        Me.txtJahrVon.IsMultiLine = False
        Me.txtJahrVon.IsReadOnly = False
        Me.txtJahrVon.IsSorted = True
        Me.txtJahrVon.Label = "Zeitraum (Startjahr/Endjahr)"
        Me.txtJahrVon.LabelWidth = 180
        Me.txtJahrVon.Location = New System.Drawing.Point(11, 28)
        Me.txtJahrVon.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahrVon.MaxLength = 0
        Me.txtJahrVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.OLEDBConnection = Nothing
        Me.txtJahrVon.SelectOnFocus = True
        Me.txtJahrVon.SelectSQL = ""
        Me.txtJahrVon.Size = New System.Drawing.Size(309, 21)
        Me.txtJahrVon.TabIndex = 6
        Me.txtJahrVon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrVon.TextBackColor = System.Drawing.Color.White
        Me.txtJahrVon.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.txtJahrVon.UseSystemPasswortChar = False
        Me.txtJahrVon.Value = ""
        Me.txtJahrVon.ValueMember = ""
        '
        'txtModultyp
        '
        Me.txtModultyp.AllowedChars = "0123456789"
        Me.txtModultyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModultyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtModultyp.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FileDialog
        Me.txtModultyp.ButtonTabStop = False
        Me.txtModultyp.ButtonToolTip = ""
        Me.txtModultyp.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Button
        Me.txtModultyp.Datasource = Nothing
        Me.txtModultyp.DisplayMember = ""
        Me.txtModultyp.DisplayText = ""
        Me.txtModultyp.EingabeToolTip = ""
        Me.txtModultyp.IsButtonVisible = False
        Me.txtModultyp.IsCheckForDistinctValues = True
        Me.txtModultyp.IsCheckForListItems = False
        Me.txtModultyp.IsLabelBold = False
        Me.txtModultyp.IsLabelVisible = True
        Me.txtModultyp.IsMultiLine = False
        Me.txtModultyp.IsReadOnly = False
        Me.txtModultyp.IsSorted = True
        Me.txtModultyp.Label = "Modultyp"
        Me.txtModultyp.LabelWidth = 180
        Me.txtModultyp.Location = New System.Drawing.Point(11, 5)
        Me.txtModultyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtModultyp.MaxLength = 0
        Me.txtModultyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtModultyp.Name = "txtModultyp"
        Me.txtModultyp.OLEDBConnection = Nothing
        Me.txtModultyp.SelectOnFocus = True
        Me.txtModultyp.SelectSQL = ""
        Me.txtModultyp.Size = New System.Drawing.Size(432, 21)
        Me.txtModultyp.TabIndex = 5
        Me.txtModultyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtModultyp.TextBackColor = System.Drawing.Color.White
        Me.txtModultyp.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Text
        Me.txtModultyp.UseSystemPasswortChar = False
        Me.txtModultyp.Value = ""
        Me.txtModultyp.ValueMember = ""
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmAssiShapeImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 330)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiShapeImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shape-Datei importieren"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.GroupBox1.Panel.ResumeLayout(False)
        Me.GroupBox1.Panel.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Page_Referenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Referenzsystem.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.GroupBox2.Panel.ResumeLayout(False)
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Page_Elementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Elementauswahl.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        Me.GroupBox3.Panel.ResumeLayout(False)
        CType(Me.GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.Panel.ResumeLayout(False)
        Me.GroupBox4.Panel.PerformLayout()
        CType(Me.GroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Page_Properties_Transponierte_Orte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Transponierte_Orte.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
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
    Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents Page_Referenzsystem As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents Page_Elementauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblShapeFileStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSGStyle
    Friend WithEvents cboShapeField_Bemerkung As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cboShapeField_Bezeichnung As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents GroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents chkImportShapeData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents Page_Properties_Transponierte_Orte As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtModultyp As NORNERIO.Standard.Controls.EingabeStyle
End Class
