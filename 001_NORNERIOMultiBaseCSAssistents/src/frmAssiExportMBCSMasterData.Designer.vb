<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMBCSMasterData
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
    Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
    Me.lblTitle = New System.Windows.Forms.Label()
    Me.lblDescription = New System.Windows.Forms.Label()
    Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
    Me.Page_Filename = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.grpShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
    Me.optXML = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
    Me.optMBCEX = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
    Me.optMBCE = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
    Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
    Me.Page_OnlineData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.KryptonGroupBoxOnlineData = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
    Me.PanelPublic = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.txtStoragePassword = New NORNERIO.Standard.Controls.Eingabe()
    Me.txtStorageEMail = New NORNERIO.Standard.Controls.Eingabe()
    Me.txtStorageUserName = New NORNERIO.Standard.Controls.Eingabe()
    Me.txtStorageDescription = New NORNERIO.Standard.Controls.Eingabe()
    Me.Page_MasterData = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
    Me.chkExportDeletedMasterdata = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.cmdUncheckAllStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonButton()
    Me.cmdCheckAllStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonButton()
    Me.chkMasterDataLiteratur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkMasterDataRegionen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkMasterDataOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkMasterDataAtlas = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkMasterDataBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkMasterDataHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkMasterDataSammlung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.Page_LockStatus = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
    Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
    Me.chkExportLockStatusHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkExportLockStatusBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkExportLockStatusOrteUndGebiete = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.WizardControl.SuspendLayout()
    CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GradientPanel.SuspendLayout()
    Me.WizardContainer.SuspendLayout()
    CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_Filename.SuspendLayout()
    CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel2.SuspendLayout()
    CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpShapeFile.Panel.SuspendLayout()
    Me.grpShapeFile.SuspendLayout()
    CType(Me.Page_OnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_OnlineData.SuspendLayout()
    CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel8.SuspendLayout()
    CType(Me.KryptonGroupBoxOnlineData, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KryptonGroupBoxOnlineData.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonGroupBoxOnlineData.Panel.SuspendLayout()
    Me.KryptonGroupBoxOnlineData.SuspendLayout()
    CType(Me.PanelPublic, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelPublic.SuspendLayout()
    CType(Me.Page_MasterData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_MasterData.SuspendLayout()
    CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel3.SuspendLayout()
    CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonGroupBox4.Panel.SuspendLayout()
    Me.KryptonGroupBox4.SuspendLayout()
    CType(Me.Page_LockStatus, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_LockStatus.SuspendLayout()
    CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel1.SuspendLayout()
    CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonGroupBox3.Panel.SuspendLayout()
    Me.KryptonGroupBox3.SuspendLayout()
    Me.SuspendLayout()
    '
    'WizardControl.BackButton
    '
    Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.BackButton.Location = New System.Drawing.Point(333, 394)
    Me.WizardControl.BackButton.Name = "backButton"
    Me.WizardControl.BackButton.Text = "<< Zurück"
    '
    'WizardControl.Banner
    '
    Me.WizardControl.Banner = Nothing
    '
    'WizardControl.BannerPanel
    '
    Me.WizardControl.BannerPanel = Me.GradientPanel
    '
    'WizardControl.CancelButton
    '
    Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.WizardControl.CancelButton.Location = New System.Drawing.Point(253, 394)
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
    Me.WizardControl.FinishButton.Enabled = False
    Me.WizardControl.FinishButton.Location = New System.Drawing.Point(488, 394)
    Me.WizardControl.FinishButton.Name = "finishButton"
    Me.WizardControl.FinishButton.Text = "Fertigstellen"
    Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
    '
    'WizardControl.HelpButton
    '
    Me.WizardControl.HelpButton.Location = New System.Drawing.Point(514, 394)
    Me.WizardControl.HelpButton.Name = "helpButton"
    Me.WizardControl.HelpButton.Text = "Help"
    Me.WizardControl.HelpButton.Visible = False
    Me.WizardControl.Location = New System.Drawing.Point(0, 0)
    Me.WizardControl.Name = "WizardControl"
    '
    'WizardControl.NextButton
    '
    Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.WizardControl.NextButton.Location = New System.Drawing.Point(408, 394)
    Me.WizardControl.NextButton.Name = "nextButton"
    Me.WizardControl.NextButton.Text = "Weiter >>"
    Me.WizardControl.SelectedWizardPage = Me.Page_OnlineData
    Me.WizardControl.Size = New System.Drawing.Size(568, 422)
    Me.WizardControl.TabIndex = 0
    Me.WizardControl.Title = Me.lblTitle
    Me.WizardControl.WizardPageContainer = Me.WizardContainer
    Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Filename, Me.Page_OnlineData, Me.Page_MasterData, Me.Page_LockStatus}
    '
    'GradientPanel
    '
    Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
    Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
    Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
    Me.GradientPanel.Controls.Add(Me.lblTitle)
    Me.GradientPanel.Controls.Add(Me.lblDescription)
    Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
    Me.GradientPanel.Name = "GradientPanel"
    Me.GradientPanel.Size = New System.Drawing.Size(568, 70)
    Me.GradientPanel.TabIndex = 12
    '
    'lblTitle
    '
    Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblTitle.AutoSize = True
    Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
    Me.lblTitle.Location = New System.Drawing.Point(10, 10)
    Me.lblTitle.Name = "lblTitle"
    Me.lblTitle.Size = New System.Drawing.Size(264, 13)
    Me.lblTitle.TabIndex = 1
    Me.lblTitle.Text = "Stammdaten-Export auf Online-Datenspeicher"
    '
    'lblDescription
    '
    Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblDescription.Location = New System.Drawing.Point(20, 30)
    Me.lblDescription.Name = "lblDescription"
    Me.lblDescription.Size = New System.Drawing.Size(529, 26)
    Me.lblDescription.TabIndex = 2
    Me.lblDescription.Text = "Bitte geben Sie weitere Informationen zu Ihrem Datenexport an." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hinweis: Expo" & _
        "rte mit einem Kennwort lassen sich erst ab Version 5.0.0.16 importieren!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    '
    'WizardContainer
    '
    Me.WizardContainer.Controls.Add(Me.Page_Filename)
    Me.WizardContainer.Controls.Add(Me.Page_OnlineData)
    Me.WizardContainer.Controls.Add(Me.Page_MasterData)
    Me.WizardContainer.Controls.Add(Me.Page_LockStatus)
    Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
    Me.WizardContainer.Name = "WizardContainer"
    Me.WizardContainer.Size = New System.Drawing.Size(568, 311)
    Me.WizardContainer.TabIndex = 1
    '
    'Page_Filename
    '
    Me.Page_Filename.BackEnabled = False
    Me.Page_Filename.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_Filename.CancelOverFinish = False
    Me.Page_Filename.Controls.Add(Me.KryptonPanel2)
    Me.Page_Filename.FinishEnabled = False
    Me.Page_Filename.HelpVisible = False
    Me.Page_Filename.Location = New System.Drawing.Point(0, 0)
    Me.Page_Filename.Name = "Page_Filename"
    Me.Page_Filename.Size = New System.Drawing.Size(568, 311)
    Me.Page_Filename.TabIndex = 1
    '
    'KryptonPanel2
    '
    Me.KryptonPanel2.Controls.Add(Me.grpShapeFile)
    Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
    Me.KryptonPanel2.Name = "KryptonPanel2"
    Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.KryptonPanel2.Size = New System.Drawing.Size(568, 311)
    Me.KryptonPanel2.TabIndex = 6
    '
    'grpShapeFile
    '
    Me.grpShapeFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpShapeFile.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Form
    Me.grpShapeFile.HeaderVisibleSecondary = False
    Me.grpShapeFile.Location = New System.Drawing.Point(12, 6)
    Me.grpShapeFile.Name = "grpShapeFile"
    '
    'grpShapeFile.Panel
    '
    Me.grpShapeFile.Panel.Controls.Add(Me.optXML)
    Me.grpShapeFile.Panel.Controls.Add(Me.optMBCEX)
    Me.grpShapeFile.Panel.Controls.Add(Me.optMBCE)
    Me.grpShapeFile.Panel.Controls.Add(Me.txtFileName)
    Me.grpShapeFile.Size = New System.Drawing.Size(544, 302)
    Me.grpShapeFile.TabIndex = 4
    Me.grpShapeFile.ValuesPrimary.Heading = "Ausgabedatei festlegen"
    Me.grpShapeFile.ValuesPrimary.Image = Nothing
    '
    'optXML
    '
    Me.optXML.Location = New System.Drawing.Point(11, 107)
    Me.optXML.Name = "optXML"
    Me.optXML.Size = New System.Drawing.Size(189, 20)
    Me.optXML.TabIndex = 6
    Me.optXML.Values.Text = "MultiBaseCS XML-Datei (*.xml)"
    '
    'optMBCEX
    '
    Me.optMBCEX.Location = New System.Drawing.Point(11, 81)
    Me.optMBCEX.Name = "optMBCEX"
    Me.optMBCEX.Size = New System.Drawing.Size(240, 20)
    Me.optMBCEX.TabIndex = 5
    Me.optMBCEX.Values.Text = "MultiBaseCS Austauschformat (*.mbcex)"
    '
    'optMBCE
    '
    Me.optMBCE.Checked = True
    Me.optMBCE.Location = New System.Drawing.Point(11, 55)
    Me.optMBCE.Name = "optMBCE"
    Me.optMBCE.Size = New System.Drawing.Size(202, 20)
    Me.optMBCE.TabIndex = 2
    Me.optMBCE.Values.Text = "MultiBaseCS Datenbank (*.mbce)"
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
    Me.txtFileName.Margin = New System.Windows.Forms.Padding(1)
    Me.txtFileName.MaxLength = 32767
    Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtFileName.Name = "txtFileName"
    Me.txtFileName.OLEDBConnection = Nothing
    Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtFileName.SelectOnFocus = True
    Me.txtFileName.SelectSQL = ""
    Me.txtFileName.Size = New System.Drawing.Size(518, 21)
    Me.txtFileName.TabIndex = 0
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
    'Page_OnlineData
    '
    Me.Page_OnlineData.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_OnlineData.CancelOverFinish = False
    Me.Page_OnlineData.Controls.Add(Me.KryptonPanel8)
    Me.Page_OnlineData.FinishEnabled = False
    Me.Page_OnlineData.HelpVisible = False
    Me.Page_OnlineData.Location = New System.Drawing.Point(0, 0)
    Me.Page_OnlineData.Name = "Page_OnlineData"
    Me.Page_OnlineData.Size = New System.Drawing.Size(568, 311)
    Me.Page_OnlineData.TabIndex = 3
    Me.Page_OnlineData.Visible = False
    '
    'KryptonPanel8
    '
    Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBoxOnlineData)
    Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
    Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
    Me.KryptonPanel8.Name = "KryptonPanel8"
    Me.KryptonPanel8.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.KryptonPanel8.Size = New System.Drawing.Size(568, 311)
    Me.KryptonPanel8.TabIndex = 8
    '
    'KryptonGroupBoxOnlineData
    '
    Me.KryptonGroupBoxOnlineData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KryptonGroupBoxOnlineData.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Form
    Me.KryptonGroupBoxOnlineData.HeaderVisibleSecondary = False
    Me.KryptonGroupBoxOnlineData.Location = New System.Drawing.Point(12, 6)
    Me.KryptonGroupBoxOnlineData.Name = "KryptonGroupBoxOnlineData"
    '
    'KryptonGroupBoxOnlineData.Panel
    '
    Me.KryptonGroupBoxOnlineData.Panel.Controls.Add(Me.PanelPublic)
    Me.KryptonGroupBoxOnlineData.Size = New System.Drawing.Size(544, 302)
    Me.KryptonGroupBoxOnlineData.TabIndex = 6
    Me.KryptonGroupBoxOnlineData.ValuesPrimary.Heading = "Weitere Informationen zu diesem Export"
    Me.KryptonGroupBoxOnlineData.ValuesPrimary.Image = Nothing
    '
    'PanelPublic
    '
    Me.PanelPublic.Controls.Add(Me.txtStoragePassword)
    Me.PanelPublic.Controls.Add(Me.txtStorageEMail)
    Me.PanelPublic.Controls.Add(Me.txtStorageUserName)
    Me.PanelPublic.Controls.Add(Me.txtStorageDescription)
    Me.PanelPublic.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelPublic.Location = New System.Drawing.Point(0, 0)
    Me.PanelPublic.Name = "PanelPublic"
    Me.PanelPublic.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.PanelPublic.Size = New System.Drawing.Size(542, 279)
    Me.PanelPublic.TabIndex = 3
    '
    'txtStoragePassword
    '
    Me.txtStoragePassword.AccessibleName = "Kennwort (optional)"
    Me.txtStoragePassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtStoragePassword.AllowedChars = ""
    Me.txtStoragePassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtStoragePassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtStoragePassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtStoragePassword.BackGroundColor = System.Drawing.Color.Empty
    Me.txtStoragePassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
    Me.txtStoragePassword.ButtonImageUser = Nothing
    Me.txtStoragePassword.ButtonTabStop = False
    Me.txtStoragePassword.ButtonToolTip = "Kennwort anzeigen"
    Me.txtStoragePassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtStoragePassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.txtStoragePassword.ContextMenuInt = Nothing
    Me.txtStoragePassword.DisplayMember = ""
    Me.txtStoragePassword.DisplayText = ""
    Me.txtStoragePassword.DropDownWidth = 80
    Me.txtStoragePassword.EingabeToolTip = ""
    Me.txtStoragePassword.Einheit = "Label1"
    Me.txtStoragePassword.EinheitWidth = 30
    Me.txtStoragePassword.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtStoragePassword.FileDialog_FilterIndex = 1
    Me.txtStoragePassword.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtStoragePassword.FileDialog_ShowNewFolderButton = True
    Me.txtStoragePassword.ForeColor = System.Drawing.Color.Coral
    Me.txtStoragePassword.IsButtonEnabled = True
    Me.txtStoragePassword.IsButtonVisible = True
    Me.txtStoragePassword.IsCheckForDistinctValues = True
    Me.txtStoragePassword.IsCheckForListItems = False
    Me.txtStoragePassword.IsDisableEvents = False
    Me.txtStoragePassword.IsEinheitVisible = False
    Me.txtStoragePassword.IsLabelBold = False
    Me.txtStoragePassword.IsLabelVisible = True
    Me.txtStoragePassword.IsMultiLine = False
    Me.txtStoragePassword.IsReadOnly = False
    Me.txtStoragePassword.IsShowActiveBackColor = False
    Me.txtStoragePassword.IsShowReadOnlyBackColor = True
    Me.txtStoragePassword.IsSorted = True
    Me.txtStoragePassword.IsUseAdjustWidthComboBox = True
    Me.txtStoragePassword.Label = "Kennwort (optional)"
    Me.txtStoragePassword.LabelWidth = 140
    Me.txtStoragePassword.Location = New System.Drawing.Point(11, 62)
    Me.txtStoragePassword.MaxLength = 32767
    Me.txtStoragePassword.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtStoragePassword.Name = "txtStoragePassword"
    Me.txtStoragePassword.OLEDBConnection = Nothing
    Me.txtStoragePassword.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtStoragePassword.SelectOnFocus = True
    Me.txtStoragePassword.SelectSQL = ""
    Me.txtStoragePassword.Size = New System.Drawing.Size(518, 21)
    Me.txtStoragePassword.TabIndex = 2
    Me.txtStoragePassword.TagExt = Nothing
    Me.txtStoragePassword.TextActiveBackColor = System.Drawing.Color.White
    Me.txtStoragePassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtStoragePassword.TextBackColor = System.Drawing.Color.White
    Me.txtStoragePassword.TextBorderColor = Nothing
    Me.txtStoragePassword.TextColor = System.Drawing.Color.Black
    Me.txtStoragePassword.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtStoragePassword.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.txtStoragePassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
    Me.txtStoragePassword.Value = ""
    Me.txtStoragePassword.ValueMember = ""
    '
    'txtStorageEMail
    '
    Me.txtStorageEMail.AccessibleName = "Ihre E-Mail-Adresse"
    Me.txtStorageEMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtStorageEMail.AllowedChars = ""
    Me.txtStorageEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtStorageEMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtStorageEMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtStorageEMail.BackGroundColor = System.Drawing.Color.Empty
    Me.txtStorageEMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
    Me.txtStorageEMail.ButtonImageUser = Nothing
    Me.txtStorageEMail.ButtonTabStop = False
    Me.txtStorageEMail.ButtonToolTip = ""
    Me.txtStorageEMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtStorageEMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.txtStorageEMail.ContextMenuInt = Nothing
    Me.txtStorageEMail.DisplayMember = ""
    Me.txtStorageEMail.DisplayText = ""
    Me.txtStorageEMail.DropDownWidth = 80
    Me.txtStorageEMail.EingabeToolTip = ""
    Me.txtStorageEMail.Einheit = "Label1"
    Me.txtStorageEMail.EinheitWidth = 30
    Me.txtStorageEMail.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtStorageEMail.FileDialog_FilterIndex = 1
    Me.txtStorageEMail.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtStorageEMail.FileDialog_ShowNewFolderButton = True
    Me.txtStorageEMail.ForeColor = System.Drawing.Color.Coral
    Me.txtStorageEMail.IsButtonEnabled = True
    Me.txtStorageEMail.IsButtonVisible = False
    Me.txtStorageEMail.IsCheckForDistinctValues = True
    Me.txtStorageEMail.IsCheckForListItems = False
    Me.txtStorageEMail.IsDisableEvents = False
    Me.txtStorageEMail.IsEinheitVisible = False
    Me.txtStorageEMail.IsLabelBold = False
    Me.txtStorageEMail.IsLabelVisible = True
    Me.txtStorageEMail.IsMultiLine = False
    Me.txtStorageEMail.IsReadOnly = False
    Me.txtStorageEMail.IsShowActiveBackColor = False
    Me.txtStorageEMail.IsShowReadOnlyBackColor = True
    Me.txtStorageEMail.IsSorted = True
    Me.txtStorageEMail.IsUseAdjustWidthComboBox = True
    Me.txtStorageEMail.Label = "Ihre E-Mail-Adresse"
    Me.txtStorageEMail.LabelWidth = 140
    Me.txtStorageEMail.Location = New System.Drawing.Point(11, 35)
    Me.txtStorageEMail.MaxLength = 32767
    Me.txtStorageEMail.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtStorageEMail.Name = "txtStorageEMail"
    Me.txtStorageEMail.OLEDBConnection = Nothing
    Me.txtStorageEMail.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtStorageEMail.SelectOnFocus = True
    Me.txtStorageEMail.SelectSQL = ""
    Me.txtStorageEMail.Size = New System.Drawing.Size(518, 21)
    Me.txtStorageEMail.TabIndex = 1
    Me.txtStorageEMail.TagExt = Nothing
    Me.txtStorageEMail.TextActiveBackColor = System.Drawing.Color.White
    Me.txtStorageEMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtStorageEMail.TextBackColor = System.Drawing.Color.White
    Me.txtStorageEMail.TextBorderColor = Nothing
    Me.txtStorageEMail.TextColor = System.Drawing.Color.Black
    Me.txtStorageEMail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtStorageEMail.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.txtStorageEMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtStorageEMail.Value = ""
    Me.txtStorageEMail.ValueMember = ""
    '
    'txtStorageUserName
    '
    Me.txtStorageUserName.AccessibleName = "Ihr Name"
    Me.txtStorageUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtStorageUserName.AllowedChars = ""
    Me.txtStorageUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtStorageUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtStorageUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtStorageUserName.BackGroundColor = System.Drawing.Color.Empty
    Me.txtStorageUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
    Me.txtStorageUserName.ButtonImageUser = Nothing
    Me.txtStorageUserName.ButtonTabStop = False
    Me.txtStorageUserName.ButtonToolTip = ""
    Me.txtStorageUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtStorageUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.txtStorageUserName.ContextMenuInt = Nothing
    Me.txtStorageUserName.DisplayMember = ""
    Me.txtStorageUserName.DisplayText = ""
    Me.txtStorageUserName.DropDownWidth = 80
    Me.txtStorageUserName.EingabeToolTip = ""
    Me.txtStorageUserName.Einheit = "Label1"
    Me.txtStorageUserName.EinheitWidth = 30
    Me.txtStorageUserName.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtStorageUserName.FileDialog_FilterIndex = 1
    Me.txtStorageUserName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtStorageUserName.FileDialog_ShowNewFolderButton = True
    Me.txtStorageUserName.ForeColor = System.Drawing.Color.Coral
    Me.txtStorageUserName.IsButtonEnabled = True
    Me.txtStorageUserName.IsButtonVisible = False
    Me.txtStorageUserName.IsCheckForDistinctValues = True
    Me.txtStorageUserName.IsCheckForListItems = False
    Me.txtStorageUserName.IsDisableEvents = False
    Me.txtStorageUserName.IsEinheitVisible = False
    Me.txtStorageUserName.IsLabelBold = False
    Me.txtStorageUserName.IsLabelVisible = True
    Me.txtStorageUserName.IsMultiLine = False
    Me.txtStorageUserName.IsReadOnly = False
    Me.txtStorageUserName.IsShowActiveBackColor = False
    Me.txtStorageUserName.IsShowReadOnlyBackColor = True
    Me.txtStorageUserName.IsSorted = True
    Me.txtStorageUserName.IsUseAdjustWidthComboBox = True
    Me.txtStorageUserName.Label = "Ihr Name"
    Me.txtStorageUserName.LabelWidth = 140
    Me.txtStorageUserName.Location = New System.Drawing.Point(11, 8)
    Me.txtStorageUserName.MaxLength = 32767
    Me.txtStorageUserName.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtStorageUserName.Name = "txtStorageUserName"
    Me.txtStorageUserName.OLEDBConnection = Nothing
    Me.txtStorageUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtStorageUserName.SelectOnFocus = True
    Me.txtStorageUserName.SelectSQL = ""
    Me.txtStorageUserName.Size = New System.Drawing.Size(518, 21)
    Me.txtStorageUserName.TabIndex = 0
    Me.txtStorageUserName.TagExt = Nothing
    Me.txtStorageUserName.TextActiveBackColor = System.Drawing.Color.White
    Me.txtStorageUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtStorageUserName.TextBackColor = System.Drawing.Color.White
    Me.txtStorageUserName.TextBorderColor = Nothing
    Me.txtStorageUserName.TextColor = System.Drawing.Color.Black
    Me.txtStorageUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtStorageUserName.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.txtStorageUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtStorageUserName.Value = ""
    Me.txtStorageUserName.ValueMember = ""
    '
    'txtStorageDescription
    '
    Me.txtStorageDescription.AccessibleName = "Beschreibung"
    Me.txtStorageDescription.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtStorageDescription.AllowedChars = ""
    Me.txtStorageDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtStorageDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtStorageDescription.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtStorageDescription.BackGroundColor = System.Drawing.Color.Empty
    Me.txtStorageDescription.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
    Me.txtStorageDescription.ButtonImageUser = Nothing
    Me.txtStorageDescription.ButtonTabStop = False
    Me.txtStorageDescription.ButtonToolTip = ""
    Me.txtStorageDescription.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtStorageDescription.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.txtStorageDescription.ContextMenuInt = Nothing
    Me.txtStorageDescription.DisplayMember = ""
    Me.txtStorageDescription.DisplayText = ""
    Me.txtStorageDescription.DropDownWidth = 80
    Me.txtStorageDescription.EingabeToolTip = ""
    Me.txtStorageDescription.Einheit = "Label1"
    Me.txtStorageDescription.EinheitWidth = 30
    Me.txtStorageDescription.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtStorageDescription.FileDialog_FilterIndex = 1
    Me.txtStorageDescription.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtStorageDescription.FileDialog_ShowNewFolderButton = True
    Me.txtStorageDescription.ForeColor = System.Drawing.Color.Coral
    Me.txtStorageDescription.IsButtonEnabled = True
    Me.txtStorageDescription.IsButtonVisible = False
    Me.txtStorageDescription.IsCheckForDistinctValues = True
    Me.txtStorageDescription.IsCheckForListItems = False
    Me.txtStorageDescription.IsDisableEvents = False
    Me.txtStorageDescription.IsEinheitVisible = False
    Me.txtStorageDescription.IsLabelBold = False
    Me.txtStorageDescription.IsLabelVisible = True
    Me.txtStorageDescription.IsMultiLine = True
    Me.txtStorageDescription.IsReadOnly = False
    Me.txtStorageDescription.IsShowActiveBackColor = False
    Me.txtStorageDescription.IsShowReadOnlyBackColor = True
    Me.txtStorageDescription.IsSorted = True
    Me.txtStorageDescription.IsUseAdjustWidthComboBox = True
    Me.txtStorageDescription.Label = "Beschreibung"
    Me.txtStorageDescription.LabelWidth = 140
    Me.txtStorageDescription.Location = New System.Drawing.Point(11, 89)
    Me.txtStorageDescription.MaxLength = 32767
    Me.txtStorageDescription.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtStorageDescription.Name = "txtStorageDescription"
    Me.txtStorageDescription.OLEDBConnection = Nothing
    Me.txtStorageDescription.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtStorageDescription.SelectOnFocus = True
    Me.txtStorageDescription.SelectSQL = ""
    Me.txtStorageDescription.Size = New System.Drawing.Size(518, 178)
    Me.txtStorageDescription.TabIndex = 3
    Me.txtStorageDescription.TagExt = Nothing
    Me.txtStorageDescription.TextActiveBackColor = System.Drawing.Color.White
    Me.txtStorageDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtStorageDescription.TextBackColor = System.Drawing.Color.White
    Me.txtStorageDescription.TextBorderColor = Nothing
    Me.txtStorageDescription.TextColor = System.Drawing.Color.Black
    Me.txtStorageDescription.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtStorageDescription.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.txtStorageDescription.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtStorageDescription.Value = ""
    Me.txtStorageDescription.ValueMember = ""
    '
    'Page_MasterData
    '
    Me.Page_MasterData.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_MasterData.CancelOverFinish = False
    Me.Page_MasterData.Controls.Add(Me.KryptonPanel3)
    Me.Page_MasterData.HelpVisible = False
    Me.Page_MasterData.Location = New System.Drawing.Point(0, 0)
    Me.Page_MasterData.Name = "Page_MasterData"
    Me.Page_MasterData.NextEnabled = False
    Me.Page_MasterData.Size = New System.Drawing.Size(568, 311)
    Me.Page_MasterData.TabIndex = 3
    '
    'KryptonPanel3
    '
    Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox4)
    Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
    Me.KryptonPanel3.Name = "KryptonPanel3"
    Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.KryptonPanel3.Size = New System.Drawing.Size(568, 311)
    Me.KryptonPanel3.TabIndex = 6
    '
    'KryptonGroupBox4
    '
    Me.KryptonGroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KryptonGroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Form
    Me.KryptonGroupBox4.HeaderVisibleSecondary = False
    Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 6)
    Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
    '
    'KryptonGroupBox4.Panel
    '
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkExportDeletedMasterdata)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.cmdUncheckAllStammdaten)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.cmdCheckAllStammdaten)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataLiteratur)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataRegionen)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataOrte)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataAtlas)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataBeobachter)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataHerkunft)
    Me.KryptonGroupBox4.Panel.Controls.Add(Me.chkMasterDataSammlung)
    Me.KryptonGroupBox4.Size = New System.Drawing.Size(544, 302)
    Me.KryptonGroupBox4.TabIndex = 3
    Me.KryptonGroupBox4.ValuesPrimary.Heading = "Exportumfang festlegen"
    Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
    '
    'chkExportDeletedMasterdata
    '
    Me.chkExportDeletedMasterdata.Location = New System.Drawing.Point(19, 194)
    Me.chkExportDeletedMasterdata.Name = "chkExportDeletedMasterdata"
    Me.chkExportDeletedMasterdata.Size = New System.Drawing.Size(216, 20)
    Me.chkExportDeletedMasterdata.TabIndex = 7
    Me.chkExportDeletedMasterdata.Values.Text = "Gelöschte Stammdaten exportieren"
    '
    'cmdUncheckAllStammdaten
    '
    Me.cmdUncheckAllStammdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdUncheckAllStammdaten.Location = New System.Drawing.Point(425, 244)
    Me.cmdUncheckAllStammdaten.Name = "cmdUncheckAllStammdaten"
    Me.cmdUncheckAllStammdaten.Size = New System.Drawing.Size(106, 25)
    Me.cmdUncheckAllStammdaten.TabIndex = 9
    Me.cmdUncheckAllStammdaten.Values.Text = "Alle abwählen"
    '
    'cmdCheckAllStammdaten
    '
    Me.cmdCheckAllStammdaten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdCheckAllStammdaten.Location = New System.Drawing.Point(313, 244)
    Me.cmdCheckAllStammdaten.Name = "cmdCheckAllStammdaten"
    Me.cmdCheckAllStammdaten.Size = New System.Drawing.Size(106, 25)
    Me.cmdCheckAllStammdaten.TabIndex = 8
    Me.cmdCheckAllStammdaten.Values.Text = "Alle auswählen"
    '
    'chkMasterDataLiteratur
    '
    Me.chkMasterDataLiteratur.Location = New System.Drawing.Point(19, 168)
    Me.chkMasterDataLiteratur.Name = "chkMasterDataLiteratur"
    Me.chkMasterDataLiteratur.Size = New System.Drawing.Size(275, 20)
    Me.chkMasterDataLiteratur.TabIndex = 6
    Me.chkMasterDataLiteratur.Values.Text = "Alle enthaltenen Literaturangaben exportieren"
    '
    'chkMasterDataRegionen
    '
    Me.chkMasterDataRegionen.Location = New System.Drawing.Point(19, 142)
    Me.chkMasterDataRegionen.Name = "chkMasterDataRegionen"
    Me.chkMasterDataRegionen.Size = New System.Drawing.Size(289, 20)
    Me.chkMasterDataRegionen.TabIndex = 5
    Me.chkMasterDataRegionen.Values.Text = "Alle enthaltenen räumliche Einheiten exportieren"
    '
    'chkMasterDataOrte
    '
    Me.chkMasterDataOrte.Location = New System.Drawing.Point(19, 116)
    Me.chkMasterDataOrte.Name = "chkMasterDataOrte"
    Me.chkMasterDataOrte.Size = New System.Drawing.Size(276, 20)
    Me.chkMasterDataOrte.TabIndex = 4
    Me.chkMasterDataOrte.Values.Text = "Alle enthaltenen Orte und Gebiete exportieren"
    '
    'chkMasterDataAtlas
    '
    Me.chkMasterDataAtlas.Location = New System.Drawing.Point(19, 90)
    Me.chkMasterDataAtlas.Name = "chkMasterDataAtlas"
    Me.chkMasterDataAtlas.Size = New System.Drawing.Size(228, 20)
    Me.chkMasterDataAtlas.TabIndex = 3
    Me.chkMasterDataAtlas.Values.Text = "Alle enthaltenen Atlanten exportieren"
    '
    'chkMasterDataBeobachter
    '
    Me.chkMasterDataBeobachter.Location = New System.Drawing.Point(19, 12)
    Me.chkMasterDataBeobachter.Name = "chkMasterDataBeobachter"
    Me.chkMasterDataBeobachter.Size = New System.Drawing.Size(243, 20)
    Me.chkMasterDataBeobachter.TabIndex = 0
    Me.chkMasterDataBeobachter.Values.Text = "Alle enthaltenen Beobachter exportieren"
    '
    'chkMasterDataHerkunft
    '
    Me.chkMasterDataHerkunft.Location = New System.Drawing.Point(19, 38)
    Me.chkMasterDataHerkunft.Name = "chkMasterDataHerkunft"
    Me.chkMasterDataHerkunft.Size = New System.Drawing.Size(236, 20)
    Me.chkMasterDataHerkunft.TabIndex = 1
    Me.chkMasterDataHerkunft.Values.Text = "Alle enthaltenen Herkünfte exportieren"
    '
    'chkMasterDataSammlung
    '
    Me.chkMasterDataSammlung.Location = New System.Drawing.Point(19, 64)
    Me.chkMasterDataSammlung.Name = "chkMasterDataSammlung"
    Me.chkMasterDataSammlung.Size = New System.Drawing.Size(253, 20)
    Me.chkMasterDataSammlung.TabIndex = 2
    Me.chkMasterDataSammlung.Values.Text = "Alle enthaltenen Sammlungen exportieren"
    '
    'Page_LockStatus
    '
    Me.Page_LockStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Page_LockStatus.CancelOverFinish = False
    Me.Page_LockStatus.Controls.Add(Me.KryptonPanel1)
    Me.Page_LockStatus.HelpVisible = False
    Me.Page_LockStatus.Location = New System.Drawing.Point(0, 0)
    Me.Page_LockStatus.Name = "Page_LockStatus"
    Me.Page_LockStatus.Size = New System.Drawing.Size(568, 311)
    Me.Page_LockStatus.TabIndex = 5
    '
    'KryptonPanel1
    '
    Me.KryptonPanel1.Controls.Add(Me.KryptonGroupBox3)
    Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
    Me.KryptonPanel1.Name = "KryptonPanel1"
    Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.KryptonPanel1.Size = New System.Drawing.Size(568, 311)
    Me.KryptonPanel1.TabIndex = 6
    '
    'KryptonGroupBox3
    '
    Me.KryptonGroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KryptonGroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Form
    Me.KryptonGroupBox3.HeaderVisibleSecondary = False
    Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 6)
    Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
    '
    'KryptonGroupBox3.Panel
    '
    Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusHerkunft)
    Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusBeobachter)
    Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkExportLockStatusOrteUndGebiete)
    Me.KryptonGroupBox3.Size = New System.Drawing.Size(544, 302)
    Me.KryptonGroupBox3.TabIndex = 3
    Me.KryptonGroupBox3.ValuesPrimary.Heading = "Exportoptionen für Änderungsschutz"
    Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
    '
    'chkExportLockStatusHerkunft
    '
    Me.chkExportLockStatusHerkunft.Location = New System.Drawing.Point(19, 64)
    Me.chkExportLockStatusHerkunft.Name = "chkExportLockStatusHerkunft"
    Me.chkExportLockStatusHerkunft.Size = New System.Drawing.Size(260, 20)
    Me.chkExportLockStatusHerkunft.TabIndex = 18
    Me.chkExportLockStatusHerkunft.Values.Text = "Änderungsschutz für Herkünfte exportieren"
    '
    'chkExportLockStatusBeobachter
    '
    Me.chkExportLockStatusBeobachter.Location = New System.Drawing.Point(19, 38)
    Me.chkExportLockStatusBeobachter.Name = "chkExportLockStatusBeobachter"
    Me.chkExportLockStatusBeobachter.Size = New System.Drawing.Size(267, 20)
    Me.chkExportLockStatusBeobachter.TabIndex = 17
    Me.chkExportLockStatusBeobachter.Values.Text = "Änderungsschutz für Beobachter exportieren"
    '
    'chkExportLockStatusOrteUndGebiete
    '
    Me.chkExportLockStatusOrteUndGebiete.Location = New System.Drawing.Point(19, 12)
    Me.chkExportLockStatusOrteUndGebiete.Name = "chkExportLockStatusOrteUndGebiete"
    Me.chkExportLockStatusOrteUndGebiete.Size = New System.Drawing.Size(300, 20)
    Me.chkExportLockStatusOrteUndGebiete.TabIndex = 16
    Me.chkExportLockStatusOrteUndGebiete.Values.Text = "Änderungsschutz für Orte und Gebiete exportieren"
    '
    'frmAssiExportMBCSMasterData
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(568, 422)
    Me.Controls.Add(Me.WizardControl)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAssiExportMBCSMasterData"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "MultiBaseCS"
    CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.WizardControl.ResumeLayout(False)
    CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GradientPanel.ResumeLayout(False)
    Me.GradientPanel.PerformLayout()
    Me.WizardContainer.ResumeLayout(False)
    CType(Me.Page_Filename, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_Filename.ResumeLayout(False)
    CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel2.ResumeLayout(False)
    CType(Me.grpShapeFile.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpShapeFile.Panel.ResumeLayout(False)
    Me.grpShapeFile.Panel.PerformLayout()
    CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpShapeFile.ResumeLayout(False)
    CType(Me.Page_OnlineData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_OnlineData.ResumeLayout(False)
    CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel8.ResumeLayout(False)
    CType(Me.KryptonGroupBoxOnlineData.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonGroupBoxOnlineData.Panel.ResumeLayout(False)
    CType(Me.KryptonGroupBoxOnlineData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonGroupBoxOnlineData.ResumeLayout(False)
    CType(Me.PanelPublic, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelPublic.ResumeLayout(False)
    CType(Me.Page_MasterData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_MasterData.ResumeLayout(False)
    CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel3.ResumeLayout(False)
    CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonGroupBox4.Panel.ResumeLayout(False)
    Me.KryptonGroupBox4.Panel.PerformLayout()
    CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonGroupBox4.ResumeLayout(False)
    CType(Me.Page_LockStatus, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_LockStatus.ResumeLayout(False)
    CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel1.ResumeLayout(False)
    CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonGroupBox3.Panel.ResumeLayout(False)
    Me.KryptonGroupBox3.Panel.PerformLayout()
    CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonGroupBox3.ResumeLayout(False)
    Me.ResumeLayout(False)

End Sub
    Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
    Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
    Friend WithEvents Page_Filename As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Page_MasterData As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_LockStatus As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents Page_OnlineData As Syncfusion.Windows.Forms.Tools.WizardControlPage
    Friend WithEvents txtStorageEMail As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStorageUserName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStorageDescription As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents grpShapeFile As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkExportLockStatusOrteUndGebiete As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBox4 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents chkMasterDataOrte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkMasterDataAtlas As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkMasterDataSammlung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkMasterDataHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkMasterDataBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonPanel8 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonGroupBoxOnlineData As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents PanelPublic As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents chkMasterDataRegionen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents optMBCE As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optMBCEX As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents optXML As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Private WithEvents chkMasterDataLiteratur As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkExportLockStatusHerkunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents chkExportLockStatusBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents cmdUncheckAllStammdaten As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents cmdCheckAllStammdaten As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtStoragePassword As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents chkExportDeletedMasterdata As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
