<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiShapeObject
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
    Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl
    Me.PictureBox = New System.Windows.Forms.PictureBox
    Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
    Me.lblTitle = New System.Windows.Forms.Label
    Me.lblDescription = New System.Windows.Forms.Label
    Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
    Me.Page_ShapeFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Me.lblShapeFileStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.txtShapeFile = New NORNERIO.Standard.Controls.EingabeStyle
    Me.Page_Referenzsystem = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.GroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSGStyle
    Me.Page_Elementauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.GroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Me.lblElementauswahlStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.cboShapeFeldWert = New NORNERIO.Standard.Controls.EingabeStyle
    Me.cboShapeField = New NORNERIO.Standard.Controls.EingabeStyle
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
    Me.SuspendLayout()
    '
    'WizardControl
    '
    Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.BackButton.Location = New System.Drawing.Point(247, 302)
    Me.WizardControl.BackButton.Name = "backButton"
    Me.WizardControl.BackButton.Text = "<< Zurück"
    Me.WizardControl.Banner = Me.PictureBox
    Me.WizardControl.BannerPanel = Me.GradientPanel
    Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.WizardControl.CancelButton.Location = New System.Drawing.Point(167, 302)
    Me.WizardControl.CancelButton.Name = "cancelButton"
    Me.WizardControl.CancelButton.Text = "Abbrechen"
    Me.WizardControl.Controls.Add(Me.WizardContainer)
    Me.WizardControl.Controls.Add(Me.GradientPanel)
    Me.WizardControl.Description = Me.lblDescription
    Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
    Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.NextButton.Enabled = False
    Me.WizardControl.NextButton.Location = New System.Drawing.Point(322, 302)
    Me.WizardControl.NextButton.Name = "nextButton"
    Me.WizardControl.NextButton.Text = "Weiter >>"
    Me.WizardControl.SelectedWizardPage = Me.Page_Elementauswahl
    Me.WizardControl.Size = New System.Drawing.Size(482, 330)
    Me.WizardControl.TabIndex = 1
    Me.WizardControl.Title = Me.lblTitle
    Me.WizardControl.WizardPageContainer = Me.WizardContainer
    Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_ShapeFile, Me.Page_Referenzsystem, Me.Page_Elementauswahl}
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
    Me.lblTitle.Size = New System.Drawing.Size(98, 13)
    Me.lblTitle.TabIndex = 1
    Me.lblTitle.Text = "Elementauswahl"
    '
    'lblDescription
    '
    Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblDescription.Location = New System.Drawing.Point(20, 30)
    Me.lblDescription.Name = "lblDescription"
    Me.lblDescription.Size = New System.Drawing.Size(237, 13)
    Me.lblDescription.TabIndex = 2
    Me.lblDescription.Text = "Wählen Sie die zu verwendenden Elemente aus."
    '
    'WizardContainer
    '
    Me.WizardContainer.Controls.Add(Me.Page_ShapeFile)
    Me.WizardContainer.Controls.Add(Me.Page_Referenzsystem)
    Me.WizardContainer.Controls.Add(Me.Page_Elementauswahl)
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
    Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
    Me.KryptonPanel1.Size = New System.Drawing.Size(482, 219)
    Me.KryptonPanel1.TabIndex = 2
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox1.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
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
    Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
    Me.txtShapeFile.ButtonTabStop = False
    Me.txtShapeFile.ButtonToolTip = ""
    Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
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
    Me.txtShapeFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.File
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
    Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
    Me.KryptonPanel2.Size = New System.Drawing.Size(482, 219)
    Me.KryptonPanel2.TabIndex = 2
    '
    'GroupBox2
    '
    Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox2.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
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
    Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
    Me.cboEPSG.IsLabelBold = False
    Me.cboEPSG.IsLabelVisible = False
    Me.cboEPSG.Label = "Referenzsystem"
    Me.cboEPSG.LabelWidth = 120
    Me.cboEPSG.Location = New System.Drawing.Point(11, 15)
    Me.cboEPSG.Margin = New System.Windows.Forms.Padding(4)
    Me.cboEPSG.Name = "cboEPSG"
    Me.cboEPSG.Size = New System.Drawing.Size(424, 21)
    Me.cboEPSG.TabIndex = 1
    '
    'Page_Elementauswahl
    '
    Me.Page_Elementauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_Elementauswahl.CancelOverFinish = False
    Me.Page_Elementauswahl.Controls.Add(Me.KryptonPanel3)
    Me.Page_Elementauswahl.Description = "Wählen Sie die zu verwendenden Elemente aus."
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
    Me.Page_Elementauswahl.Title = "Elementauswahl"
    '
    'KryptonPanel3
    '
    Me.KryptonPanel3.Controls.Add(Me.GroupBox3)
    Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
    Me.KryptonPanel3.Name = "KryptonPanel3"
    Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
    Me.KryptonPanel3.Size = New System.Drawing.Size(482, 219)
    Me.KryptonPanel3.TabIndex = 3
    '
    'GroupBox3
    '
    Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox3.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
    Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
    Me.GroupBox3.Name = "GroupBox3"
    '
    'GroupBox3.Panel
    '
    Me.GroupBox3.Panel.Controls.Add(Me.lblElementauswahlStatus)
    Me.GroupBox3.Panel.Controls.Add(Me.cboShapeFeldWert)
    Me.GroupBox3.Panel.Controls.Add(Me.cboShapeField)
    Me.GroupBox3.Size = New System.Drawing.Size(458, 210)
    Me.GroupBox3.TabIndex = 4
    Me.GroupBox3.Values.Heading = "Feld- /Wertkombination"
    '
    'lblElementauswahlStatus
    '
    Me.lblElementauswahlStatus.Location = New System.Drawing.Point(130, 63)
    Me.lblElementauswahlStatus.Name = "lblElementauswahlStatus"
    Me.lblElementauswahlStatus.Size = New System.Drawing.Size(46, 20)
    Me.lblElementauswahlStatus.TabIndex = 2
    Me.lblElementauswahlStatus.Values.Text = "Label1"
    '
    'cboShapeFeldWert
    '
    Me.cboShapeFeldWert.AllowedChars = ""
    Me.cboShapeFeldWert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboShapeFeldWert.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
    Me.cboShapeFeldWert.ButtonTabStop = False
    Me.cboShapeFeldWert.ButtonToolTip = ""
    Me.cboShapeFeldWert.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
    Me.cboShapeFeldWert.Datasource = Nothing
    Me.cboShapeFeldWert.DisplayMember = ""
    Me.cboShapeFeldWert.DisplayText = ""
    Me.cboShapeFeldWert.EingabeToolTip = ""
    Me.cboShapeFeldWert.IsButtonVisible = False
    Me.cboShapeFeldWert.IsCheckForDistinctValues = True
    Me.cboShapeFeldWert.IsCheckForListItems = False
    Me.cboShapeFeldWert.IsLabelBold = False
    Me.cboShapeFeldWert.IsLabelVisible = True
    Me.cboShapeFeldWert.IsMultiLine = False
    Me.cboShapeFeldWert.IsReadOnly = False
    Me.cboShapeFeldWert.IsSorted = True
    Me.cboShapeFeldWert.Label = "Shapefeld-Wert:"
    Me.cboShapeFeldWert.LabelWidth = 120
    Me.cboShapeFeldWert.Location = New System.Drawing.Point(11, 38)
    Me.cboShapeFeldWert.Margin = New System.Windows.Forms.Padding(1)
    Me.cboShapeFeldWert.MaxLength = 0
    Me.cboShapeFeldWert.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboShapeFeldWert.Name = "cboShapeFeldWert"
    Me.cboShapeFeldWert.OLEDBConnection = Nothing
    Me.cboShapeFeldWert.SelectOnFocus = True
    Me.cboShapeFeldWert.SelectSQL = ""
    Me.cboShapeFeldWert.Size = New System.Drawing.Size(429, 21)
    Me.cboShapeFeldWert.TabIndex = 1
    Me.cboShapeFeldWert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboShapeFeldWert.TextBackColor = System.Drawing.Color.White
    Me.cboShapeFeldWert.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
    Me.cboShapeFeldWert.UseSystemPasswortChar = False
    Me.cboShapeFeldWert.Value = ""
    Me.cboShapeFeldWert.ValueMember = ""
    '
    'cboShapeField
    '
    Me.cboShapeField.AllowedChars = ""
    Me.cboShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboShapeField.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
    Me.cboShapeField.ButtonTabStop = False
    Me.cboShapeField.ButtonToolTip = ""
    Me.cboShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
    Me.cboShapeField.Datasource = Nothing
    Me.cboShapeField.DisplayMember = ""
    Me.cboShapeField.DisplayText = ""
    Me.cboShapeField.EingabeToolTip = ""
    Me.cboShapeField.IsButtonVisible = False
    Me.cboShapeField.IsCheckForDistinctValues = True
    Me.cboShapeField.IsCheckForListItems = False
    Me.cboShapeField.IsLabelBold = False
    Me.cboShapeField.IsLabelVisible = True
    Me.cboShapeField.IsMultiLine = False
    Me.cboShapeField.IsReadOnly = False
    Me.cboShapeField.IsSorted = True
    Me.cboShapeField.Label = "Shape-Feld:"
    Me.cboShapeField.LabelWidth = 120
    Me.cboShapeField.Location = New System.Drawing.Point(11, 15)
    Me.cboShapeField.Margin = New System.Windows.Forms.Padding(1)
    Me.cboShapeField.MaxLength = 0
    Me.cboShapeField.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboShapeField.Name = "cboShapeField"
    Me.cboShapeField.OLEDBConnection = Nothing
    Me.cboShapeField.SelectOnFocus = True
    Me.cboShapeField.SelectSQL = ""
    Me.cboShapeField.Size = New System.Drawing.Size(429, 21)
    Me.cboShapeField.TabIndex = 0
    Me.cboShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboShapeField.TextBackColor = System.Drawing.Color.White
    Me.cboShapeField.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
    Me.cboShapeField.UseSystemPasswortChar = False
    Me.cboShapeField.Value = ""
    Me.cboShapeField.ValueMember = ""
    '
    'KryptonManager
    '
    Me.KryptonManager.GlobalAllowFormChrome = False
    Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
    '
    'frmAssiShapeObject
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(482, 330)
    Me.Controls.Add(Me.WizardControl)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAssiShapeObject"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Shape-Datei-Element auswählen"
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
    Me.GroupBox3.Panel.PerformLayout()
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
  Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents Page_Referenzsystem As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents GroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents Page_Elementauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
  Friend WithEvents GroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
  Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblShapeFileStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSGStyle
  Friend WithEvents cboShapeFeldWert As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents lblElementauswahlStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
