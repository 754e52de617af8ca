Partial Class frmEditUser
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditUser))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelRightRechte = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panHerkuenfte = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderHerkünfte = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdHerkunftAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdHerkunftDelete = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdHerkunftClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.lstHerkuenfte = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.panRights = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderRights = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.chkExportMBCS = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkDisableHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkEditKorrekturItems = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboHerkunftModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboListCount = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkNoFalse = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkImport = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSQLUpdate = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExport = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSQLSelect = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOnlyProtected = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoIntern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.PanelRightLoginLogs = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControlLoginLogs = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelRightEditLogs = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControlEditLogs = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panUserSQL = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderUserSQL = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup4 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtUserSQL = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkDisableUserSQL = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.panKennwort = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderKennwort = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtKennwort1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKennwort2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkChangePWD = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.panBenutzerinformationen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderBenutzerinformationen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtUserName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLogin = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDomainUser = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAbteilung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txteMail = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTelefon = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboUserGroup = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddUserPublicDirectory = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdOffiziell = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdModeRights = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdModeLoginLog = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdModeEditLog = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRight.SuspendLayout()
        CType(Me.PanelRightRechte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRightRechte.SuspendLayout()
        CType(Me.panHerkuenfte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panHerkuenfte.SuspendLayout()
        CType(Me.HeaderHerkünfte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderHerkünfte.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderHerkünfte.Panel.SuspendLayout()
        Me.HeaderHerkünfte.SuspendLayout()
        CType(Me.panRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panRights.SuspendLayout()
        CType(Me.HeaderRights, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderRights.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderRights.Panel.SuspendLayout()
        Me.HeaderRights.SuspendLayout()
        CType(Me.PanelRightLoginLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRightLoginLogs.SuspendLayout()
        CType(Me.GridGroupingControlLoginLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelRightEditLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRightEditLogs.SuspendLayout()
        CType(Me.GridGroupingControlEditLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeft.SuspendLayout()
        CType(Me.panUserSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panUserSQL.SuspendLayout()
        CType(Me.HeaderUserSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderUserSQL.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderUserSQL.Panel.SuspendLayout()
        Me.HeaderUserSQL.SuspendLayout()
        CType(Me.panKennwort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panKennwort.SuspendLayout()
        CType(Me.HeaderKennwort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderKennwort.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderKennwort.Panel.SuspendLayout()
        Me.HeaderKennwort.SuspendLayout()
        CType(Me.panBenutzerinformationen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBenutzerinformationen.SuspendLayout()
        CType(Me.HeaderBenutzerinformationen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderBenutzerinformationen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderBenutzerinformationen.Panel.SuspendLayout()
        Me.HeaderBenutzerinformationen.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 668)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(994, 38)
        Me.FormFooter.TabIndex = 1
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.TableLayoutPanel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(994, 637)
        Me.KryptonPanel1.TabIndex = 1
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Controls.Add(Me.PanelRight, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.PanelLeft, 0, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 631.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(994, 637)
        Me.TableLayoutPanel.TabIndex = 2
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.PanelRightRechte)
        Me.PanelRight.Controls.Add(Me.PanelRightLoginLogs)
        Me.PanelRight.Controls.Add(Me.PanelRightEditLogs)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(500, 6)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(488, 625)
        Me.PanelRight.TabIndex = 13
        '
        'PanelRightRechte
        '
        Me.PanelRightRechte.Controls.Add(Me.panHerkuenfte)
        Me.PanelRightRechte.Controls.Add(Me.panRights)
        Me.PanelRightRechte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightRechte.Location = New System.Drawing.Point(0, 0)
        Me.PanelRightRechte.Name = "PanelRightRechte"
        Me.PanelRightRechte.Size = New System.Drawing.Size(488, 625)
        Me.PanelRightRechte.TabIndex = 30
        '
        'panHerkuenfte
        '
        Me.panHerkuenfte.Controls.Add(Me.HeaderHerkünfte)
        Me.panHerkuenfte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panHerkuenfte.Location = New System.Drawing.Point(0, 389)
        Me.panHerkuenfte.Name = "panHerkuenfte"
        Me.panHerkuenfte.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panHerkuenfte.Size = New System.Drawing.Size(488, 236)
        Me.panHerkuenfte.TabIndex = 10
        '
        'HeaderHerkünfte
        '
        Me.HeaderHerkünfte.AllowButtonSpecToolTips = True
        Me.HeaderHerkünfte.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdHerkunftAdd, Me.cmdHerkunftDelete, Me.cmdHerkunftClear})
        Me.HeaderHerkünfte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderHerkünfte.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderHerkünfte.HeaderVisibleSecondary = False
        Me.HeaderHerkünfte.Location = New System.Drawing.Point(0, 0)
        Me.HeaderHerkünfte.Name = "HeaderHerkünfte"
        '
        'HeaderHerkünfte.Panel
        '
        Me.HeaderHerkünfte.Panel.Controls.Add(Me.lstHerkuenfte)
        Me.HeaderHerkünfte.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderHerkünfte.Panel.Padding = New System.Windows.Forms.Padding(6)
        Me.HeaderHerkünfte.Size = New System.Drawing.Size(488, 236)
        Me.HeaderHerkünfte.TabIndex = 0
        Me.HeaderHerkünfte.ValuesPrimary.Heading = "Herkünfte für Bearbeitungsrechte"
        Me.HeaderHerkünfte.ValuesPrimary.Image = Nothing
        '
        'cmdHerkunftAdd
        '
        Me.cmdHerkunftAdd.Image = My.Resources.Resources.add
        Me.cmdHerkunftAdd.ToolTipTitle = "Neue Herkunft hinzufügen"
        Me.cmdHerkunftAdd.UniqueName = "96fcd40ecb204ce0a79a835367a63a00"
        '
        'cmdHerkunftDelete
        '
        Me.cmdHerkunftDelete.Image = My.Resources.Resources.add
        Me.cmdHerkunftDelete.ToolTipTitle = "Ausgewählte Herkunft entfernen"
        Me.cmdHerkunftDelete.UniqueName = "094d15805d84400c80b6f0ac4be8b906"
        '
        'cmdHerkunftClear
        '
        Me.cmdHerkunftClear.Image = My.Resources.Resources.add
        Me.cmdHerkunftClear.ToolTipTitle = "Alle Herkünfte entfernen"
        Me.cmdHerkunftClear.UniqueName = "a10780abd22b4689bcec84bf45e2a112"
        '
        'lstHerkuenfte
        '
        Me.lstHerkuenfte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHerkuenfte.Location = New System.Drawing.Point(6, 6)
        Me.lstHerkuenfte.Name = "lstHerkuenfte"
        Me.lstHerkuenfte.Size = New System.Drawing.Size(474, 197)
        Me.lstHerkuenfte.Sorted = True
        Me.lstHerkuenfte.TabIndex = 0
        '
        'panRights
        '
        Me.panRights.Controls.Add(Me.HeaderRights)
        Me.panRights.Dock = System.Windows.Forms.DockStyle.Top
        Me.panRights.Location = New System.Drawing.Point(0, 0)
        Me.panRights.Name = "panRights"
        Me.panRights.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.panRights.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panRights.Size = New System.Drawing.Size(488, 389)
        Me.panRights.TabIndex = 11
        '
        'HeaderRights
        '
        Me.HeaderRights.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.HeaderRights.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderRights.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderRights.HeaderVisibleSecondary = False
        Me.HeaderRights.Location = New System.Drawing.Point(0, 0)
        Me.HeaderRights.Name = "HeaderRights"
        '
        'HeaderRights.Panel
        '
        Me.HeaderRights.Panel.Controls.Add(Me.chkExportMBCS)
        Me.HeaderRights.Panel.Controls.Add(Me.chkDisableHerausgabe)
        Me.HeaderRights.Panel.Controls.Add(Me.chkEditKorrekturItems)
        Me.HeaderRights.Panel.Controls.Add(Me.cboHerkunftModus)
        Me.HeaderRights.Panel.Controls.Add(Me.cboListCount)
        Me.HeaderRights.Panel.Controls.Add(Me.chkNoFalse)
        Me.HeaderRights.Panel.Controls.Add(Me.chkImport)
        Me.HeaderRights.Panel.Controls.Add(Me.chkSQLUpdate)
        Me.HeaderRights.Panel.Controls.Add(Me.chkExport)
        Me.HeaderRights.Panel.Controls.Add(Me.chkSQLSelect)
        Me.HeaderRights.Panel.Controls.Add(Me.chkFFHMonitoring)
        Me.HeaderRights.Panel.Controls.Add(Me.chkOnlyProtected)
        Me.HeaderRights.Panel.Controls.Add(Me.chkNoIntern)
        Me.HeaderRights.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderRights.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderRights.Size = New System.Drawing.Size(488, 383)
        Me.HeaderRights.TabIndex = 0
        Me.HeaderRights.ValuesPrimary.Heading = "Weitere Benutzerrechte"
        Me.HeaderRights.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup1.UniqueName = "7397b9985efd4a83b87a941499582c10"
        '
        'chkExportMBCS
        '
        Me.chkExportMBCS.Location = New System.Drawing.Point(17, 59)
        Me.chkExportMBCS.Name = "chkExportMBCS"
        Me.chkExportMBCS.Size = New System.Drawing.Size(245, 20)
        Me.chkExportMBCS.TabIndex = 2
        Me.chkExportMBCS.Values.Text = "Export von MultiBaseCS-Daten gestatten"
        '
        'chkDisableHerausgabe
        '
        Me.chkDisableHerausgabe.Location = New System.Drawing.Point(17, 267)
        Me.chkDisableHerausgabe.Name = "chkDisableHerausgabe"
        Me.chkDisableHerausgabe.Size = New System.Drawing.Size(432, 20)
        Me.chkDisableHerausgabe.TabIndex = 10
        Me.chkDisableHerausgabe.Values.Text = "Benutzer kann die Nutzung von Herausgabe und Verwendung deaktivieren"
        '
        'chkEditKorrekturItems
        '
        Me.chkEditKorrekturItems.Location = New System.Drawing.Point(17, 241)
        Me.chkEditKorrekturItems.Name = "chkEditKorrekturItems"
        Me.chkEditKorrekturItems.Size = New System.Drawing.Size(211, 20)
        Me.chkEditKorrekturItems.TabIndex = 9
        Me.chkEditKorrekturItems.Values.Text = "Alle Korrekturelemente bearbeiten"
        '
        'cboHerkunftModus
        '
        Me.cboHerkunftModus.AllowedChars = ""
        Me.cboHerkunftModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboHerkunftModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboHerkunftModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboHerkunftModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboHerkunftModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboHerkunftModus.ButtonImageUser = Nothing
        Me.cboHerkunftModus.ButtonTabStop = False
        Me.cboHerkunftModus.ButtonToolTip = ""
        Me.cboHerkunftModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboHerkunftModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboHerkunftModus.ContextMenuInt = Nothing
        Me.cboHerkunftModus.DisplayMember = ""
        Me.cboHerkunftModus.DisplayText = ""
        Me.cboHerkunftModus.DropDownWidth = 80
        Me.cboHerkunftModus.EingabeToolTip = ""
        Me.cboHerkunftModus.Einheit = "Label1"
        Me.cboHerkunftModus.EinheitWidth = 30
        Me.cboHerkunftModus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboHerkunftModus.FileDialog_FilterIndex = 1
        Me.cboHerkunftModus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboHerkunftModus.FileDialog_ShowNewFolderButton = True
        Me.cboHerkunftModus.ForeColor = System.Drawing.Color.Coral
        Me.cboHerkunftModus.IsButtonEnabled = True
        Me.cboHerkunftModus.IsButtonVisible = False
        Me.cboHerkunftModus.IsCheckForDistinctValues = True
        Me.cboHerkunftModus.IsCheckForListItems = False
        Me.cboHerkunftModus.IsDisableEvents = False
        Me.cboHerkunftModus.IsEinheitVisible = False
        Me.cboHerkunftModus.IsLabelBold = False
        Me.cboHerkunftModus.IsLabelVisible = True
        Me.cboHerkunftModus.IsMultiLine = False
        Me.cboHerkunftModus.IsReadOnly = False
        Me.cboHerkunftModus.IsShowActiveBackColor = False
        Me.cboHerkunftModus.IsShowReadOnlyBackColor = True
        Me.cboHerkunftModus.IsSorted = True
        Me.cboHerkunftModus.IsUseAdjustWidthComboBox = True
        Me.cboHerkunftModus.Label = "Modus für Bearbeitungsrechte nach Herkunft"
        Me.cboHerkunftModus.LabelWidth = 260
        Me.cboHerkunftModus.Location = New System.Drawing.Point(10, 320)
        Me.cboHerkunftModus.MaxLength = 0
        Me.cboHerkunftModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboHerkunftModus.Name = "cboHerkunftModus"
        Me.cboHerkunftModus.OLEDBConnection = Nothing
        Me.cboHerkunftModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboHerkunftModus.SelectOnFocus = True
        Me.cboHerkunftModus.SelectSQL = ""
        Me.cboHerkunftModus.Size = New System.Drawing.Size(470, 21)
        Me.cboHerkunftModus.TabIndex = 12
        Me.cboHerkunftModus.TagExt = Nothing
        Me.cboHerkunftModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboHerkunftModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboHerkunftModus.TextBackColor = System.Drawing.Color.White
        Me.cboHerkunftModus.TextBorderColor = Nothing
        Me.cboHerkunftModus.TextColor = System.Drawing.Color.Black
        Me.cboHerkunftModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboHerkunftModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboHerkunftModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboHerkunftModus.Value = ""
        Me.cboHerkunftModus.ValueMember = ""
        '
        'cboListCount
        '
        Me.cboListCount.AllowedChars = ""
        Me.cboListCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboListCount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboListCount.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboListCount.BackGroundColor = System.Drawing.Color.Empty
        Me.cboListCount.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboListCount.ButtonImageUser = Nothing
        Me.cboListCount.ButtonTabStop = False
        Me.cboListCount.ButtonToolTip = ""
        Me.cboListCount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboListCount.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboListCount.ContextMenuInt = Nothing
        Me.cboListCount.DisplayMember = ""
        Me.cboListCount.DisplayText = ""
        Me.cboListCount.DropDownWidth = 80
        Me.cboListCount.EingabeToolTip = ""
        Me.cboListCount.Einheit = "Label1"
        Me.cboListCount.EinheitWidth = 30
        Me.cboListCount.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboListCount.FileDialog_FilterIndex = 1
        Me.cboListCount.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboListCount.FileDialog_ShowNewFolderButton = True
        Me.cboListCount.ForeColor = System.Drawing.Color.Coral
        Me.cboListCount.IsButtonEnabled = True
        Me.cboListCount.IsButtonVisible = False
        Me.cboListCount.IsCheckForDistinctValues = True
        Me.cboListCount.IsCheckForListItems = False
        Me.cboListCount.IsDisableEvents = False
        Me.cboListCount.IsEinheitVisible = False
        Me.cboListCount.IsLabelBold = False
        Me.cboListCount.IsLabelVisible = True
        Me.cboListCount.IsMultiLine = False
        Me.cboListCount.IsReadOnly = False
        Me.cboListCount.IsShowActiveBackColor = False
        Me.cboListCount.IsShowReadOnlyBackColor = True
        Me.cboListCount.IsSorted = False
        Me.cboListCount.IsUseAdjustWidthComboBox = True
        Me.cboListCount.Label = "Maximale Anzahl Beobachtungen in der Liste"
        Me.cboListCount.LabelWidth = 260
        Me.cboListCount.Location = New System.Drawing.Point(10, 293)
        Me.cboListCount.MaxLength = 0
        Me.cboListCount.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboListCount.Name = "cboListCount"
        Me.cboListCount.OLEDBConnection = Nothing
        Me.cboListCount.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboListCount.SelectOnFocus = True
        Me.cboListCount.SelectSQL = ""
        Me.cboListCount.Size = New System.Drawing.Size(470, 21)
        Me.cboListCount.TabIndex = 11
        Me.cboListCount.TagExt = Nothing
        Me.cboListCount.TextActiveBackColor = System.Drawing.Color.White
        Me.cboListCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboListCount.TextBackColor = System.Drawing.Color.White
        Me.cboListCount.TextBorderColor = Nothing
        Me.cboListCount.TextColor = System.Drawing.Color.Black
        Me.cboListCount.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboListCount.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboListCount.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboListCount.Value = ""
        Me.cboListCount.ValueMember = ""
        '
        'chkNoFalse
        '
        Me.chkNoFalse.Location = New System.Drawing.Point(17, 163)
        Me.chkNoFalse.Name = "chkNoFalse"
        Me.chkNoFalse.Size = New System.Drawing.Size(303, 20)
        Me.chkNoFalse.TabIndex = 6
        Me.chkNoFalse.Values.Text = "Keine als »Falsch« marktierten Datensätze anzeigen"
        '
        'chkImport
        '
        Me.chkImport.Location = New System.Drawing.Point(17, 7)
        Me.chkImport.Name = "chkImport"
        Me.chkImport.Size = New System.Drawing.Size(215, 20)
        Me.chkImport.TabIndex = 0
        Me.chkImport.Values.Text = "Import von Datenbanken gestatten"
        '
        'chkSQLUpdate
        '
        Me.chkSQLUpdate.Location = New System.Drawing.Point(17, 215)
        Me.chkSQLUpdate.Name = "chkSQLUpdate"
        Me.chkSQLUpdate.Size = New System.Drawing.Size(211, 20)
        Me.chkSQLUpdate.TabIndex = 8
        Me.chkSQLUpdate.Values.Text = "SQL-Update-Statements gestatten"
        '
        'chkExport
        '
        Me.chkExport.Location = New System.Drawing.Point(17, 33)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(173, 20)
        Me.chkExport.TabIndex = 1
        Me.chkExport.Values.Text = "Export von Daten gestatten"
        '
        'chkSQLSelect
        '
        Me.chkSQLSelect.Location = New System.Drawing.Point(17, 189)
        Me.chkSQLSelect.Name = "chkSQLSelect"
        Me.chkSQLSelect.Size = New System.Drawing.Size(203, 20)
        Me.chkSQLSelect.TabIndex = 7
        Me.chkSQLSelect.Values.Text = "SQL-Select-Statements gestatten"
        '
        'chkFFHMonitoring
        '
        Me.chkFFHMonitoring.Location = New System.Drawing.Point(17, 85)
        Me.chkFFHMonitoring.Name = "chkFFHMonitoring"
        Me.chkFFHMonitoring.Size = New System.Drawing.Size(165, 20)
        Me.chkFFHMonitoring.TabIndex = 3
        Me.chkFFHMonitoring.Values.Text = "FFH-Monitoring gestatten"
        '
        'chkOnlyProtected
        '
        Me.chkOnlyProtected.Location = New System.Drawing.Point(17, 111)
        Me.chkOnlyProtected.Name = "chkOnlyProtected"
        Me.chkOnlyProtected.Size = New System.Drawing.Size(248, 20)
        Me.chkOnlyProtected.TabIndex = 4
        Me.chkOnlyProtected.Values.Text = "Ausschließlich geschützte Arten anzeigen"
        '
        'chkNoIntern
        '
        Me.chkNoIntern.Location = New System.Drawing.Point(17, 137)
        Me.chkNoIntern.Name = "chkNoIntern"
        Me.chkNoIntern.Size = New System.Drawing.Size(302, 20)
        Me.chkNoIntern.TabIndex = 5
        Me.chkNoIntern.Values.Text = "Keine als »Intern« marktierten Datensätze anzeigen"
        '
        'PanelRightLoginLogs
        '
        Me.PanelRightLoginLogs.Controls.Add(Me.GridGroupingControlLoginLogs)
        Me.PanelRightLoginLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightLoginLogs.Location = New System.Drawing.Point(0, 0)
        Me.PanelRightLoginLogs.Name = "PanelRightLoginLogs"
        Me.PanelRightLoginLogs.Size = New System.Drawing.Size(488, 625)
        Me.PanelRightLoginLogs.TabIndex = 14
        '
        'GridGroupingControlLoginLogs
        '
        Me.GridGroupingControlLoginLogs.AllColumns = CType(resources.GetObject("GridGroupingControlLoginLogs.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLoginLogs.AllowDropDBFFiles = True
        Me.GridGroupingControlLoginLogs.AllowUserEditColumnPositions = True
        Me.GridGroupingControlLoginLogs.AllowUserResizeColumns = True
        Me.GridGroupingControlLoginLogs.AllowUserResizeRows = False
        Me.GridGroupingControlLoginLogs.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControlLoginLogs.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLoginLogs.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControlLoginLogs.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControlLoginLogs.AppTitle = ""
        Me.GridGroupingControlLoginLogs.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControlLoginLogs.ColumnCaptions = CType(resources.GetObject("GridGroupingControlLoginLogs.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControlLoginLogs.ColumnMinWidth = 100
        Me.GridGroupingControlLoginLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControlLoginLogs.ExcludeColumns = CType(resources.GetObject("GridGroupingControlLoginLogs.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLoginLogs.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControlLoginLogs.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlLoginLogs.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControlLoginLogs.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControlLoginLogs.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControlLoginLogs.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControlLoginLogs.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControlLoginLogs.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControlLoginLogs.IsCanEditCell = False
        Me.GridGroupingControlLoginLogs.IsReadOnly = True
        Me.GridGroupingControlLoginLogs.IsSetColumnsCaptions = True
        Me.GridGroupingControlLoginLogs.IsSetColumnsPosition = True
        Me.GridGroupingControlLoginLogs.IsSetColumnsWidth = True
        Me.GridGroupingControlLoginLogs.IsSetVisibleColumns = True
        Me.GridGroupingControlLoginLogs.IsShowFilterBar = True
        Me.GridGroupingControlLoginLogs.IsToolTipVisible = True
        Me.GridGroupingControlLoginLogs.IsUseAlternatingRowColor = True
        Me.GridGroupingControlLoginLogs.IsUseAutoColumnWidths = False
        Me.GridGroupingControlLoginLogs.IsUseGridLines = False
        Me.GridGroupingControlLoginLogs.IsUseInternColumnRemove = False
        Me.GridGroupingControlLoginLogs.IsUseInternColumnSelection = False
        Me.GridGroupingControlLoginLogs.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControlLoginLogs.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingControlLoginLogs.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControlLoginLogs.MaxRowsFilterBar = 50000
        Me.GridGroupingControlLoginLogs.MultiSelect = True
        Me.GridGroupingControlLoginLogs.Name = "GridGroupingControlLoginLogs"
        Me.GridGroupingControlLoginLogs.RegistryName = ""
        Me.GridGroupingControlLoginLogs.RegistryType = ""
        Me.GridGroupingControlLoginLogs.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlLoginLogs.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlLoginLogs.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControlLoginLogs.Size = New System.Drawing.Size(488, 625)
        Me.GridGroupingControlLoginLogs.StandardColumns = CType(resources.GetObject("GridGroupingControlLoginLogs.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLoginLogs.TabIndex = 6
        Me.GridGroupingControlLoginLogs.TableDescriptor.AllowEdit = False
        Me.GridGroupingControlLoginLogs.TableOptions.DrawTextWithGdiInterop = True
        Me.GridGroupingControlLoginLogs.Text = "GridGroupingEx1"
        Me.GridGroupingControlLoginLogs.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControlLoginLogs.TopRowIndex = 2
        Me.GridGroupingControlLoginLogs.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControlLoginLogs.VersionInfo = "1.0.5.968"
        Me.GridGroupingControlLoginLogs.WantTabKey = False
        '
        'PanelRightEditLogs
        '
        Me.PanelRightEditLogs.Controls.Add(Me.GridGroupingControlEditLogs)
        Me.PanelRightEditLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightEditLogs.Location = New System.Drawing.Point(0, 0)
        Me.PanelRightEditLogs.Name = "PanelRightEditLogs"
        Me.PanelRightEditLogs.Size = New System.Drawing.Size(488, 625)
        Me.PanelRightEditLogs.TabIndex = 13
        '
        'GridGroupingControlEditLogs
        '
        Me.GridGroupingControlEditLogs.AllColumns = CType(resources.GetObject("GridGroupingControlEditLogs.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlEditLogs.AllowDropDBFFiles = True
        Me.GridGroupingControlEditLogs.AllowUserEditColumnPositions = True
        Me.GridGroupingControlEditLogs.AllowUserResizeColumns = True
        Me.GridGroupingControlEditLogs.AllowUserResizeRows = False
        Me.GridGroupingControlEditLogs.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControlEditLogs.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlEditLogs.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControlEditLogs.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControlEditLogs.AppTitle = ""
        Me.GridGroupingControlEditLogs.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControlEditLogs.ColumnCaptions = CType(resources.GetObject("GridGroupingControlEditLogs.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControlEditLogs.ColumnMinWidth = 100
        Me.GridGroupingControlEditLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControlEditLogs.ExcludeColumns = CType(resources.GetObject("GridGroupingControlEditLogs.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlEditLogs.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControlEditLogs.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlEditLogs.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControlEditLogs.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControlEditLogs.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControlEditLogs.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControlEditLogs.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControlEditLogs.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControlEditLogs.IsCanEditCell = False
        Me.GridGroupingControlEditLogs.IsReadOnly = True
        Me.GridGroupingControlEditLogs.IsSetColumnsCaptions = True
        Me.GridGroupingControlEditLogs.IsSetColumnsPosition = True
        Me.GridGroupingControlEditLogs.IsSetColumnsWidth = True
        Me.GridGroupingControlEditLogs.IsSetVisibleColumns = True
        Me.GridGroupingControlEditLogs.IsShowFilterBar = True
        Me.GridGroupingControlEditLogs.IsToolTipVisible = True
        Me.GridGroupingControlEditLogs.IsUseAlternatingRowColor = True
        Me.GridGroupingControlEditLogs.IsUseAutoColumnWidths = False
        Me.GridGroupingControlEditLogs.IsUseGridLines = False
        Me.GridGroupingControlEditLogs.IsUseInternColumnRemove = False
        Me.GridGroupingControlEditLogs.IsUseInternColumnSelection = False
        Me.GridGroupingControlEditLogs.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControlEditLogs.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingControlEditLogs.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControlEditLogs.MaxRowsFilterBar = 50000
        Me.GridGroupingControlEditLogs.MultiSelect = True
        Me.GridGroupingControlEditLogs.Name = "GridGroupingControlEditLogs"
        Me.GridGroupingControlEditLogs.RegistryName = ""
        Me.GridGroupingControlEditLogs.RegistryType = ""
        Me.GridGroupingControlEditLogs.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlEditLogs.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlEditLogs.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControlEditLogs.Size = New System.Drawing.Size(488, 625)
        Me.GridGroupingControlEditLogs.StandardColumns = CType(resources.GetObject("GridGroupingControlEditLogs.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlEditLogs.TabIndex = 6
        Me.GridGroupingControlEditLogs.TableDescriptor.AllowEdit = False
        Me.GridGroupingControlEditLogs.TableOptions.DrawTextWithGdiInterop = True
        Me.GridGroupingControlEditLogs.Text = "GridGroupingEx1"
        Me.GridGroupingControlEditLogs.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControlEditLogs.TopRowIndex = 2
        Me.GridGroupingControlEditLogs.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControlEditLogs.VersionInfo = "1.0.5.968"
        Me.GridGroupingControlEditLogs.WantTabKey = False
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.panUserSQL)
        Me.PanelLeft.Controls.Add(Me.panKennwort)
        Me.PanelLeft.Controls.Add(Me.panBenutzerinformationen)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeft.Location = New System.Drawing.Point(6, 6)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelLeft.Size = New System.Drawing.Size(488, 625)
        Me.PanelLeft.TabIndex = 3
        '
        'panUserSQL
        '
        Me.panUserSQL.Controls.Add(Me.HeaderUserSQL)
        Me.panUserSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panUserSQL.Location = New System.Drawing.Point(0, 360)
        Me.panUserSQL.Name = "panUserSQL"
        Me.panUserSQL.Size = New System.Drawing.Size(488, 265)
        Me.panUserSQL.TabIndex = 18
        '
        'HeaderUserSQL
        '
        Me.HeaderUserSQL.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup4})
        Me.HeaderUserSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderUserSQL.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderUserSQL.HeaderVisibleSecondary = False
        Me.HeaderUserSQL.Location = New System.Drawing.Point(0, 0)
        Me.HeaderUserSQL.Name = "HeaderUserSQL"
        '
        'HeaderUserSQL.Panel
        '
        Me.HeaderUserSQL.Panel.Controls.Add(Me.txtUserSQL)
        Me.HeaderUserSQL.Panel.Controls.Add(Me.chkDisableUserSQL)
        Me.HeaderUserSQL.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderUserSQL.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderUserSQL.Size = New System.Drawing.Size(488, 265)
        Me.HeaderUserSQL.TabIndex = 19
        Me.HeaderUserSQL.ValuesPrimary.Heading = "Benutzer SQL-Filter (Listenansicht)"
        Me.HeaderUserSQL.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup4
        '
        Me.ButtonSpecHeaderGroup4.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup4.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup4.UniqueName = "0a186db0750b48ba961ae9145db5d17d"
        '
        'txtUserSQL
        '
        Me.txtUserSQL.AllowedChars = ""
        Me.txtUserSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserSQL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserSQL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserSQL.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserSQL.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUserSQL.ButtonImageUser = Nothing
        Me.txtUserSQL.ButtonTabStop = False
        Me.txtUserSQL.ButtonToolTip = ""
        Me.txtUserSQL.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserSQL.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUserSQL.ContextMenuInt = Nothing
        Me.txtUserSQL.DisplayMember = ""
        Me.txtUserSQL.DisplayText = ""
        Me.txtUserSQL.DropDownWidth = 80
        Me.txtUserSQL.EingabeToolTip = ""
        Me.txtUserSQL.Einheit = "Label1"
        Me.txtUserSQL.EinheitWidth = 30
        Me.txtUserSQL.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUserSQL.FileDialog_FilterIndex = 1
        Me.txtUserSQL.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUserSQL.FileDialog_ShowNewFolderButton = True
        Me.txtUserSQL.ForeColor = System.Drawing.Color.Coral
        Me.txtUserSQL.IsButtonEnabled = True
        Me.txtUserSQL.IsButtonVisible = False
        Me.txtUserSQL.IsCheckForDistinctValues = True
        Me.txtUserSQL.IsCheckForListItems = False
        Me.txtUserSQL.IsDisableEvents = False
        Me.txtUserSQL.IsEinheitVisible = False
        Me.txtUserSQL.IsLabelBold = False
        Me.txtUserSQL.IsLabelVisible = True
        Me.txtUserSQL.IsMultiLine = True
        Me.txtUserSQL.IsReadOnly = False
        Me.txtUserSQL.IsShowActiveBackColor = False
        Me.txtUserSQL.IsShowReadOnlyBackColor = True
        Me.txtUserSQL.IsSorted = True
        Me.txtUserSQL.IsUseAdjustWidthComboBox = True
        Me.txtUserSQL.Label = "Benutzer SQL-Filter"
        Me.txtUserSQL.LabelWidth = 170
        Me.txtUserSQL.Location = New System.Drawing.Point(6, 8)
        Me.txtUserSQL.Margin = New System.Windows.Forms.Padding(1)
        Me.txtUserSQL.MaxLength = 32767
        Me.txtUserSQL.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserSQL.Name = "txtUserSQL"
        Me.txtUserSQL.OLEDBConnection = Nothing
        Me.txtUserSQL.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtUserSQL.SelectOnFocus = True
        Me.txtUserSQL.SelectSQL = ""
        Me.txtUserSQL.Size = New System.Drawing.Size(474, 200)
        Me.txtUserSQL.TabIndex = 0
        Me.txtUserSQL.TagExt = Nothing
        Me.txtUserSQL.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserSQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserSQL.TextBackColor = System.Drawing.Color.White
        Me.txtUserSQL.TextBorderColor = Nothing
        Me.txtUserSQL.TextColor = System.Drawing.Color.Black
        Me.txtUserSQL.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserSQL.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtUserSQL.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserSQL.Value = ""
        Me.txtUserSQL.ValueMember = ""
        '
        'chkDisableUserSQL
        '
        Me.chkDisableUserSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkDisableUserSQL.Location = New System.Drawing.Point(13, 212)
        Me.chkDisableUserSQL.Name = "chkDisableUserSQL"
        Me.chkDisableUserSQL.Size = New System.Drawing.Size(228, 20)
        Me.chkDisableUserSQL.TabIndex = 1
        Me.chkDisableUserSQL.Values.Text = "Benutzer kann SQL-Filter deaktivieren"
        '
        'panKennwort
        '
        Me.panKennwort.Controls.Add(Me.HeaderKennwort)
        Me.panKennwort.Dock = System.Windows.Forms.DockStyle.Top
        Me.panKennwort.Location = New System.Drawing.Point(0, 235)
        Me.panKennwort.Name = "panKennwort"
        Me.panKennwort.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.panKennwort.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panKennwort.Size = New System.Drawing.Size(488, 125)
        Me.panKennwort.TabIndex = 13
        '
        'HeaderKennwort
        '
        Me.HeaderKennwort.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup3})
        Me.HeaderKennwort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderKennwort.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderKennwort.HeaderVisibleSecondary = False
        Me.HeaderKennwort.Location = New System.Drawing.Point(0, 0)
        Me.HeaderKennwort.Name = "HeaderKennwort"
        '
        'HeaderKennwort.Panel
        '
        Me.HeaderKennwort.Panel.Controls.Add(Me.txtKennwort1)
        Me.HeaderKennwort.Panel.Controls.Add(Me.txtKennwort2)
        Me.HeaderKennwort.Panel.Controls.Add(Me.chkChangePWD)
        Me.HeaderKennwort.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderKennwort.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderKennwort.Size = New System.Drawing.Size(488, 119)
        Me.HeaderKennwort.TabIndex = 14
        Me.HeaderKennwort.ValuesPrimary.Heading = "Neues Kennwort setzen"
        Me.HeaderKennwort.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup3
        '
        Me.ButtonSpecHeaderGroup3.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup3.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup3.UniqueName = "0d4cfd5beca54c9bbc5ea7daac41fca0"
        '
        'txtKennwort1
        '
        Me.txtKennwort1.AllowedChars = ""
        Me.txtKennwort1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKennwort1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKennwort1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKennwort1.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKennwort1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKennwort1.ButtonImageUser = Nothing
        Me.txtKennwort1.ButtonTabStop = False
        Me.txtKennwort1.ButtonToolTip = "Kennwort anzeigen"
        Me.txtKennwort1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKennwort1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKennwort1.ContextMenuInt = Nothing
        Me.txtKennwort1.DisplayMember = ""
        Me.txtKennwort1.DisplayText = ""
        Me.txtKennwort1.DropDownWidth = 80
        Me.txtKennwort1.EingabeToolTip = ""
        Me.txtKennwort1.Einheit = "Label1"
        Me.txtKennwort1.EinheitWidth = 30
        Me.txtKennwort1.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKennwort1.FileDialog_FilterIndex = 1
        Me.txtKennwort1.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKennwort1.FileDialog_ShowNewFolderButton = True
        Me.txtKennwort1.ForeColor = System.Drawing.Color.Coral
        Me.txtKennwort1.IsButtonEnabled = True
        Me.txtKennwort1.IsButtonVisible = True
        Me.txtKennwort1.IsCheckForDistinctValues = True
        Me.txtKennwort1.IsCheckForListItems = False
        Me.txtKennwort1.IsDisableEvents = False
        Me.txtKennwort1.IsEinheitVisible = False
        Me.txtKennwort1.IsLabelBold = False
        Me.txtKennwort1.IsLabelVisible = True
        Me.txtKennwort1.IsMultiLine = False
        Me.txtKennwort1.IsReadOnly = False
        Me.txtKennwort1.IsShowActiveBackColor = False
        Me.txtKennwort1.IsShowReadOnlyBackColor = True
        Me.txtKennwort1.IsSorted = True
        Me.txtKennwort1.IsUseAdjustWidthComboBox = True
        Me.txtKennwort1.Label = "Kennwort"
        Me.txtKennwort1.LabelWidth = 170
        Me.txtKennwort1.Location = New System.Drawing.Point(6, 6)
        Me.txtKennwort1.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKennwort1.MaxLength = 32767
        Me.txtKennwort1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKennwort1.Name = "txtKennwort1"
        Me.txtKennwort1.OLEDBConnection = Nothing
        Me.txtKennwort1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKennwort1.SelectOnFocus = True
        Me.txtKennwort1.SelectSQL = ""
        Me.txtKennwort1.Size = New System.Drawing.Size(474, 21)
        Me.txtKennwort1.TabIndex = 0
        Me.txtKennwort1.TagExt = Nothing
        Me.txtKennwort1.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKennwort1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKennwort1.TextBackColor = System.Drawing.Color.White
        Me.txtKennwort1.TextBorderColor = Nothing
        Me.txtKennwort1.TextColor = System.Drawing.Color.Black
        Me.txtKennwort1.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKennwort1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKennwort1.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtKennwort1.Value = ""
        Me.txtKennwort1.ValueMember = ""
        '
        'txtKennwort2
        '
        Me.txtKennwort2.AllowedChars = ""
        Me.txtKennwort2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKennwort2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKennwort2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKennwort2.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKennwort2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKennwort2.ButtonImageUser = Nothing
        Me.txtKennwort2.ButtonTabStop = False
        Me.txtKennwort2.ButtonToolTip = "Kennwort anzeigen"
        Me.txtKennwort2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKennwort2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKennwort2.ContextMenuInt = Nothing
        Me.txtKennwort2.DisplayMember = ""
        Me.txtKennwort2.DisplayText = ""
        Me.txtKennwort2.DropDownWidth = 80
        Me.txtKennwort2.EingabeToolTip = ""
        Me.txtKennwort2.Einheit = "Label1"
        Me.txtKennwort2.EinheitWidth = 30
        Me.txtKennwort2.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKennwort2.FileDialog_FilterIndex = 1
        Me.txtKennwort2.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKennwort2.FileDialog_ShowNewFolderButton = True
        Me.txtKennwort2.ForeColor = System.Drawing.Color.Coral
        Me.txtKennwort2.IsButtonEnabled = True
        Me.txtKennwort2.IsButtonVisible = True
        Me.txtKennwort2.IsCheckForDistinctValues = True
        Me.txtKennwort2.IsCheckForListItems = False
        Me.txtKennwort2.IsDisableEvents = False
        Me.txtKennwort2.IsEinheitVisible = False
        Me.txtKennwort2.IsLabelBold = False
        Me.txtKennwort2.IsLabelVisible = True
        Me.txtKennwort2.IsMultiLine = False
        Me.txtKennwort2.IsReadOnly = False
        Me.txtKennwort2.IsShowActiveBackColor = False
        Me.txtKennwort2.IsShowReadOnlyBackColor = True
        Me.txtKennwort2.IsSorted = True
        Me.txtKennwort2.IsUseAdjustWidthComboBox = True
        Me.txtKennwort2.Label = "Kennwort (Wiederholung)"
        Me.txtKennwort2.LabelWidth = 170
        Me.txtKennwort2.Location = New System.Drawing.Point(6, 33)
        Me.txtKennwort2.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKennwort2.MaxLength = 32767
        Me.txtKennwort2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKennwort2.Name = "txtKennwort2"
        Me.txtKennwort2.OLEDBConnection = Nothing
        Me.txtKennwort2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKennwort2.SelectOnFocus = True
        Me.txtKennwort2.SelectSQL = ""
        Me.txtKennwort2.Size = New System.Drawing.Size(474, 21)
        Me.txtKennwort2.TabIndex = 1
        Me.txtKennwort2.TagExt = Nothing
        Me.txtKennwort2.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKennwort2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKennwort2.TextBackColor = System.Drawing.Color.White
        Me.txtKennwort2.TextBorderColor = Nothing
        Me.txtKennwort2.TextColor = System.Drawing.Color.Black
        Me.txtKennwort2.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKennwort2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKennwort2.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtKennwort2.Value = ""
        Me.txtKennwort2.ValueMember = ""
        '
        'chkChangePWD
        '
        Me.chkChangePWD.Location = New System.Drawing.Point(13, 61)
        Me.chkChangePWD.Name = "chkChangePWD"
        Me.chkChangePWD.Size = New System.Drawing.Size(361, 20)
        Me.chkChangePWD.TabIndex = 17
        Me.chkChangePWD.Values.Text = "Benutzer muss Kennwort bei der nächsten Anmeldung ändern"
        '
        'panBenutzerinformationen
        '
        Me.panBenutzerinformationen.Controls.Add(Me.HeaderBenutzerinformationen)
        Me.panBenutzerinformationen.Dock = System.Windows.Forms.DockStyle.Top
        Me.panBenutzerinformationen.Location = New System.Drawing.Point(0, 0)
        Me.panBenutzerinformationen.Name = "panBenutzerinformationen"
        Me.panBenutzerinformationen.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.panBenutzerinformationen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panBenutzerinformationen.Size = New System.Drawing.Size(488, 235)
        Me.panBenutzerinformationen.TabIndex = 4
        '
        'HeaderBenutzerinformationen
        '
        Me.HeaderBenutzerinformationen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup2})
        Me.HeaderBenutzerinformationen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderBenutzerinformationen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBenutzerinformationen.HeaderVisibleSecondary = False
        Me.HeaderBenutzerinformationen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBenutzerinformationen.Name = "HeaderBenutzerinformationen"
        '
        'HeaderBenutzerinformationen.Panel
        '
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.txtUserName)
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.txtLogin)
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.txtDomainUser)
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.txtAbteilung)
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.txteMail)
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.txtTelefon)
        Me.HeaderBenutzerinformationen.Panel.Controls.Add(Me.cboUserGroup)
        Me.HeaderBenutzerinformationen.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderBenutzerinformationen.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderBenutzerinformationen.Size = New System.Drawing.Size(488, 229)
        Me.HeaderBenutzerinformationen.TabIndex = 5
        Me.HeaderBenutzerinformationen.ValuesPrimary.Heading = "Benutzerinformationen"
        Me.HeaderBenutzerinformationen.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup2.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup2.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'txtUserName
        '
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUserName.ButtonImageUser = Nothing
        Me.txtUserName.ButtonTabStop = False
        Me.txtUserName.ButtonToolTip = ""
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUserName.ContextMenuInt = Nothing
        Me.txtUserName.DisplayMember = ""
        Me.txtUserName.DisplayText = ""
        Me.txtUserName.DropDownWidth = 80
        Me.txtUserName.EingabeToolTip = ""
        Me.txtUserName.Einheit = "Label1"
        Me.txtUserName.EinheitWidth = 30
        Me.txtUserName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUserName.FileDialog_FilterIndex = 1
        Me.txtUserName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUserName.FileDialog_ShowNewFolderButton = True
        Me.txtUserName.ForeColor = System.Drawing.Color.Coral
        Me.txtUserName.IsButtonEnabled = True
        Me.txtUserName.IsButtonVisible = False
        Me.txtUserName.IsCheckForDistinctValues = True
        Me.txtUserName.IsCheckForListItems = False
        Me.txtUserName.IsDisableEvents = False
        Me.txtUserName.IsEinheitVisible = False
        Me.txtUserName.IsLabelBold = True
        Me.txtUserName.IsLabelVisible = True
        Me.txtUserName.IsMultiLine = False
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.IsShowActiveBackColor = False
        Me.txtUserName.IsShowReadOnlyBackColor = True
        Me.txtUserName.IsSorted = True
        Me.txtUserName.IsUseAdjustWidthComboBox = True
        Me.txtUserName.Label = "Vollständiger Name"
        Me.txtUserName.LabelWidth = 170
        Me.txtUserName.Location = New System.Drawing.Point(6, 6)
        Me.txtUserName.MaxLength = 32767
        Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.OLEDBConnection = Nothing
        Me.txtUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.SelectSQL = ""
        Me.txtUserName.Size = New System.Drawing.Size(474, 21)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.TagExt = Nothing
        Me.txtUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.TextBackColor = System.Drawing.Color.White
        Me.txtUserName.TextBorderColor = Nothing
        Me.txtUserName.TextColor = System.Drawing.Color.Black
        Me.txtUserName.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtUserName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserName.Value = ""
        Me.txtUserName.ValueMember = ""
        '
        'txtLogin
        '
        Me.txtLogin.AllowedChars = ""
        Me.txtLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLogin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLogin.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLogin.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLogin.ButtonImageUser = Nothing
        Me.txtLogin.ButtonTabStop = False
        Me.txtLogin.ButtonToolTip = ""
        Me.txtLogin.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLogin.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLogin.ContextMenuInt = Nothing
        Me.txtLogin.DisplayMember = ""
        Me.txtLogin.DisplayText = ""
        Me.txtLogin.DropDownWidth = 80
        Me.txtLogin.EingabeToolTip = ""
        Me.txtLogin.Einheit = "Label1"
        Me.txtLogin.EinheitWidth = 30
        Me.txtLogin.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLogin.FileDialog_FilterIndex = 1
        Me.txtLogin.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLogin.FileDialog_ShowNewFolderButton = True
        Me.txtLogin.ForeColor = System.Drawing.Color.Coral
        Me.txtLogin.IsButtonEnabled = True
        Me.txtLogin.IsButtonVisible = False
        Me.txtLogin.IsCheckForDistinctValues = True
        Me.txtLogin.IsCheckForListItems = False
        Me.txtLogin.IsDisableEvents = False
        Me.txtLogin.IsEinheitVisible = False
        Me.txtLogin.IsLabelBold = True
        Me.txtLogin.IsLabelVisible = True
        Me.txtLogin.IsMultiLine = False
        Me.txtLogin.IsReadOnly = False
        Me.txtLogin.IsShowActiveBackColor = False
        Me.txtLogin.IsShowReadOnlyBackColor = True
        Me.txtLogin.IsSorted = True
        Me.txtLogin.IsUseAdjustWidthComboBox = True
        Me.txtLogin.Label = "Anmeldename"
        Me.txtLogin.LabelWidth = 170
        Me.txtLogin.Location = New System.Drawing.Point(6, 33)
        Me.txtLogin.MaxLength = 32767
        Me.txtLogin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.OLEDBConnection = Nothing
        Me.txtLogin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLogin.SelectOnFocus = True
        Me.txtLogin.SelectSQL = ""
        Me.txtLogin.Size = New System.Drawing.Size(474, 21)
        Me.txtLogin.TabIndex = 1
        Me.txtLogin.TagExt = Nothing
        Me.txtLogin.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLogin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLogin.TextBackColor = System.Drawing.Color.White
        Me.txtLogin.TextBorderColor = Nothing
        Me.txtLogin.TextColor = System.Drawing.Color.Black
        Me.txtLogin.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtLogin.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLogin.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLogin.Value = ""
        Me.txtLogin.ValueMember = ""
        '
        'txtDomainUser
        '
        Me.txtDomainUser.AllowedChars = ""
        Me.txtDomainUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDomainUser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDomainUser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDomainUser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDomainUser.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDomainUser.ButtonImageUser = Nothing
        Me.txtDomainUser.ButtonTabStop = False
        Me.txtDomainUser.ButtonToolTip = "Windows-Benutzer zuordnen..."
        Me.txtDomainUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDomainUser.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDomainUser.ContextMenuInt = Nothing
        Me.txtDomainUser.DisplayMember = ""
        Me.txtDomainUser.DisplayText = ""
        Me.txtDomainUser.DropDownWidth = 80
        Me.txtDomainUser.EingabeToolTip = ""
        Me.txtDomainUser.Einheit = "Label1"
        Me.txtDomainUser.EinheitWidth = 30
        Me.txtDomainUser.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDomainUser.FileDialog_FilterIndex = 1
        Me.txtDomainUser.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDomainUser.FileDialog_ShowNewFolderButton = True
        Me.txtDomainUser.ForeColor = System.Drawing.Color.Coral
        Me.txtDomainUser.IsButtonEnabled = True
        Me.txtDomainUser.IsButtonVisible = True
        Me.txtDomainUser.IsCheckForDistinctValues = True
        Me.txtDomainUser.IsCheckForListItems = False
        Me.txtDomainUser.IsDisableEvents = False
        Me.txtDomainUser.IsEinheitVisible = False
        Me.txtDomainUser.IsLabelBold = False
        Me.txtDomainUser.IsLabelVisible = True
        Me.txtDomainUser.IsMultiLine = False
        Me.txtDomainUser.IsReadOnly = False
        Me.txtDomainUser.IsShowActiveBackColor = False
        Me.txtDomainUser.IsShowReadOnlyBackColor = True
        Me.txtDomainUser.IsSorted = True
        Me.txtDomainUser.IsUseAdjustWidthComboBox = True
        Me.txtDomainUser.Label = "Windows-Benutzer"
        Me.txtDomainUser.LabelWidth = 170
        Me.txtDomainUser.Location = New System.Drawing.Point(6, 60)
        Me.txtDomainUser.MaxLength = 32767
        Me.txtDomainUser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDomainUser.Name = "txtDomainUser"
        Me.txtDomainUser.OLEDBConnection = Nothing
        Me.txtDomainUser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDomainUser.SelectOnFocus = True
        Me.txtDomainUser.SelectSQL = ""
        Me.txtDomainUser.Size = New System.Drawing.Size(474, 21)
        Me.txtDomainUser.TabIndex = 2
        Me.txtDomainUser.TagExt = Nothing
        Me.txtDomainUser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDomainUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDomainUser.TextBackColor = System.Drawing.Color.White
        Me.txtDomainUser.TextBorderColor = Nothing
        Me.txtDomainUser.TextColor = System.Drawing.Color.Black
        Me.txtDomainUser.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDomainUser.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDomainUser.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDomainUser.Value = ""
        Me.txtDomainUser.ValueMember = ""
        '
        'txtAbteilung
        '
        Me.txtAbteilung.AllowedChars = ""
        Me.txtAbteilung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAbteilung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAbteilung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAbteilung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAbteilung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAbteilung.ButtonImageUser = Nothing
        Me.txtAbteilung.ButtonTabStop = False
        Me.txtAbteilung.ButtonToolTip = ""
        Me.txtAbteilung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAbteilung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAbteilung.ContextMenuInt = Nothing
        Me.txtAbteilung.DisplayMember = ""
        Me.txtAbteilung.DisplayText = ""
        Me.txtAbteilung.DropDownWidth = 80
        Me.txtAbteilung.EingabeToolTip = ""
        Me.txtAbteilung.Einheit = "Label1"
        Me.txtAbteilung.EinheitWidth = 30
        Me.txtAbteilung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAbteilung.FileDialog_FilterIndex = 1
        Me.txtAbteilung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAbteilung.FileDialog_ShowNewFolderButton = True
        Me.txtAbteilung.ForeColor = System.Drawing.Color.Coral
        Me.txtAbteilung.IsButtonEnabled = True
        Me.txtAbteilung.IsButtonVisible = False
        Me.txtAbteilung.IsCheckForDistinctValues = True
        Me.txtAbteilung.IsCheckForListItems = False
        Me.txtAbteilung.IsDisableEvents = False
        Me.txtAbteilung.IsEinheitVisible = False
        Me.txtAbteilung.IsLabelBold = False
        Me.txtAbteilung.IsLabelVisible = True
        Me.txtAbteilung.IsMultiLine = False
        Me.txtAbteilung.IsReadOnly = False
        Me.txtAbteilung.IsShowActiveBackColor = False
        Me.txtAbteilung.IsShowReadOnlyBackColor = True
        Me.txtAbteilung.IsSorted = True
        Me.txtAbteilung.IsUseAdjustWidthComboBox = True
        Me.txtAbteilung.Label = "Abteilung"
        Me.txtAbteilung.LabelWidth = 170
        Me.txtAbteilung.Location = New System.Drawing.Point(6, 87)
        Me.txtAbteilung.MaxLength = 32767
        Me.txtAbteilung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAbteilung.Name = "txtAbteilung"
        Me.txtAbteilung.OLEDBConnection = Nothing
        Me.txtAbteilung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAbteilung.SelectOnFocus = True
        Me.txtAbteilung.SelectSQL = ""
        Me.txtAbteilung.Size = New System.Drawing.Size(474, 21)
        Me.txtAbteilung.TabIndex = 3
        Me.txtAbteilung.TagExt = Nothing
        Me.txtAbteilung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAbteilung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAbteilung.TextBackColor = System.Drawing.Color.White
        Me.txtAbteilung.TextBorderColor = Nothing
        Me.txtAbteilung.TextColor = System.Drawing.Color.Black
        Me.txtAbteilung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAbteilung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAbteilung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAbteilung.Value = ""
        Me.txtAbteilung.ValueMember = ""
        '
        'txteMail
        '
        Me.txteMail.AllowedChars = ""
        Me.txteMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txteMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txteMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txteMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txteMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txteMail.ButtonImageUser = Nothing
        Me.txteMail.ButtonTabStop = False
        Me.txteMail.ButtonToolTip = ""
        Me.txteMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txteMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txteMail.ContextMenuInt = Nothing
        Me.txteMail.DisplayMember = ""
        Me.txteMail.DisplayText = ""
        Me.txteMail.DropDownWidth = 80
        Me.txteMail.EingabeToolTip = ""
        Me.txteMail.Einheit = "Label1"
        Me.txteMail.EinheitWidth = 30
        Me.txteMail.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txteMail.FileDialog_FilterIndex = 1
        Me.txteMail.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txteMail.FileDialog_ShowNewFolderButton = True
        Me.txteMail.ForeColor = System.Drawing.Color.Coral
        Me.txteMail.IsButtonEnabled = True
        Me.txteMail.IsButtonVisible = False
        Me.txteMail.IsCheckForDistinctValues = True
        Me.txteMail.IsCheckForListItems = False
        Me.txteMail.IsDisableEvents = False
        Me.txteMail.IsEinheitVisible = False
        Me.txteMail.IsLabelBold = False
        Me.txteMail.IsLabelVisible = True
        Me.txteMail.IsMultiLine = False
        Me.txteMail.IsReadOnly = False
        Me.txteMail.IsShowActiveBackColor = False
        Me.txteMail.IsShowReadOnlyBackColor = True
        Me.txteMail.IsSorted = True
        Me.txteMail.IsUseAdjustWidthComboBox = True
        Me.txteMail.Label = "E-Mail-Adresse"
        Me.txteMail.LabelWidth = 170
        Me.txteMail.Location = New System.Drawing.Point(6, 114)
        Me.txteMail.MaxLength = 32767
        Me.txteMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txteMail.Name = "txteMail"
        Me.txteMail.OLEDBConnection = Nothing
        Me.txteMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txteMail.SelectOnFocus = True
        Me.txteMail.SelectSQL = ""
        Me.txteMail.Size = New System.Drawing.Size(474, 21)
        Me.txteMail.TabIndex = 4
        Me.txteMail.TagExt = Nothing
        Me.txteMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txteMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txteMail.TextBackColor = System.Drawing.Color.White
        Me.txteMail.TextBorderColor = Nothing
        Me.txteMail.TextColor = System.Drawing.Color.Black
        Me.txteMail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txteMail.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txteMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txteMail.Value = ""
        Me.txteMail.ValueMember = ""
        '
        'txtTelefon
        '
        Me.txtTelefon.AllowedChars = ""
        Me.txtTelefon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelefon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTelefon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTelefon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTelefon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtTelefon.ButtonImageUser = Nothing
        Me.txtTelefon.ButtonTabStop = False
        Me.txtTelefon.ButtonToolTip = ""
        Me.txtTelefon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTelefon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtTelefon.ContextMenuInt = Nothing
        Me.txtTelefon.DisplayMember = ""
        Me.txtTelefon.DisplayText = ""
        Me.txtTelefon.DropDownWidth = 80
        Me.txtTelefon.EingabeToolTip = ""
        Me.txtTelefon.Einheit = "Label1"
        Me.txtTelefon.EinheitWidth = 30
        Me.txtTelefon.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtTelefon.FileDialog_FilterIndex = 1
        Me.txtTelefon.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtTelefon.FileDialog_ShowNewFolderButton = True
        Me.txtTelefon.ForeColor = System.Drawing.Color.Coral
        Me.txtTelefon.IsButtonEnabled = True
        Me.txtTelefon.IsButtonVisible = False
        Me.txtTelefon.IsCheckForDistinctValues = True
        Me.txtTelefon.IsCheckForListItems = False
        Me.txtTelefon.IsDisableEvents = False
        Me.txtTelefon.IsEinheitVisible = False
        Me.txtTelefon.IsLabelBold = False
        Me.txtTelefon.IsLabelVisible = True
        Me.txtTelefon.IsMultiLine = False
        Me.txtTelefon.IsReadOnly = False
        Me.txtTelefon.IsShowActiveBackColor = False
        Me.txtTelefon.IsShowReadOnlyBackColor = True
        Me.txtTelefon.IsSorted = True
        Me.txtTelefon.IsUseAdjustWidthComboBox = True
        Me.txtTelefon.Label = "Telefon"
        Me.txtTelefon.LabelWidth = 170
        Me.txtTelefon.Location = New System.Drawing.Point(6, 141)
        Me.txtTelefon.MaxLength = 32767
        Me.txtTelefon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.OLEDBConnection = Nothing
        Me.txtTelefon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTelefon.SelectOnFocus = True
        Me.txtTelefon.SelectSQL = ""
        Me.txtTelefon.Size = New System.Drawing.Size(474, 21)
        Me.txtTelefon.TabIndex = 5
        Me.txtTelefon.TagExt = Nothing
        Me.txtTelefon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTelefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTelefon.TextBackColor = System.Drawing.Color.White
        Me.txtTelefon.TextBorderColor = Nothing
        Me.txtTelefon.TextColor = System.Drawing.Color.Black
        Me.txtTelefon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTelefon.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtTelefon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTelefon.Value = ""
        Me.txtTelefon.ValueMember = ""
        '
        'cboUserGroup
        '
        Me.cboUserGroup.AllowedChars = ""
        Me.cboUserGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUserGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboUserGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboUserGroup.BackGroundColor = System.Drawing.Color.Empty
        Me.cboUserGroup.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboUserGroup.ButtonImageUser = Nothing
        Me.cboUserGroup.ButtonTabStop = False
        Me.cboUserGroup.ButtonToolTip = ""
        Me.cboUserGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUserGroup.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboUserGroup.ContextMenuInt = Nothing
        Me.cboUserGroup.DisplayMember = ""
        Me.cboUserGroup.DisplayText = ""
        Me.cboUserGroup.DropDownWidth = 80
        Me.cboUserGroup.EingabeToolTip = ""
        Me.cboUserGroup.Einheit = "Label1"
        Me.cboUserGroup.EinheitWidth = 30
        Me.cboUserGroup.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboUserGroup.FileDialog_FilterIndex = 1
        Me.cboUserGroup.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboUserGroup.FileDialog_ShowNewFolderButton = True
        Me.cboUserGroup.ForeColor = System.Drawing.Color.Coral
        Me.cboUserGroup.IsButtonEnabled = True
        Me.cboUserGroup.IsButtonVisible = False
        Me.cboUserGroup.IsCheckForDistinctValues = True
        Me.cboUserGroup.IsCheckForListItems = False
        Me.cboUserGroup.IsDisableEvents = False
        Me.cboUserGroup.IsEinheitVisible = False
        Me.cboUserGroup.IsLabelBold = False
        Me.cboUserGroup.IsLabelVisible = True
        Me.cboUserGroup.IsMultiLine = False
        Me.cboUserGroup.IsReadOnly = False
        Me.cboUserGroup.IsShowActiveBackColor = False
        Me.cboUserGroup.IsShowReadOnlyBackColor = True
        Me.cboUserGroup.IsSorted = True
        Me.cboUserGroup.IsUseAdjustWidthComboBox = True
        Me.cboUserGroup.Label = "Benutzergruppe"
        Me.cboUserGroup.LabelWidth = 170
        Me.cboUserGroup.Location = New System.Drawing.Point(6, 168)
        Me.cboUserGroup.MaxLength = 0
        Me.cboUserGroup.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboUserGroup.Name = "cboUserGroup"
        Me.cboUserGroup.OLEDBConnection = Nothing
        Me.cboUserGroup.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboUserGroup.SelectOnFocus = True
        Me.cboUserGroup.SelectSQL = ""
        Me.cboUserGroup.Size = New System.Drawing.Size(474, 21)
        Me.cboUserGroup.TabIndex = 6
        Me.cboUserGroup.TagExt = Nothing
        Me.cboUserGroup.TextActiveBackColor = System.Drawing.Color.White
        Me.cboUserGroup.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboUserGroup.TextBackColor = System.Drawing.Color.White
        Me.cboUserGroup.TextBorderColor = Nothing
        Me.cboUserGroup.TextColor = System.Drawing.Color.Black
        Me.cboUserGroup.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.cboUserGroup.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboUserGroup.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboUserGroup.Value = ""
        Me.cboUserGroup.ValueMember = ""
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddUserPublicDirectory, Me.cmdOffiziell, Me.cmdModeRights, Me.cmdModeLoginLog, Me.cmdModeEditLog})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(994, 31)
        Me.Header.TabIndex = 0
        Me.Header.TabStop = False
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Benutzer bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'cmdAddUserPublicDirectory
        '
        Me.cmdAddUserPublicDirectory.Image = My.Resources.Resources.add
        Me.cmdAddUserPublicDirectory.ToolTipTitle = "Benutzer aus öffentlichem Verzeichnis hinzufügen"
        Me.cmdAddUserPublicDirectory.UniqueName = "ea896c7244d0484a993d491059ff44e7"
        '
        'cmdOffiziell
        '
        Me.cmdOffiziell.Image = My.Resources.Resources.add
        Me.cmdOffiziell.UniqueName = "8a96c8a04c4d46de95703cfafb7a807c"
        '
        'cmdModeRights
        '
        Me.cmdModeRights.Image = My.Resources.Resources.add
        Me.cmdModeRights.UniqueName = "8d60c96fed584f20b94bce3f5dc492dc"
        '
        'cmdModeLoginLog
        '
        Me.cmdModeLoginLog.Image = My.Resources.Resources.add
        Me.cmdModeLoginLog.UniqueName = "e65e0dc9d1204579b65d5140c16e2736"
        '
        'cmdModeEditLog
        '
        Me.cmdModeEditLog.Image = My.Resources.Resources.add
        Me.cmdModeEditLog.UniqueName = "4f91138226944c608974220822508bac"
        '
        'frmEditUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 706)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditUser"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRight.ResumeLayout(False)
        CType(Me.PanelRightRechte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRightRechte.ResumeLayout(False)
        CType(Me.panHerkuenfte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panHerkuenfte.ResumeLayout(False)
        CType(Me.HeaderHerkünfte.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderHerkünfte.Panel.ResumeLayout(False)
        CType(Me.HeaderHerkünfte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderHerkünfte.ResumeLayout(False)
        CType(Me.panRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panRights.ResumeLayout(False)
        CType(Me.HeaderRights.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderRights.Panel.ResumeLayout(False)
        Me.HeaderRights.Panel.PerformLayout()
        CType(Me.HeaderRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderRights.ResumeLayout(False)
        CType(Me.PanelRightLoginLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRightLoginLogs.ResumeLayout(False)
        CType(Me.GridGroupingControlLoginLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelRightEditLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRightEditLogs.ResumeLayout(False)
        CType(Me.GridGroupingControlEditLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeft.ResumeLayout(False)
        CType(Me.panUserSQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panUserSQL.ResumeLayout(False)
        CType(Me.HeaderUserSQL.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderUserSQL.Panel.ResumeLayout(False)
        Me.HeaderUserSQL.Panel.PerformLayout()
        CType(Me.HeaderUserSQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderUserSQL.ResumeLayout(False)
        CType(Me.panKennwort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panKennwort.ResumeLayout(False)
        CType(Me.HeaderKennwort.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderKennwort.Panel.ResumeLayout(False)
        Me.HeaderKennwort.Panel.PerformLayout()
        CType(Me.HeaderKennwort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderKennwort.ResumeLayout(False)
        CType(Me.panBenutzerinformationen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBenutzerinformationen.ResumeLayout(False)
        CType(Me.HeaderBenutzerinformationen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBenutzerinformationen.Panel.ResumeLayout(False)
        CType(Me.HeaderBenutzerinformationen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBenutzerinformationen.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
