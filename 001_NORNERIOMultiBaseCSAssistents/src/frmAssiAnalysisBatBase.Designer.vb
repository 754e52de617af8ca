<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiAnalysisBatBase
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
        Me.Page_Type = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel_Type = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboAuswertungType = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Datasource = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.chkBatBase_UseAnsprechberinger = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBatBase_ResultPercent = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBatBase_JoinWinter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBatBase_UseAllDataFromRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Page_DataFilter = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cboBeringungZuWiederfund = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBeringung = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Zeitraeume = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox6 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdJahrClear = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdJahrRemove = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdJahrAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lstZeitraeume = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Page_StartEndJahr = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox7 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtEndJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.Page_Bundeslaenderauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox8 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lstBundeslaender = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.Page_ShapeFile = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonGroupBox9 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lblShapeHinweis = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboShapeField = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Type.SuspendLayout()
        CType(Me.Panel_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Type.SuspendLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox5.Panel.SuspendLayout()
        Me.KryptonGroupBox5.SuspendLayout()
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        CType(Me.Page_DataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataFilter.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
        CType(Me.Page_Zeitraeume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Zeitraeume.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox6.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox6.Panel.SuspendLayout()
        Me.KryptonGroupBox6.SuspendLayout()
        CType(Me.Page_StartEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_StartEndJahr.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox7.Panel.SuspendLayout()
        Me.KryptonGroupBox7.SuspendLayout()
        CType(Me.Page_Bundeslaenderauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Bundeslaenderauswahl.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox8.Panel.SuspendLayout()
        Me.KryptonGroupBox8.SuspendLayout()
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox9.Panel.SuspendLayout()
        Me.KryptonGroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        '
        'WizardControl.BackButton
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(249, 344)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Zurück"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        '
        'WizardControl.CancelButton
        '
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(169, 344)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'WizardControl.FinishButton
        '
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 344)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Fertigstellen"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        '
        'WizardControl.HelpButton
        '
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(404, 340)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        '
        'WizardControl.NextButton
        '
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 344)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Weiter >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_StartEndJahr
        Me.WizardControl.Size = New System.Drawing.Size(484, 372)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Type, Me.Page_Datasource, Me.Page_DataFilter, Me.Page_Zeitraeume, Me.Page_StartEndJahr, Me.Page_Bundeslaenderauswahl, Me.Page_ShapeFile}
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
        Me.lblTitle.Size = New System.Drawing.Size(110, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Start- und Endjahr"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(387, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Hier können Sie das Start- und Endjahr für die Auswertung festlegen."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Type)
        Me.WizardContainer.Controls.Add(Me.Page_Datasource)
        Me.WizardContainer.Controls.Add(Me.Page_DataFilter)
        Me.WizardContainer.Controls.Add(Me.Page_Zeitraeume)
        Me.WizardContainer.Controls.Add(Me.Page_StartEndJahr)
        Me.WizardContainer.Controls.Add(Me.Page_Bundeslaenderauswahl)
        Me.WizardContainer.Controls.Add(Me.Page_ShapeFile)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 261)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Type
        '
        Me.Page_Type.BackEnabled = False
        Me.Page_Type.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Type.CancelOverFinish = False
        Me.Page_Type.Controls.Add(Me.Panel_Type)
        Me.Page_Type.FinishEnabled = False
        Me.Page_Type.HelpVisible = False
        Me.Page_Type.Location = New System.Drawing.Point(0, 0)
        Me.Page_Type.Name = "Page_Type"
        Me.Page_Type.Size = New System.Drawing.Size(484, 261)
        Me.Page_Type.TabIndex = 0
        '
        'Panel_Type
        '
        Me.Panel_Type.Controls.Add(Me.KryptonGroupBox5)
        Me.Panel_Type.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Type.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Type.Name = "Panel_Type"
        Me.Panel_Type.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.Panel_Type.Size = New System.Drawing.Size(484, 261)
        Me.Panel_Type.TabIndex = 1
        '
        'KryptonGroupBox5
        '
        Me.KryptonGroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox5.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox5.HeaderVisibleSecondary = False
        Me.KryptonGroupBox5.Location = New System.Drawing.Point(12, 5)
        Me.KryptonGroupBox5.Name = "KryptonGroupBox5"
        '
        'KryptonGroupBox5.Panel
        '
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.cboAuswertungType)
        Me.KryptonGroupBox5.Size = New System.Drawing.Size(460, 252)
        Me.KryptonGroupBox5.TabIndex = 4
        Me.KryptonGroupBox5.ValuesPrimary.Heading = "Auswertungstyp auswählen"
        Me.KryptonGroupBox5.ValuesPrimary.Image = Nothing
        '
        'cboAuswertungType
        '
        Me.cboAuswertungType.AccessibleName = "Auswertungstyp"
        Me.cboAuswertungType.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboAuswertungType.AllowedChars = ""
        Me.cboAuswertungType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAuswertungType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboAuswertungType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboAuswertungType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboAuswertungType.ButtonImageUser = Nothing
        Me.cboAuswertungType.ButtonTabStop = False
        Me.cboAuswertungType.ButtonToolTip = ""
        Me.cboAuswertungType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAuswertungType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboAuswertungType.ContextMenuInt = Nothing
        Me.cboAuswertungType.DisplayMember = ""
        Me.cboAuswertungType.DisplayText = ""
        Me.cboAuswertungType.DropDownWidth = 80
        Me.cboAuswertungType.EingabeToolTip = ""
        Me.cboAuswertungType.Einheit = "Label1"
        Me.cboAuswertungType.EinheitWidth = 30
        Me.cboAuswertungType.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboAuswertungType.FileDialog_FilterIndex = 1
        Me.cboAuswertungType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboAuswertungType.FileDialog_ShowNewFolderButton = True
        Me.cboAuswertungType.ForeColor = System.Drawing.Color.Coral
        Me.cboAuswertungType.IsButtonEnabled = True
        Me.cboAuswertungType.IsButtonVisible = False
        Me.cboAuswertungType.IsCheckForDistinctValues = True
        Me.cboAuswertungType.IsCheckForListItems = False
        Me.cboAuswertungType.IsDisableEvents = False
        Me.cboAuswertungType.IsEinheitVisible = False
        Me.cboAuswertungType.IsLabelBold = False
        Me.cboAuswertungType.IsLabelVisible = True
        Me.cboAuswertungType.IsMultiLine = False
        Me.cboAuswertungType.IsReadOnly = False
        Me.cboAuswertungType.IsShowActiveBackColor = False
        Me.cboAuswertungType.IsShowReadOnlyBackColor = True
        Me.cboAuswertungType.IsSorted = True
        Me.cboAuswertungType.IsUseAdjustWidthComboBox = True
        Me.cboAuswertungType.Label = "Auswertungstyp"
        Me.cboAuswertungType.LabelWidth = 140
        Me.cboAuswertungType.Location = New System.Drawing.Point(11, 8)
        Me.cboAuswertungType.Margin = New System.Windows.Forms.Padding(1)
        Me.cboAuswertungType.MaxLength = 0
        Me.cboAuswertungType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboAuswertungType.Name = "cboAuswertungType"
        Me.cboAuswertungType.OLEDBConnection = Nothing
        Me.cboAuswertungType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboAuswertungType.SelectOnFocus = True
        Me.cboAuswertungType.SelectSQL = ""
        Me.cboAuswertungType.Size = New System.Drawing.Size(431, 21)
        Me.cboAuswertungType.TabIndex = 2
        Me.cboAuswertungType.TagExt = Nothing
        Me.cboAuswertungType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboAuswertungType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboAuswertungType.TextBackColor = System.Drawing.Color.White
        Me.cboAuswertungType.TextBorderColor = Nothing
        Me.cboAuswertungType.TextColor = System.Drawing.Color.Black
        Me.cboAuswertungType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboAuswertungType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboAuswertungType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboAuswertungType.Value = ""
        Me.cboAuswertungType.ValueMember = ""
        '
        'Page_Datasource
        '
        Me.Page_Datasource.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Datasource.CancelOverFinish = False
        Me.Page_Datasource.Controls.Add(Me.KryptonPanel4)
        Me.Page_Datasource.FinishEnabled = False
        Me.Page_Datasource.HelpEnabled = False
        Me.Page_Datasource.HelpVisible = False
        Me.Page_Datasource.Location = New System.Drawing.Point(0, 0)
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(484, 261)
        Me.Page_Datasource.TabIndex = 0
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox1)
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel4.Size = New System.Drawing.Size(484, 261)
        Me.KryptonPanel4.TabIndex = 4
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 100)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkBatBase_UseAnsprechberinger)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkBatBase_ResultPercent)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkBatBase_JoinWinter)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.chkBatBase_UseAllDataFromRingnummer)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(460, 148)
        Me.KryptonGroupBox1.TabIndex = 17
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Weitere Optionen"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'chkBatBase_UseAnsprechberinger
        '
        Me.chkBatBase_UseAnsprechberinger.Location = New System.Drawing.Point(11, 86)
        Me.chkBatBase_UseAnsprechberinger.Name = "chkBatBase_UseAnsprechberinger"
        Me.chkBatBase_UseAnsprechberinger.Size = New System.Drawing.Size(274, 20)
        Me.chkBatBase_UseAnsprechberinger.TabIndex = 19
        Me.chkBatBase_UseAnsprechberinger.Values.Text = "Ansprechberinger anstatt Beringer verwenden"
        '
        'chkBatBase_ResultPercent
        '
        Me.chkBatBase_ResultPercent.Checked = True
        Me.chkBatBase_ResultPercent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBatBase_ResultPercent.Location = New System.Drawing.Point(11, 60)
        Me.chkBatBase_ResultPercent.Name = "chkBatBase_ResultPercent"
        Me.chkBatBase_ResultPercent.Size = New System.Drawing.Size(181, 20)
        Me.chkBatBase_ResultPercent.TabIndex = 18
        Me.chkBatBase_ResultPercent.Values.Text = "Prozentuale Werte ausgeben"
        '
        'chkBatBase_JoinWinter
        '
        Me.chkBatBase_JoinWinter.Checked = True
        Me.chkBatBase_JoinWinter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBatBase_JoinWinter.Location = New System.Drawing.Point(11, 34)
        Me.chkBatBase_JoinWinter.Name = "chkBatBase_JoinWinter"
        Me.chkBatBase_JoinWinter.Size = New System.Drawing.Size(207, 20)
        Me.chkBatBase_JoinWinter.TabIndex = 17
        Me.chkBatBase_JoinWinter.Values.Text = "Winterhalbjahre zusammenhalten"
        '
        'chkBatBase_UseAllDataFromRingnummer
        '
        Me.chkBatBase_UseAllDataFromRingnummer.Checked = True
        Me.chkBatBase_UseAllDataFromRingnummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBatBase_UseAllDataFromRingnummer.Location = New System.Drawing.Point(11, 8)
        Me.chkBatBase_UseAllDataFromRingnummer.Name = "chkBatBase_UseAllDataFromRingnummer"
        Me.chkBatBase_UseAllDataFromRingnummer.Size = New System.Drawing.Size(377, 20)
        Me.chkBatBase_UseAllDataFromRingnummer.TabIndex = 16
        Me.chkBatBase_UseAllDataFromRingnummer.Values.Text = "Jeweils alle vorhandenen Daten für eine Ringnummer verwenden"
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optDataBase)
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.optFilter)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(460, 88)
        Me.KryptonGroupBox2.TabIndex = 3
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Datenquelle festlegen"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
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
        'Page_DataFilter
        '
        Me.Page_DataFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_DataFilter.CancelOverFinish = False
        Me.Page_DataFilter.Controls.Add(Me.KryptonPanel2)
        Me.Page_DataFilter.FinishEnabled = False
        Me.Page_DataFilter.HelpVisible = False
        Me.Page_DataFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(484, 261)
        Me.Page_DataFilter.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(484, 261)
        Me.KryptonPanel2.TabIndex = 6
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox4.HeaderVisibleSecondary = False
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 128)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        '
        'KryptonGroupBox4.Panel
        '
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtWinterEnde)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtWinterStart)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.cboZeitraumModus)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(460, 120)
        Me.KryptonGroupBox4.TabIndex = 4
        Me.KryptonGroupBox4.ValuesPrimary.Heading = "Zeitraum des Winterquartieres für Arten festlegen"
        Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AccessibleName = "Winterquartier Ende"
        Me.txtWinterEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterEnde.AllowedChars = "0123456789."
        Me.txtWinterEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWinterEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWinterEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWinterEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWinterEnde.ButtonImageUser = Nothing
        Me.txtWinterEnde.ButtonTabStop = False
        Me.txtWinterEnde.ButtonToolTip = ""
        Me.txtWinterEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWinterEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWinterEnde.ContextMenuInt = Nothing
        Me.txtWinterEnde.DisplayMember = ""
        Me.txtWinterEnde.DisplayText = ""
        Me.txtWinterEnde.DropDownWidth = 80
        Me.txtWinterEnde.EingabeToolTip = ""
        Me.txtWinterEnde.Einheit = "Label1"
        Me.txtWinterEnde.EinheitWidth = 30
        Me.txtWinterEnde.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWinterEnde.FileDialog_FilterIndex = 1
        Me.txtWinterEnde.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWinterEnde.FileDialog_ShowNewFolderButton = True
        Me.txtWinterEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtWinterEnde.IsButtonEnabled = True
        Me.txtWinterEnde.IsButtonVisible = False
        Me.txtWinterEnde.IsCheckForDistinctValues = True
        Me.txtWinterEnde.IsCheckForListItems = False
        Me.txtWinterEnde.IsDisableEvents = False
        Me.txtWinterEnde.IsEinheitVisible = False
        Me.txtWinterEnde.IsLabelBold = False
        Me.txtWinterEnde.IsLabelVisible = True
        Me.txtWinterEnde.IsMultiLine = False
        Me.txtWinterEnde.IsReadOnly = False
        Me.txtWinterEnde.IsShowActiveBackColor = False
        Me.txtWinterEnde.IsShowReadOnlyBackColor = True
        Me.txtWinterEnde.IsSorted = True
        Me.txtWinterEnde.IsUseAdjustWidthComboBox = True
        Me.txtWinterEnde.Label = "Winterquartier Ende"
        Me.txtWinterEnde.LabelWidth = 160
        Me.txtWinterEnde.Location = New System.Drawing.Point(11, 62)
        Me.txtWinterEnde.MaxLength = 0
        Me.txtWinterEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.OLEDBConnection = Nothing
        Me.txtWinterEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWinterEnde.SelectOnFocus = True
        Me.txtWinterEnde.SelectSQL = ""
        Me.txtWinterEnde.Size = New System.Drawing.Size(431, 21)
        Me.txtWinterEnde.TabIndex = 4
        Me.txtWinterEnde.TagExt = Nothing
        Me.txtWinterEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterEnde.TextBackColor = System.Drawing.Color.White
        Me.txtWinterEnde.TextBorderColor = Nothing
        Me.txtWinterEnde.TextColor = System.Drawing.Color.Black
        Me.txtWinterEnde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWinterEnde.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWinterEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWinterEnde.Value = ""
        Me.txtWinterEnde.ValueMember = ""
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AccessibleName = "Winterquartier Start"
        Me.txtWinterStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterStart.AllowedChars = "0123456789."
        Me.txtWinterStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWinterStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWinterStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWinterStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWinterStart.ButtonImageUser = Nothing
        Me.txtWinterStart.ButtonTabStop = False
        Me.txtWinterStart.ButtonToolTip = ""
        Me.txtWinterStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWinterStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWinterStart.ContextMenuInt = Nothing
        Me.txtWinterStart.DisplayMember = ""
        Me.txtWinterStart.DisplayText = ""
        Me.txtWinterStart.DropDownWidth = 80
        Me.txtWinterStart.EingabeToolTip = ""
        Me.txtWinterStart.Einheit = "Label1"
        Me.txtWinterStart.EinheitWidth = 30
        Me.txtWinterStart.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWinterStart.FileDialog_FilterIndex = 1
        Me.txtWinterStart.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWinterStart.FileDialog_ShowNewFolderButton = True
        Me.txtWinterStart.ForeColor = System.Drawing.Color.Coral
        Me.txtWinterStart.IsButtonEnabled = True
        Me.txtWinterStart.IsButtonVisible = False
        Me.txtWinterStart.IsCheckForDistinctValues = True
        Me.txtWinterStart.IsCheckForListItems = False
        Me.txtWinterStart.IsDisableEvents = False
        Me.txtWinterStart.IsEinheitVisible = False
        Me.txtWinterStart.IsLabelBold = False
        Me.txtWinterStart.IsLabelVisible = True
        Me.txtWinterStart.IsMultiLine = False
        Me.txtWinterStart.IsReadOnly = False
        Me.txtWinterStart.IsShowActiveBackColor = False
        Me.txtWinterStart.IsShowReadOnlyBackColor = True
        Me.txtWinterStart.IsSorted = True
        Me.txtWinterStart.IsUseAdjustWidthComboBox = True
        Me.txtWinterStart.Label = "Winterquartier Start"
        Me.txtWinterStart.LabelWidth = 160
        Me.txtWinterStart.Location = New System.Drawing.Point(11, 35)
        Me.txtWinterStart.MaxLength = 0
        Me.txtWinterStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.OLEDBConnection = Nothing
        Me.txtWinterStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWinterStart.SelectOnFocus = True
        Me.txtWinterStart.SelectSQL = ""
        Me.txtWinterStart.Size = New System.Drawing.Size(431, 21)
        Me.txtWinterStart.TabIndex = 3
        Me.txtWinterStart.TagExt = Nothing
        Me.txtWinterStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWinterStart.TextBackColor = System.Drawing.Color.White
        Me.txtWinterStart.TextBorderColor = Nothing
        Me.txtWinterStart.TextColor = System.Drawing.Color.Black
        Me.txtWinterStart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWinterStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWinterStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWinterStart.Value = ""
        Me.txtWinterStart.ValueMember = ""
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AccessibleName = "Modus"
        Me.cboZeitraumModus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboZeitraumModus.AllowedChars = ""
        Me.cboZeitraumModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboZeitraumModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboZeitraumModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboZeitraumModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboZeitraumModus.ButtonImageUser = Nothing
        Me.cboZeitraumModus.ButtonTabStop = False
        Me.cboZeitraumModus.ButtonToolTip = ""
        Me.cboZeitraumModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboZeitraumModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboZeitraumModus.ContextMenuInt = Nothing
        Me.cboZeitraumModus.DisplayMember = ""
        Me.cboZeitraumModus.DisplayText = ""
        Me.cboZeitraumModus.DropDownWidth = 80
        Me.cboZeitraumModus.EingabeToolTip = ""
        Me.cboZeitraumModus.Einheit = "Label1"
        Me.cboZeitraumModus.EinheitWidth = 30
        Me.cboZeitraumModus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboZeitraumModus.FileDialog_FilterIndex = 1
        Me.cboZeitraumModus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboZeitraumModus.FileDialog_ShowNewFolderButton = True
        Me.cboZeitraumModus.ForeColor = System.Drawing.Color.Coral
        Me.cboZeitraumModus.IsButtonEnabled = True
        Me.cboZeitraumModus.IsButtonVisible = False
        Me.cboZeitraumModus.IsCheckForDistinctValues = True
        Me.cboZeitraumModus.IsCheckForListItems = False
        Me.cboZeitraumModus.IsDisableEvents = False
        Me.cboZeitraumModus.IsEinheitVisible = False
        Me.cboZeitraumModus.IsLabelBold = False
        Me.cboZeitraumModus.IsLabelVisible = True
        Me.cboZeitraumModus.IsMultiLine = False
        Me.cboZeitraumModus.IsReadOnly = False
        Me.cboZeitraumModus.IsShowActiveBackColor = False
        Me.cboZeitraumModus.IsShowReadOnlyBackColor = True
        Me.cboZeitraumModus.IsSorted = True
        Me.cboZeitraumModus.IsUseAdjustWidthComboBox = True
        Me.cboZeitraumModus.Label = "Modus"
        Me.cboZeitraumModus.LabelWidth = 160
        Me.cboZeitraumModus.Location = New System.Drawing.Point(11, 8)
        Me.cboZeitraumModus.MaxLength = 0
        Me.cboZeitraumModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.OLEDBConnection = Nothing
        Me.cboZeitraumModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboZeitraumModus.SelectOnFocus = True
        Me.cboZeitraumModus.SelectSQL = ""
        Me.cboZeitraumModus.Size = New System.Drawing.Size(431, 21)
        Me.cboZeitraumModus.TabIndex = 2
        Me.cboZeitraumModus.TagExt = Nothing
        Me.cboZeitraumModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboZeitraumModus.TextBackColor = System.Drawing.Color.White
        Me.cboZeitraumModus.TextBorderColor = Nothing
        Me.cboZeitraumModus.TextColor = System.Drawing.Color.Black
        Me.cboZeitraumModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboZeitraumModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboZeitraumModus.Value = ""
        Me.cboZeitraumModus.ValueMember = ""
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox3.HeaderVisibleSecondary = False
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        '
        'KryptonGroupBox3.Panel
        '
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboBeringungZuWiederfund)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboWiederfund)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboBeringung)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(460, 116)
        Me.KryptonGroupBox3.TabIndex = 3
        Me.KryptonGroupBox3.ValuesPrimary.Heading = "Zeitraum der Beobachtung"
        Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
        '
        'cboBeringungZuWiederfund
        '
        Me.cboBeringungZuWiederfund.AccessibleName = "Beringung zu Wiederfund"
        Me.cboBeringungZuWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBeringungZuWiederfund.AllowedChars = ""
        Me.cboBeringungZuWiederfund.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBeringungZuWiederfund.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBeringungZuWiederfund.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBeringungZuWiederfund.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBeringungZuWiederfund.ButtonImageUser = Nothing
        Me.cboBeringungZuWiederfund.ButtonTabStop = False
        Me.cboBeringungZuWiederfund.ButtonToolTip = ""
        Me.cboBeringungZuWiederfund.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBeringungZuWiederfund.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboBeringungZuWiederfund.ContextMenuInt = Nothing
        Me.cboBeringungZuWiederfund.DisplayMember = ""
        Me.cboBeringungZuWiederfund.DisplayText = ""
        Me.cboBeringungZuWiederfund.DropDownWidth = 80
        Me.cboBeringungZuWiederfund.EingabeToolTip = ""
        Me.cboBeringungZuWiederfund.Einheit = "Label1"
        Me.cboBeringungZuWiederfund.EinheitWidth = 30
        Me.cboBeringungZuWiederfund.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBeringungZuWiederfund.FileDialog_FilterIndex = 1
        Me.cboBeringungZuWiederfund.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBeringungZuWiederfund.FileDialog_ShowNewFolderButton = True
        Me.cboBeringungZuWiederfund.ForeColor = System.Drawing.Color.Coral
        Me.cboBeringungZuWiederfund.IsButtonEnabled = True
        Me.cboBeringungZuWiederfund.IsButtonVisible = False
        Me.cboBeringungZuWiederfund.IsCheckForDistinctValues = True
        Me.cboBeringungZuWiederfund.IsCheckForListItems = False
        Me.cboBeringungZuWiederfund.IsDisableEvents = False
        Me.cboBeringungZuWiederfund.IsEinheitVisible = False
        Me.cboBeringungZuWiederfund.IsLabelBold = False
        Me.cboBeringungZuWiederfund.IsLabelVisible = True
        Me.cboBeringungZuWiederfund.IsMultiLine = False
        Me.cboBeringungZuWiederfund.IsReadOnly = False
        Me.cboBeringungZuWiederfund.IsShowActiveBackColor = False
        Me.cboBeringungZuWiederfund.IsShowReadOnlyBackColor = True
        Me.cboBeringungZuWiederfund.IsSorted = True
        Me.cboBeringungZuWiederfund.IsUseAdjustWidthComboBox = True
        Me.cboBeringungZuWiederfund.Label = "Beringung zu Wiederfund"
        Me.cboBeringungZuWiederfund.LabelWidth = 160
        Me.cboBeringungZuWiederfund.Location = New System.Drawing.Point(11, 62)
        Me.cboBeringungZuWiederfund.MaxLength = 0
        Me.cboBeringungZuWiederfund.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeringungZuWiederfund.Name = "cboBeringungZuWiederfund"
        Me.cboBeringungZuWiederfund.OLEDBConnection = Nothing
        Me.cboBeringungZuWiederfund.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBeringungZuWiederfund.SelectOnFocus = True
        Me.cboBeringungZuWiederfund.SelectSQL = ""
        Me.cboBeringungZuWiederfund.Size = New System.Drawing.Size(431, 21)
        Me.cboBeringungZuWiederfund.TabIndex = 3
        Me.cboBeringungZuWiederfund.TagExt = Nothing
        Me.cboBeringungZuWiederfund.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeringungZuWiederfund.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBeringungZuWiederfund.TextBackColor = System.Drawing.Color.White
        Me.cboBeringungZuWiederfund.TextBorderColor = Nothing
        Me.cboBeringungZuWiederfund.TextColor = System.Drawing.Color.Black
        Me.cboBeringungZuWiederfund.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBeringungZuWiederfund.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBeringungZuWiederfund.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboBeringungZuWiederfund.Value = ""
        Me.cboBeringungZuWiederfund.ValueMember = ""
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AccessibleName = "Wiederfunde"
        Me.cboWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboWiederfund.AllowedChars = ""
        Me.cboWiederfund.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboWiederfund.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboWiederfund.BackGroundColor = System.Drawing.Color.Empty
        Me.cboWiederfund.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboWiederfund.ButtonImageUser = Nothing
        Me.cboWiederfund.ButtonTabStop = False
        Me.cboWiederfund.ButtonToolTip = ""
        Me.cboWiederfund.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboWiederfund.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboWiederfund.ContextMenuInt = Nothing
        Me.cboWiederfund.DisplayMember = ""
        Me.cboWiederfund.DisplayText = ""
        Me.cboWiederfund.DropDownWidth = 80
        Me.cboWiederfund.EingabeToolTip = ""
        Me.cboWiederfund.Einheit = "Label1"
        Me.cboWiederfund.EinheitWidth = 30
        Me.cboWiederfund.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboWiederfund.FileDialog_FilterIndex = 1
        Me.cboWiederfund.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboWiederfund.FileDialog_ShowNewFolderButton = True
        Me.cboWiederfund.ForeColor = System.Drawing.Color.Coral
        Me.cboWiederfund.IsButtonEnabled = True
        Me.cboWiederfund.IsButtonVisible = False
        Me.cboWiederfund.IsCheckForDistinctValues = True
        Me.cboWiederfund.IsCheckForListItems = False
        Me.cboWiederfund.IsDisableEvents = False
        Me.cboWiederfund.IsEinheitVisible = False
        Me.cboWiederfund.IsLabelBold = False
        Me.cboWiederfund.IsLabelVisible = True
        Me.cboWiederfund.IsMultiLine = False
        Me.cboWiederfund.IsReadOnly = False
        Me.cboWiederfund.IsShowActiveBackColor = False
        Me.cboWiederfund.IsShowReadOnlyBackColor = True
        Me.cboWiederfund.IsSorted = True
        Me.cboWiederfund.IsUseAdjustWidthComboBox = True
        Me.cboWiederfund.Label = "Wiederfunde"
        Me.cboWiederfund.LabelWidth = 160
        Me.cboWiederfund.Location = New System.Drawing.Point(11, 35)
        Me.cboWiederfund.MaxLength = 0
        Me.cboWiederfund.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.OLEDBConnection = Nothing
        Me.cboWiederfund.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboWiederfund.SelectOnFocus = True
        Me.cboWiederfund.SelectSQL = ""
        Me.cboWiederfund.Size = New System.Drawing.Size(431, 21)
        Me.cboWiederfund.TabIndex = 2
        Me.cboWiederfund.TagExt = Nothing
        Me.cboWiederfund.TextActiveBackColor = System.Drawing.Color.White
        Me.cboWiederfund.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboWiederfund.TextBackColor = System.Drawing.Color.White
        Me.cboWiederfund.TextBorderColor = Nothing
        Me.cboWiederfund.TextColor = System.Drawing.Color.Black
        Me.cboWiederfund.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboWiederfund.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboWiederfund.Value = ""
        Me.cboWiederfund.ValueMember = ""
        '
        'cboBeringung
        '
        Me.cboBeringung.AccessibleName = "Beringungen"
        Me.cboBeringung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBeringung.AllowedChars = ""
        Me.cboBeringung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBeringung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBeringung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBeringung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBeringung.ButtonImageUser = Nothing
        Me.cboBeringung.ButtonTabStop = False
        Me.cboBeringung.ButtonToolTip = ""
        Me.cboBeringung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBeringung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboBeringung.ContextMenuInt = Nothing
        Me.cboBeringung.DisplayMember = ""
        Me.cboBeringung.DisplayText = ""
        Me.cboBeringung.DropDownWidth = 80
        Me.cboBeringung.EingabeToolTip = ""
        Me.cboBeringung.Einheit = "Label1"
        Me.cboBeringung.EinheitWidth = 30
        Me.cboBeringung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBeringung.FileDialog_FilterIndex = 1
        Me.cboBeringung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBeringung.FileDialog_ShowNewFolderButton = True
        Me.cboBeringung.ForeColor = System.Drawing.Color.Coral
        Me.cboBeringung.IsButtonEnabled = True
        Me.cboBeringung.IsButtonVisible = False
        Me.cboBeringung.IsCheckForDistinctValues = True
        Me.cboBeringung.IsCheckForListItems = False
        Me.cboBeringung.IsDisableEvents = False
        Me.cboBeringung.IsEinheitVisible = False
        Me.cboBeringung.IsLabelBold = False
        Me.cboBeringung.IsLabelVisible = True
        Me.cboBeringung.IsMultiLine = False
        Me.cboBeringung.IsReadOnly = False
        Me.cboBeringung.IsShowActiveBackColor = False
        Me.cboBeringung.IsShowReadOnlyBackColor = True
        Me.cboBeringung.IsSorted = True
        Me.cboBeringung.IsUseAdjustWidthComboBox = True
        Me.cboBeringung.Label = "Beringungen"
        Me.cboBeringung.LabelWidth = 160
        Me.cboBeringung.Location = New System.Drawing.Point(11, 8)
        Me.cboBeringung.MaxLength = 0
        Me.cboBeringung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.OLEDBConnection = Nothing
        Me.cboBeringung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBeringung.SelectOnFocus = True
        Me.cboBeringung.SelectSQL = ""
        Me.cboBeringung.Size = New System.Drawing.Size(431, 21)
        Me.cboBeringung.TabIndex = 1
        Me.cboBeringung.TagExt = Nothing
        Me.cboBeringung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeringung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBeringung.TextBackColor = System.Drawing.Color.White
        Me.cboBeringung.TextBorderColor = Nothing
        Me.cboBeringung.TextColor = System.Drawing.Color.Black
        Me.cboBeringung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBeringung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboBeringung.Value = ""
        Me.cboBeringung.ValueMember = ""
        '
        'Page_Zeitraeume
        '
        Me.Page_Zeitraeume.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Zeitraeume.CancelOverFinish = False
        Me.Page_Zeitraeume.Controls.Add(Me.KryptonPanel5)
        Me.Page_Zeitraeume.HelpVisible = False
        Me.Page_Zeitraeume.Location = New System.Drawing.Point(0, 0)
        Me.Page_Zeitraeume.Name = "Page_Zeitraeume"
        Me.Page_Zeitraeume.NextEnabled = False
        Me.Page_Zeitraeume.Size = New System.Drawing.Size(484, 261)
        Me.Page_Zeitraeume.TabIndex = 2
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox6)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel5.Size = New System.Drawing.Size(484, 261)
        Me.KryptonPanel5.TabIndex = 5
        '
        'KryptonGroupBox6
        '
        Me.KryptonGroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox6.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox6.HeaderVisibleSecondary = False
        Me.KryptonGroupBox6.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox6.Name = "KryptonGroupBox6"
        '
        'KryptonGroupBox6.Panel
        '
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cmdJahrClear)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cmdJahrRemove)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cmdJahrAdd)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.lstZeitraeume)
        Me.KryptonGroupBox6.Size = New System.Drawing.Size(460, 242)
        Me.KryptonGroupBox6.TabIndex = 18
        Me.KryptonGroupBox6.ValuesPrimary.Heading = "weitere Optionen"
        Me.KryptonGroupBox6.ValuesPrimary.Image = Nothing
        '
        'cmdJahrClear
        '
        Me.cmdJahrClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdJahrClear.Location = New System.Drawing.Point(418, 8)
        Me.cmdJahrClear.Name = "cmdJahrClear"
        Me.cmdJahrClear.Size = New System.Drawing.Size(35, 25)
        Me.cmdJahrClear.TabIndex = 12
        Me.cmdJahrClear.Values.Text = ""
        '
        'cmdJahrRemove
        '
        Me.cmdJahrRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdJahrRemove.Location = New System.Drawing.Point(377, 8)
        Me.cmdJahrRemove.Name = "cmdJahrRemove"
        Me.cmdJahrRemove.Size = New System.Drawing.Size(35, 25)
        Me.cmdJahrRemove.TabIndex = 13
        Me.cmdJahrRemove.Values.Text = ""
        '
        'cmdJahrAdd
        '
        Me.cmdJahrAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdJahrAdd.Location = New System.Drawing.Point(336, 8)
        Me.cmdJahrAdd.Name = "cmdJahrAdd"
        Me.cmdJahrAdd.Size = New System.Drawing.Size(35, 25)
        Me.cmdJahrAdd.TabIndex = 14
        Me.cmdJahrAdd.Values.Image = My.Resources.Resources.add
        Me.cmdJahrAdd.Values.Text = ""
        '
        'lstZeitraeume
        '
        Me.lstZeitraeume.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstZeitraeume.Location = New System.Drawing.Point(3, 39)
        Me.lstZeitraeume.Name = "lstZeitraeume"
        Me.lstZeitraeume.Size = New System.Drawing.Size(450, 177)
        Me.lstZeitraeume.TabIndex = 0
        '
        'Page_StartEndJahr
        '
        Me.Page_StartEndJahr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_StartEndJahr.CancelOverFinish = False
        Me.Page_StartEndJahr.Controls.Add(Me.KryptonPanel1)
        Me.Page_StartEndJahr.HelpVisible = False
        Me.Page_StartEndJahr.Location = New System.Drawing.Point(0, 0)
        Me.Page_StartEndJahr.Name = "Page_StartEndJahr"
        Me.Page_StartEndJahr.Size = New System.Drawing.Size(484, 261)
        Me.Page_StartEndJahr.TabIndex = 3
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonGroupBox7)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 261)
        Me.KryptonPanel1.TabIndex = 6
        '
        'KryptonGroupBox7
        '
        Me.KryptonGroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox7.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox7.HeaderVisibleSecondary = False
        Me.KryptonGroupBox7.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox7.Name = "KryptonGroupBox7"
        '
        'KryptonGroupBox7.Panel
        '
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.txtEndJahr)
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.txtStartJahr)
        Me.KryptonGroupBox7.Size = New System.Drawing.Size(460, 242)
        Me.KryptonGroupBox7.TabIndex = 18
        Me.KryptonGroupBox7.ValuesPrimary.Heading = "Start- und Endjahr"
        Me.KryptonGroupBox7.ValuesPrimary.Image = Nothing
        '
        'txtEndJahr
        '
        Me.txtEndJahr.AccessibleName = "End-Jahr"
        Me.txtEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEndJahr.AllowedChars = "0123456789"
        Me.txtEndJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEndJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEndJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEndJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEndJahr.ButtonImageUser = Nothing
        Me.txtEndJahr.ButtonTabStop = False
        Me.txtEndJahr.ButtonToolTip = ""
        Me.txtEndJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEndJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEndJahr.ContextMenuInt = Nothing
        Me.txtEndJahr.DisplayMember = ""
        Me.txtEndJahr.DisplayText = ""
        Me.txtEndJahr.DropDownWidth = 80
        Me.txtEndJahr.EingabeToolTip = ""
        Me.txtEndJahr.Einheit = "Label1"
        Me.txtEndJahr.EinheitWidth = 30
        Me.txtEndJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEndJahr.FileDialog_FilterIndex = 1
        Me.txtEndJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEndJahr.FileDialog_ShowNewFolderButton = True
        Me.txtEndJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtEndJahr.IsButtonEnabled = True
        Me.txtEndJahr.IsButtonVisible = False
        Me.txtEndJahr.IsCheckForDistinctValues = True
        Me.txtEndJahr.IsCheckForListItems = False
        Me.txtEndJahr.IsDisableEvents = False
        Me.txtEndJahr.IsEinheitVisible = False
        Me.txtEndJahr.IsLabelBold = False
        Me.txtEndJahr.IsLabelVisible = True
        Me.txtEndJahr.IsMultiLine = False
        Me.txtEndJahr.IsReadOnly = False
        Me.txtEndJahr.IsShowActiveBackColor = False
        Me.txtEndJahr.IsShowReadOnlyBackColor = True
        Me.txtEndJahr.IsSorted = True
        Me.txtEndJahr.IsUseAdjustWidthComboBox = True
        Me.txtEndJahr.Label = "End-Jahr"
        Me.txtEndJahr.LabelWidth = 160
        Me.txtEndJahr.Location = New System.Drawing.Point(11, 35)
        Me.txtEndJahr.MaxLength = 0
        Me.txtEndJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEndJahr.Name = "txtEndJahr"
        Me.txtEndJahr.OLEDBConnection = Nothing
        Me.txtEndJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEndJahr.SelectOnFocus = True
        Me.txtEndJahr.SelectSQL = ""
        Me.txtEndJahr.Size = New System.Drawing.Size(431, 21)
        Me.txtEndJahr.TabIndex = 6
        Me.txtEndJahr.TagExt = Nothing
        Me.txtEndJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEndJahr.TextBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextBorderColor = Nothing
        Me.txtEndJahr.TextColor = System.Drawing.Color.Black
        Me.txtEndJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEndJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEndJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEndJahr.Value = ""
        Me.txtEndJahr.ValueMember = ""
        '
        'txtStartJahr
        '
        Me.txtStartJahr.AccessibleName = "Start-Jahr"
        Me.txtStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartJahr.AllowedChars = "0123456789"
        Me.txtStartJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartJahr.ButtonImageUser = Nothing
        Me.txtStartJahr.ButtonTabStop = False
        Me.txtStartJahr.ButtonToolTip = ""
        Me.txtStartJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartJahr.ContextMenuInt = Nothing
        Me.txtStartJahr.DisplayMember = ""
        Me.txtStartJahr.DisplayText = ""
        Me.txtStartJahr.DropDownWidth = 80
        Me.txtStartJahr.EingabeToolTip = ""
        Me.txtStartJahr.Einheit = "Label1"
        Me.txtStartJahr.EinheitWidth = 30
        Me.txtStartJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartJahr.FileDialog_FilterIndex = 1
        Me.txtStartJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartJahr.FileDialog_ShowNewFolderButton = True
        Me.txtStartJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtStartJahr.IsButtonEnabled = True
        Me.txtStartJahr.IsButtonVisible = False
        Me.txtStartJahr.IsCheckForDistinctValues = True
        Me.txtStartJahr.IsCheckForListItems = False
        Me.txtStartJahr.IsDisableEvents = False
        Me.txtStartJahr.IsEinheitVisible = False
        Me.txtStartJahr.IsLabelBold = False
        Me.txtStartJahr.IsLabelVisible = True
        Me.txtStartJahr.IsMultiLine = False
        Me.txtStartJahr.IsReadOnly = False
        Me.txtStartJahr.IsShowActiveBackColor = False
        Me.txtStartJahr.IsShowReadOnlyBackColor = True
        Me.txtStartJahr.IsSorted = True
        Me.txtStartJahr.IsUseAdjustWidthComboBox = True
        Me.txtStartJahr.Label = "Start-Jahr"
        Me.txtStartJahr.LabelWidth = 160
        Me.txtStartJahr.Location = New System.Drawing.Point(11, 8)
        Me.txtStartJahr.MaxLength = 0
        Me.txtStartJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartJahr.Name = "txtStartJahr"
        Me.txtStartJahr.OLEDBConnection = Nothing
        Me.txtStartJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartJahr.SelectOnFocus = True
        Me.txtStartJahr.SelectSQL = ""
        Me.txtStartJahr.Size = New System.Drawing.Size(431, 21)
        Me.txtStartJahr.TabIndex = 5
        Me.txtStartJahr.TagExt = Nothing
        Me.txtStartJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartJahr.TextBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextBorderColor = Nothing
        Me.txtStartJahr.TextColor = System.Drawing.Color.Black
        Me.txtStartJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartJahr.Value = ""
        Me.txtStartJahr.ValueMember = ""
        '
        'Page_Bundeslaenderauswahl
        '
        Me.Page_Bundeslaenderauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Bundeslaenderauswahl.CancelOverFinish = False
        Me.Page_Bundeslaenderauswahl.Controls.Add(Me.KryptonPanel3)
        Me.Page_Bundeslaenderauswahl.HelpVisible = False
        Me.Page_Bundeslaenderauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Bundeslaenderauswahl.Name = "Page_Bundeslaenderauswahl"
        Me.Page_Bundeslaenderauswahl.Size = New System.Drawing.Size(484, 261)
        Me.Page_Bundeslaenderauswahl.TabIndex = 4
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox8)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(484, 261)
        Me.KryptonPanel3.TabIndex = 7
        '
        'KryptonGroupBox8
        '
        Me.KryptonGroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox8.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox8.HeaderVisibleSecondary = False
        Me.KryptonGroupBox8.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox8.Name = "KryptonGroupBox8"
        '
        'KryptonGroupBox8.Panel
        '
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.lstBundeslaender)
        Me.KryptonGroupBox8.Size = New System.Drawing.Size(460, 242)
        Me.KryptonGroupBox8.TabIndex = 18
        Me.KryptonGroupBox8.ValuesPrimary.Heading = "Bundeslandauswahl"
        Me.KryptonGroupBox8.ValuesPrimary.Image = Nothing
        '
        'lstBundeslaender
        '
        Me.lstBundeslaender.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstBundeslaender.CheckOnClick = True
        Me.lstBundeslaender.Location = New System.Drawing.Point(3, 3)
        Me.lstBundeslaender.Name = "lstBundeslaender"
        Me.lstBundeslaender.Size = New System.Drawing.Size(450, 213)
        Me.lstBundeslaender.TabIndex = 0
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_ShapeFile.CancelOverFinish = False
        Me.Page_ShapeFile.Controls.Add(Me.KryptonPanel6)
        Me.Page_ShapeFile.HelpVisible = False
        Me.Page_ShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(484, 261)
        Me.Page_ShapeFile.TabIndex = 5
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox9)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel6.Size = New System.Drawing.Size(484, 261)
        Me.KryptonPanel6.TabIndex = 7
        '
        'KryptonGroupBox9
        '
        Me.KryptonGroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox9.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox9.HeaderVisibleSecondary = False
        Me.KryptonGroupBox9.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox9.Name = "KryptonGroupBox9"
        '
        'KryptonGroupBox9.Panel
        '
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.lblShapeHinweis)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.cboShapeField)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.txtShapeFile)
        Me.KryptonGroupBox9.Size = New System.Drawing.Size(460, 242)
        Me.KryptonGroupBox9.TabIndex = 18
        Me.KryptonGroupBox9.ValuesPrimary.Heading = "Shape-Datei"
        Me.KryptonGroupBox9.ValuesPrimary.Image = Nothing
        '
        'lblShapeHinweis
        '
        Me.lblShapeHinweis.Location = New System.Drawing.Point(13, 59)
        Me.lblShapeHinweis.Name = "lblShapeHinweis"
        Me.lblShapeHinweis.Size = New System.Drawing.Size(6, 2)
        Me.lblShapeHinweis.TabIndex = 4
        Me.lblShapeHinweis.Values.Text = ""
        '
        'cboShapeField
        '
        Me.cboShapeField.AccessibleName = "Region-Shape-Feld"
        Me.cboShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboShapeField.AllowedChars = ""
        Me.cboShapeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField.ButtonImageUser = Nothing
        Me.cboShapeField.ButtonTabStop = False
        Me.cboShapeField.ButtonToolTip = ""
        Me.cboShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField.ContextMenuInt = Nothing
        Me.cboShapeField.DisplayMember = ""
        Me.cboShapeField.DisplayText = ""
        Me.cboShapeField.DropDownWidth = 80
        Me.cboShapeField.EingabeToolTip = ""
        Me.cboShapeField.Einheit = "Label1"
        Me.cboShapeField.EinheitWidth = 30
        Me.cboShapeField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboShapeField.FileDialog_FilterIndex = 1
        Me.cboShapeField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboShapeField.FileDialog_ShowNewFolderButton = True
        Me.cboShapeField.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField.IsButtonEnabled = True
        Me.cboShapeField.IsButtonVisible = False
        Me.cboShapeField.IsCheckForDistinctValues = True
        Me.cboShapeField.IsCheckForListItems = False
        Me.cboShapeField.IsDisableEvents = False
        Me.cboShapeField.IsEinheitVisible = False
        Me.cboShapeField.IsLabelBold = False
        Me.cboShapeField.IsLabelVisible = True
        Me.cboShapeField.IsMultiLine = False
        Me.cboShapeField.IsReadOnly = False
        Me.cboShapeField.IsShowActiveBackColor = False
        Me.cboShapeField.IsShowReadOnlyBackColor = True
        Me.cboShapeField.IsSorted = True
        Me.cboShapeField.IsUseAdjustWidthComboBox = True
        Me.cboShapeField.Label = "Region-Shape-Feld"
        Me.cboShapeField.LabelWidth = 160
        Me.cboShapeField.Location = New System.Drawing.Point(11, 35)
        Me.cboShapeField.MaxLength = 0
        Me.cboShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField.Name = "cboShapeField"
        Me.cboShapeField.OLEDBConnection = Nothing
        Me.cboShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField.SelectOnFocus = True
        Me.cboShapeField.SelectSQL = ""
        Me.cboShapeField.Size = New System.Drawing.Size(431, 21)
        Me.cboShapeField.TabIndex = 3
        Me.cboShapeField.TagExt = Nothing
        Me.cboShapeField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField.TextBorderColor = Nothing
        Me.cboShapeField.TextColor = System.Drawing.Color.Black
        Me.cboShapeField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboShapeField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboShapeField.Value = ""
        Me.cboShapeField.ValueMember = ""
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleName = "Polygon-Shape-Datei"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonImageUser = Nothing
        Me.txtShapeFile.ButtonTabStop = False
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
        Me.txtShapeFile.FileDialog_ShowNewFolderButton = True
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = True
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsDisableEvents = False
        Me.txtShapeFile.IsEinheitVisible = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = True
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = False
        Me.txtShapeFile.IsShowActiveBackColor = False
        Me.txtShapeFile.IsShowReadOnlyBackColor = True
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.IsUseAdjustWidthComboBox = True
        Me.txtShapeFile.Label = "Polygon-Shape-Datei"
        Me.txtShapeFile.LabelWidth = 160
        Me.txtShapeFile.Location = New System.Drawing.Point(11, 8)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(431, 21)
        Me.txtShapeFile.TabIndex = 2
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextBorderColor = Nothing
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'frmAssiAnalysisBatBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 372)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiAnalysisBatBase"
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
        CType(Me.Page_Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Type.ResumeLayout(False)
        CType(Me.Panel_Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Type.ResumeLayout(False)
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.ResumeLayout(False)
        CType(Me.Page_Datasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        Me.KryptonGroupBox1.Panel.PerformLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        Me.KryptonGroupBox2.Panel.PerformLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.Page_DataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataFilter.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
        CType(Me.Page_Zeitraeume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Zeitraeume.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonGroupBox6.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox6.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox6.ResumeLayout(False)
        CType(Me.Page_StartEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_StartEndJahr.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.ResumeLayout(False)
        CType(Me.Page_Bundeslaenderauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Bundeslaenderauswahl.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.ResumeLayout(False)
        CType(Me.Page_ShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.Panel.ResumeLayout(False)
        Me.KryptonGroupBox9.Panel.PerformLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Datasource As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optFilter As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents Page_DataFilter As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtWinterEnde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtWinterStart As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboWiederfund As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_Zeitraeume As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel5 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Page_Type As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Panel_Type As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox5 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboAuswertungType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonGroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents chkBatBase_UseAllDataFromRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboBeringungZuWiederfund As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonGroupBox6 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lstZeitraeume As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents Page_StartEndJahr As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox7 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtEndJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdJahrClear As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdJahrRemove As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdJahrAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Page_Bundeslaenderauswahl As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox8 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents lstBundeslaender As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents Page_ShapeFile As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents KryptonPanel6 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonGroupBox9 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblShapeHinweis As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkBatBase_ResultPercent As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBatBase_JoinWinter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBatBase_UseAnsprechberinger As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
