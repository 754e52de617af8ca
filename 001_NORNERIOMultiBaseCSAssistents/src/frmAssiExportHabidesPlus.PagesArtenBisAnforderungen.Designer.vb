Partial Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiExportHabidesPlus))
        Me.txtUserID.IsCheckForDistinctValues = True
        Me.txtUserID.IsCheckForListItems = False
        Me.txtUserID.IsDisableEvents = False
        Me.txtUserID.IsEinheitVisible = False
        Me.txtUserID.IsLabelBold = False
        Me.txtUserID.IsLabelVisible = True
        Me.txtUserID.IsMultiLine = False
        Me.txtUserID.IsReadOnly = False
        Me.txtUserID.IsShowActiveBackColor = False
        Me.txtUserID.IsShowReadOnlyBackColor = True
        Me.txtUserID.IsSorted = True
        Me.txtUserID.IsUseAdjustWidthComboBox = True
        Me.txtUserID.Label = "Nutzer-ID"
        Me.txtUserID.LabelWidth = 170
        Me.txtUserID.Location = New System.Drawing.Point(12, 70)
        Me.txtUserID.MaxLength = 32767
        Me.txtUserID.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.OLEDBConnection = Nothing
        Me.txtUserID.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserID.SelectOnFocus = True
        Me.txtUserID.SelectSQL = ""
        Me.txtUserID.Size = New System.Drawing.Size(581, 21)
        Me.txtUserID.TabIndex = 2
        Me.txtUserID.TagExt = Nothing
        Me.txtUserID.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserID.TextBackColor = System.Drawing.Color.White
        Me.txtUserID.TextBorderColor = Nothing
        Me.txtUserID.TextColor = System.Drawing.Color.Black
        Me.txtUserID.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserID.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUserID.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserID.Value = ""
        Me.txtUserID.ValueMember = ""
        '
        'txtReferenznummerUser
        '
        Me.txtReferenznummerUser.AccessibleName = "Nutzer-Referenznummer"
        Me.txtReferenznummerUser.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtReferenznummerUser.AllowedChars = ""
        Me.txtReferenznummerUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReferenznummerUser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReferenznummerUser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtReferenznummerUser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtReferenznummerUser.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtReferenznummerUser.ButtonImageUser = Nothing
        Me.txtReferenznummerUser.ButtonTabStop = False
        Me.txtReferenznummerUser.ButtonToolTip = ""
        Me.txtReferenznummerUser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReferenznummerUser.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtReferenznummerUser.ContextMenuInt = Nothing
        Me.txtReferenznummerUser.DisplayMember = ""
        Me.txtReferenznummerUser.DisplayText = ""
        Me.txtReferenznummerUser.DropDownWidth = 80
        Me.txtReferenznummerUser.EingabeToolTip = ""
        Me.txtReferenznummerUser.Einheit = "Label1"
        Me.txtReferenznummerUser.EinheitWidth = 30
        Me.txtReferenznummerUser.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtReferenznummerUser.FileDialog_FilterIndex = 1
        Me.txtReferenznummerUser.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtReferenznummerUser.FileDialog_ShowNewFolderButton = True
        Me.txtReferenznummerUser.ForeColor = System.Drawing.Color.Coral
        Me.txtReferenznummerUser.IsButtonEnabled = True
        Me.txtReferenznummerUser.IsButtonVisible = False
        Me.txtReferenznummerUser.IsCheckForDistinctValues = True
        Me.txtReferenznummerUser.IsCheckForListItems = False
        Me.txtReferenznummerUser.IsDisableEvents = False
        Me.txtReferenznummerUser.IsEinheitVisible = False
        Me.txtReferenznummerUser.IsLabelBold = False
        Me.txtReferenznummerUser.IsLabelVisible = True
        Me.txtReferenznummerUser.IsMultiLine = False
        Me.txtReferenznummerUser.IsReadOnly = False
        Me.txtReferenznummerUser.IsShowActiveBackColor = False
        Me.txtReferenznummerUser.IsShowReadOnlyBackColor = True
        Me.txtReferenznummerUser.IsSorted = True
        Me.txtReferenznummerUser.IsUseAdjustWidthComboBox = True
        Me.txtReferenznummerUser.Label = "Nutzer-Referenznummer"
        Me.txtReferenznummerUser.LabelWidth = 170
        Me.txtReferenznummerUser.Location = New System.Drawing.Point(12, 43)
        Me.txtReferenznummerUser.MaxLength = 32767
        Me.txtReferenznummerUser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReferenznummerUser.Name = "txtReferenznummerUser"
        Me.txtReferenznummerUser.OLEDBConnection = Nothing
        Me.txtReferenznummerUser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtReferenznummerUser.SelectOnFocus = True
        Me.txtReferenznummerUser.SelectSQL = ""
        Me.txtReferenznummerUser.Size = New System.Drawing.Size(581, 21)
        Me.txtReferenznummerUser.TabIndex = 1
        Me.txtReferenznummerUser.TagExt = Nothing
        Me.txtReferenznummerUser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReferenznummerUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReferenznummerUser.TextBackColor = System.Drawing.Color.White
        Me.txtReferenznummerUser.TextBorderColor = Nothing
        Me.txtReferenznummerUser.TextColor = System.Drawing.Color.Black
        Me.txtReferenznummerUser.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReferenznummerUser.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReferenznummerUser.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtReferenznummerUser.Value = ""
        Me.txtReferenznummerUser.ValueMember = ""
        '
        'txtReferenznummer
        '
        Me.txtReferenznummer.AccessibleName = "Ausnahme-Referenznummer"
        Me.txtReferenznummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtReferenznummer.AllowedChars = ""
        Me.txtReferenznummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReferenznummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReferenznummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtReferenznummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtReferenznummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtReferenznummer.ButtonImageUser = Nothing
        Me.txtReferenznummer.ButtonTabStop = False
        Me.txtReferenznummer.ButtonToolTip = ""
        Me.txtReferenznummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReferenznummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtReferenznummer.ContextMenuInt = Nothing
        Me.txtReferenznummer.DisplayMember = ""
        Me.txtReferenznummer.DisplayText = ""
        Me.txtReferenznummer.DropDownWidth = 80
        Me.txtReferenznummer.EingabeToolTip = ""
        Me.txtReferenznummer.Einheit = "Label1"
        Me.txtReferenznummer.EinheitWidth = 30
        Me.txtReferenznummer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtReferenznummer.FileDialog_FilterIndex = 1
        Me.txtReferenznummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtReferenznummer.FileDialog_ShowNewFolderButton = True
        Me.txtReferenznummer.ForeColor = System.Drawing.Color.Coral
        Me.txtReferenznummer.IsButtonEnabled = True
        Me.txtReferenznummer.IsButtonVisible = False
        Me.txtReferenznummer.IsCheckForDistinctValues = True
        Me.txtReferenznummer.IsCheckForListItems = False
        Me.txtReferenznummer.IsDisableEvents = False
        Me.txtReferenznummer.IsEinheitVisible = False
        Me.txtReferenznummer.IsLabelBold = False
        Me.txtReferenznummer.IsLabelVisible = True
        Me.txtReferenznummer.IsMultiLine = False
        Me.txtReferenznummer.IsReadOnly = False
        Me.txtReferenznummer.IsShowActiveBackColor = False
        Me.txtReferenznummer.IsShowReadOnlyBackColor = True
        Me.txtReferenznummer.IsSorted = True
        Me.txtReferenznummer.IsUseAdjustWidthComboBox = True
        Me.txtReferenznummer.Label = "Ausnahme-Referenznummer"
        Me.txtReferenznummer.LabelWidth = 170
        Me.txtReferenznummer.Location = New System.Drawing.Point(12, 16)
        Me.txtReferenznummer.MaxLength = 32767
        Me.txtReferenznummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReferenznummer.Name = "txtReferenznummer"
        Me.txtReferenznummer.OLEDBConnection = Nothing
        Me.txtReferenznummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtReferenznummer.SelectOnFocus = True
        Me.txtReferenznummer.SelectSQL = ""
        Me.txtReferenznummer.Size = New System.Drawing.Size(581, 21)
        Me.txtReferenznummer.TabIndex = 0
        Me.txtReferenznummer.TagExt = Nothing
        Me.txtReferenznummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReferenznummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReferenznummer.TextBackColor = System.Drawing.Color.White
        Me.txtReferenznummer.TextBorderColor = Nothing
        Me.txtReferenznummer.TextColor = System.Drawing.Color.Black
        Me.txtReferenznummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReferenznummer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReferenznummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtReferenznummer.Value = ""
        Me.txtReferenznummer.ValueMember = ""
        '
        'Page_Arten
        '
        Me.Page_Arten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Arten.CancelOverFinish = False
        Me.Page_Arten.Controls.Add(Me.pan_Arten)
        Me.Page_Arten.FinishEnabled = False
        Me.Page_Arten.HelpVisible = False
        Me.Page_Arten.Location = New System.Drawing.Point(0, 0)
        Me.Page_Arten.Name = "Page_Arten"
        Me.Page_Arten.Size = New System.Drawing.Size(631, 424)
        Me.Page_Arten.TabIndex = 2
        '
        'pan_Arten
        '
        Me.pan_Arten.Controls.Add(Me.tlp_Arten)
        Me.pan_Arten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Arten.Location = New System.Drawing.Point(0, 0)
        Me.pan_Arten.Name = "pan_Arten"
        Me.pan_Arten.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Arten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.pan_Arten.Size = New System.Drawing.Size(631, 424)
        Me.pan_Arten.TabIndex = 6
        '
        'tlp_Arten
        '
        Me.tlp_Arten.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Arten.ColumnCount = 1
        Me.tlp_Arten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_Arten.Controls.Add(Me.grp_Arten, 0, 0)
        Me.tlp_Arten.Controls.Add(Me.grp_Arten_Check, 0, 1)
        Me.tlp_Arten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Arten.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Arten.Name = "tlp_Arten"
        Me.tlp_Arten.RowCount = 2
        Me.tlp_Arten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlp_Arten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tlp_Arten.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Arten.TabIndex = 1
        '
        'grp_Arten
        '
        Me.grp_Arten.AllowButtonSpecToolTips = True
        Me.grp_Arten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Arten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddSpecies, Me.cmdRemoveSpecies, Me.cmdClearSpecies})
        Me.grp_Arten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Arten.HeaderVisibleSecondary = False
        Me.grp_Arten.Location = New System.Drawing.Point(3, 3)
        Me.grp_Arten.Name = "grp_Arten"
        '
        'grp_Arten.Panel
        '
        Me.grp_Arten.Panel.Controls.Add(Me.lstSpecies)
        Me.grp_Arten.Size = New System.Drawing.Size(607, 288)
        Me.grp_Arten.TabIndex = 3
        Me.grp_Arten.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Arten.ValuesPrimary.Image = Nothing
        '
        'cmdAddSpecies
        '
        Me.cmdAddSpecies.Image = My.Resources.Resources.add
        Me.cmdAddSpecies.ToolTipTitle = "Art hinzufügen"
        Me.cmdAddSpecies.UniqueName = "300E8C331A4D4EADFE9AC6F84CB19959"
        '
        'cmdRemoveSpecies
        '
        Me.cmdRemoveSpecies.ToolTipTitle = "Ausgewählte Art entfernen"
        Me.cmdRemoveSpecies.UniqueName = "3D4BC7582CBC49019991C77DBB3DA350"
        '
        'cmdClearSpecies
        '
        Me.cmdClearSpecies.ToolTipTitle = "Alle Arten entfernen"
        Me.cmdClearSpecies.UniqueName = "D6200C073C654A5E46AABA18F48B6AB6"
        '
        'lstSpecies
        '
        Me.lstSpecies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSpecies.Location = New System.Drawing.Point(0, 0)
        Me.lstSpecies.Name = "lstSpecies"
        Me.lstSpecies.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSpecies.Size = New System.Drawing.Size(605, 261)
        Me.lstSpecies.TabIndex = 0
        '
        'grp_Arten_Check
        '
        Me.grp_Arten_Check.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Arten_Check.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Arten_Check.HeaderVisibleSecondary = False
        Me.grp_Arten_Check.Location = New System.Drawing.Point(3, 297)
        Me.grp_Arten_Check.Name = "grp_Arten_Check"
        '
        'grp_Arten_Check.Panel
        '
        Me.grp_Arten_Check.Panel.Controls.Add(Me.chkAllBirdSpecies)
        Me.grp_Arten_Check.Panel.Controls.Add(Me.chkIsSensible)
        Me.grp_Arten_Check.Size = New System.Drawing.Size(607, 121)
        Me.grp_Arten_Check.TabIndex = 4
        Me.grp_Arten_Check.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Arten_Check.ValuesPrimary.Image = Nothing
        '
        'chkAllBirdSpecies
        '
        Me.chkAllBirdSpecies.Location = New System.Drawing.Point(11, 7)
        Me.chkAllBirdSpecies.Name = "chkAllBirdSpecies"
        Me.chkAllBirdSpecies.Size = New System.Drawing.Size(250, 20)
        Me.chkAllBirdSpecies.TabIndex = 1
        Me.chkAllBirdSpecies.Values.Text = "Diese Abweichung betrifft alle Vogelarten"
        '
        'chkIsSensible
        '
        Me.chkIsSensible.Location = New System.Drawing.Point(11, 33)
        Me.chkIsSensible.Name = "chkIsSensible"
        Me.chkIsSensible.Size = New System.Drawing.Size(357, 20)
        Me.chkIsSensible.TabIndex = 2
        Me.chkIsSensible.Values.Text = """Sensible"" Abweichung, die nicht veröffentlicht werden sollte."
        '
        'Page_Lage
        '
        Me.Page_Lage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Lage.CancelOverFinish = False
        Me.Page_Lage.Controls.Add(Me.pan_Lage)
        Me.Page_Lage.FinishEnabled = False
        Me.Page_Lage.HelpVisible = False
        Me.Page_Lage.Location = New System.Drawing.Point(0, 0)
        Me.Page_Lage.Name = "Page_Lage"
        Me.Page_Lage.Size = New System.Drawing.Size(631, 424)
        Me.Page_Lage.TabIndex = 11
        '
        'pan_Lage
        '
        Me.pan_Lage.Controls.Add(Me.tlp_Lage)
        Me.pan_Lage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Lage.Location = New System.Drawing.Point(0, 0)
        Me.pan_Lage.Name = "pan_Lage"
        Me.pan_Lage.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Lage.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.pan_Lage.Size = New System.Drawing.Size(631, 424)
        Me.pan_Lage.TabIndex = 5
        '
        'tlp_Lage
        '
        Me.tlp_Lage.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Lage.ColumnCount = 1
        Me.tlp_Lage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Lage.Controls.Add(Me.grp_Lage_Beschreibung, 0, 1)
        Me.tlp_Lage.Controls.Add(Me.grp_Lage_Regionen, 0, 0)
        Me.tlp_Lage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Lage.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Lage.Name = "tlp_Lage"
        Me.tlp_Lage.RowCount = 2
        Me.tlp_Lage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Lage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Lage.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Lage.TabIndex = 1
        '
        'grp_Lage_Beschreibung
        '
        Me.grp_Lage_Beschreibung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Lage_Beschreibung.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Lage_Beschreibung.HeaderVisibleSecondary = False
        Me.grp_Lage_Beschreibung.Location = New System.Drawing.Point(3, 213)
        Me.grp_Lage_Beschreibung.Name = "grp_Lage_Beschreibung"
        '
        'grp_Lage_Beschreibung.Panel
        '
        Me.grp_Lage_Beschreibung.Panel.Controls.Add(Me.txtLage)
        Me.grp_Lage_Beschreibung.Size = New System.Drawing.Size(607, 205)
        Me.grp_Lage_Beschreibung.TabIndex = 5
        Me.grp_Lage_Beschreibung.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Lage_Beschreibung.ValuesPrimary.Image = Nothing
        '
        'txtLage
        '
        Me.txtLage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLage.Location = New System.Drawing.Point(0, 0)
        Me.txtLage.Multiline = True
        Me.txtLage.Name = "txtLage"
        Me.txtLage.Size = New System.Drawing.Size(605, 182)
        Me.txtLage.TabIndex = 0
        '
        'grp_Lage_Regionen
        '
        Me.grp_Lage_Regionen.AllowButtonSpecToolTips = True
        Me.grp_Lage_Regionen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Lage_Regionen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddRegion, Me.cmdRemoveRegion, Me.cmdClearRegion})
        Me.grp_Lage_Regionen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Lage_Regionen.HeaderVisibleSecondary = False
        Me.grp_Lage_Regionen.Location = New System.Drawing.Point(3, 3)
        Me.grp_Lage_Regionen.Name = "grp_Lage_Regionen"
        '
        'grp_Lage_Regionen.Panel
        '
        Me.grp_Lage_Regionen.Panel.Controls.Add(Me.lstRegionen)
        Me.grp_Lage_Regionen.Size = New System.Drawing.Size(607, 204)
        Me.grp_Lage_Regionen.TabIndex = 3
        Me.grp_Lage_Regionen.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Lage_Regionen.ValuesPrimary.Image = Nothing
        '
        'cmdAddRegion
        '
        Me.cmdAddRegion.Image = My.Resources.Resources.add
        Me.cmdAddRegion.ToolTipTitle = "Region hinzufügen"
        Me.cmdAddRegion.UniqueName = "9C1EF1E38DED415597A4367754A386DB"
        '
        'cmdRemoveRegion
        '
        Me.cmdRemoveRegion.ToolTipTitle = "Region entfernen"
        Me.cmdRemoveRegion.UniqueName = "97D3955A2706411EB092A305375C236B"
        '
        'cmdClearRegion
        '
        Me.cmdClearRegion.ToolTipTitle = "Alle Regionen entfernen"
        Me.cmdClearRegion.UniqueName = "8A81BC0D146D478C9D900AFF7EEA2BA0"
        '
        'lstRegionen
        '
        Me.lstRegionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRegionen.Location = New System.Drawing.Point(0, 0)
        Me.lstRegionen.Name = "lstRegionen"
        Me.lstRegionen.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstRegionen.Size = New System.Drawing.Size(605, 177)
        Me.lstRegionen.TabIndex = 1
        '
        'Page_Grund
        '
        Me.Page_Grund.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Grund.CancelOverFinish = False
        Me.Page_Grund.Controls.Add(Me.pan_Grund)
        Me.Page_Grund.FinishEnabled = False
        Me.Page_Grund.HelpVisible = False
        Me.Page_Grund.Location = New System.Drawing.Point(0, 0)
        Me.Page_Grund.Name = "Page_Grund"
        Me.Page_Grund.Size = New System.Drawing.Size(631, 424)
        Me.Page_Grund.TabIndex = 4
        '
        'pan_Grund
        '
        Me.pan_Grund.Controls.Add(Me.grp_Grund)
        Me.pan_Grund.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Grund.Location = New System.Drawing.Point(0, 0)
        Me.pan_Grund.Name = "pan_Grund"
        Me.pan_Grund.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.pan_Grund.Size = New System.Drawing.Size(631, 424)
        Me.pan_Grund.TabIndex = 6
        '
        'grp_Grund
        '
        Me.grp_Grund.AllowButtonSpecToolTips = True
        Me.grp_Grund.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Grund.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddGrund, Me.cmdRemoveGrund, Me.cmdClearGrund})
        Me.grp_Grund.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Grund.HeaderVisibleSecondary = False
        Me.grp_Grund.Location = New System.Drawing.Point(12, 6)
        Me.grp_Grund.Name = "grp_Grund"
        '
        'grp_Grund.Panel
        '
        Me.grp_Grund.Panel.Controls.Add(Me.lstGrund)
        Me.grp_Grund.Size = New System.Drawing.Size(607, 415)
        Me.grp_Grund.TabIndex = 3
        Me.grp_Grund.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Grund.ValuesPrimary.Image = Nothing
        '
        'cmdAddGrund
        '
        Me.cmdAddGrund.Image = My.Resources.Resources.add
        Me.cmdAddGrund.ToolTipTitle = "Grund hinzufügen"
        Me.cmdAddGrund.UniqueName = "9C1EF1E38DED415597A4367754A386DB"
        '
        'cmdRemoveGrund
        '
        Me.cmdRemoveGrund.ToolTipTitle = "Grund entfernen"
        Me.cmdRemoveGrund.UniqueName = "97D3955A2706411EB092A305375C236B"
        '
        'cmdClearGrund
        '
        Me.cmdClearGrund.ToolTipTitle = "Alle Gründe entfernen"
        Me.cmdClearGrund.UniqueName = "8A81BC0D146D478C9D900AFF7EEA2BA0"
        '
        'lstGrund
        '
        Me.lstGrund.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGrund.Location = New System.Drawing.Point(0, 0)
        Me.lstGrund.Name = "lstGrund"
        Me.lstGrund.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstGrund.Size = New System.Drawing.Size(605, 388)
        Me.lstGrund.TabIndex = 1
        '
        'Page_Begruendung
        '
        Me.Page_Begruendung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Begruendung.CancelOverFinish = False
        Me.Page_Begruendung.Controls.Add(Me.pan_Begruendung)
        Me.Page_Begruendung.FinishEnabled = False
        Me.Page_Begruendung.HelpVisible = False
        Me.Page_Begruendung.Location = New System.Drawing.Point(0, 0)
        Me.Page_Begruendung.Name = "Page_Begruendung"
        Me.Page_Begruendung.Size = New System.Drawing.Size(631, 424)
        Me.Page_Begruendung.TabIndex = 12
        '
        'pan_Begruendung
        '
        Me.pan_Begruendung.Controls.Add(Me.tlp_Begruendung)
        Me.pan_Begruendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Begruendung.Location = New System.Drawing.Point(0, 0)
        Me.pan_Begruendung.Name = "pan_Begruendung"
        Me.pan_Begruendung.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Begruendung.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.pan_Begruendung.Size = New System.Drawing.Size(631, 424)
        Me.pan_Begruendung.TabIndex = 7
        '
        'tlp_Begruendung
        '
        Me.tlp_Begruendung.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Begruendung.ColumnCount = 1
        Me.tlp_Begruendung.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Begruendung.Controls.Add(Me.grp_Begruendung, 0, 0)
        Me.tlp_Begruendung.Controls.Add(Me.grp_Begruendung_Weiteres, 0, 1)
        Me.tlp_Begruendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Begruendung.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Begruendung.Name = "tlp_Begruendung"
        Me.tlp_Begruendung.RowCount = 2
        Me.tlp_Begruendung.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Begruendung.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Begruendung.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Begruendung.TabIndex = 1
        '
        'grp_Begruendung
        '
        Me.grp_Begruendung.AllowButtonSpecToolTips = True
        Me.grp_Begruendung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Begruendung.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddBegruendung, Me.cmdRemoveBegruendung, Me.cmdClearBegruendung})
        Me.grp_Begruendung.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Begruendung.HeaderVisibleSecondary = False
        Me.grp_Begruendung.Location = New System.Drawing.Point(3, 3)
        Me.grp_Begruendung.Name = "grp_Begruendung"
        '
        'grp_Begruendung.Panel
        '
        Me.grp_Begruendung.Panel.Controls.Add(Me.lstBegruendung)
        Me.grp_Begruendung.Size = New System.Drawing.Size(607, 204)
        Me.grp_Begruendung.TabIndex = 3
        Me.grp_Begruendung.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Begruendung.ValuesPrimary.Image = Nothing
        '
        'cmdAddBegruendung
        '
        Me.cmdAddBegruendung.Image = My.Resources.Resources.add
        Me.cmdAddBegruendung.ToolTipTitle = "Begründung hinzufügen"
        Me.cmdAddBegruendung.UniqueName = "9C1EF1E38DED415597A4367754A386DB"
        '
        'cmdRemoveBegruendung
        '
        Me.cmdRemoveBegruendung.ToolTipTitle = "Begründung entfernen"
        Me.cmdRemoveBegruendung.UniqueName = "97D3955A2706411EB092A305375C236B"
        '
        'cmdClearBegruendung
        '
        Me.cmdClearBegruendung.ToolTipTitle = "Alle Begründungen entfernen"
        Me.cmdClearBegruendung.UniqueName = "8A81BC0D146D478C9D900AFF7EEA2BA0"
        '
        'lstBegruendung
        '
        Me.lstBegruendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBegruendung.Location = New System.Drawing.Point(0, 0)
        Me.lstBegruendung.Name = "lstBegruendung"
        Me.lstBegruendung.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBegruendung.Size = New System.Drawing.Size(605, 177)
        Me.lstBegruendung.TabIndex = 1
        '
        'grp_Begruendung_Weiteres
        '
        Me.grp_Begruendung_Weiteres.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Begruendung_Weiteres.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Begruendung_Weiteres.HeaderVisibleSecondary = False
        Me.grp_Begruendung_Weiteres.Location = New System.Drawing.Point(3, 213)
        Me.grp_Begruendung_Weiteres.Name = "grp_Begruendung_Weiteres"
        '
        'grp_Begruendung_Weiteres.Panel
        '
        Me.grp_Begruendung_Weiteres.Panel.Controls.Add(Me.txtBegruendung)
        Me.grp_Begruendung_Weiteres.Size = New System.Drawing.Size(607, 205)
        Me.grp_Begruendung_Weiteres.TabIndex = 6
        Me.grp_Begruendung_Weiteres.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Begruendung_Weiteres.ValuesPrimary.Image = Nothing
        '
        'txtBegruendung
        '
        Me.txtBegruendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBegruendung.Location = New System.Drawing.Point(0, 0)
        Me.txtBegruendung.Multiline = True
        Me.txtBegruendung.Name = "txtBegruendung"
        Me.txtBegruendung.Size = New System.Drawing.Size(605, 182)
        Me.txtBegruendung.TabIndex = 0
        '
        'Page_Anforderungen
        '
        Me.Page_Anforderungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Anforderungen.CancelOverFinish = False
        Me.Page_Anforderungen.Controls.Add(Me.pan_Anforderungen)
        Me.Page_Anforderungen.FinishEnabled = False
        Me.Page_Anforderungen.HelpVisible = False
        Me.Page_Anforderungen.Location = New System.Drawing.Point(0, 0)
        Me.Page_Anforderungen.Name = "Page_Anforderungen"
        Me.Page_Anforderungen.Size = New System.Drawing.Size(631, 424)
        Me.Page_Anforderungen.TabIndex = 5
        '
        'pan_Anforderungen
        '
        Me.pan_Anforderungen.Controls.Add(Me.grp_Anforderungen)
        Me.pan_Anforderungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Anforderungen.Location = New System.Drawing.Point(0, 0)
        Me.pan_Anforderungen.Name = "pan_Anforderungen"
        Me.pan_Anforderungen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.pan_Anforderungen.Size = New System.Drawing.Size(631, 424)
        Me.pan_Anforderungen.TabIndex = 5
        '
        'grp_Anforderungen
        '
        Me.grp_Anforderungen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Anforderungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Anforderungen.HeaderVisibleSecondary = False
        Me.grp_Anforderungen.Location = New System.Drawing.Point(12, 5)
        Me.grp_Anforderungen.Name = "grp_Anforderungen"
        '
        'grp_Anforderungen.Panel
        '
        Me.grp_Anforderungen.Panel.Controls.Add(Me.tlp_Anforderungen)
        Me.grp_Anforderungen.Size = New System.Drawing.Size(607, 415)
        Me.grp_Anforderungen.TabIndex = 6
        Me.grp_Anforderungen.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Anforderungen.ValuesPrimary.Image = Nothing
        '
        'tlp_Anforderungen
        '
        Me.tlp_Anforderungen.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Anforderungen.ColumnCount = 2
        Me.tlp_Anforderungen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlp_Anforderungen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlp_Anforderungen.Controls.Add(Me.lblAnforderungen, 0, 0)
        Me.tlp_Anforderungen.Controls.Add(Me.lblUeberwachteBedingungen, 0, 1)
        Me.tlp_Anforderungen.Controls.Add(Me.lblAnwendungSelektiv, 0, 2)
        Me.tlp_Anforderungen.Controls.Add(Me.txtGeringeBegrenzteAnzahl, 1, 3)
        Me.tlp_Anforderungen.Controls.Add(Me.lblGeringeBegrenzteAnzahl, 0, 3)
        Me.tlp_Anforderungen.Controls.Add(Me.txtAnwendungSelektiv, 1, 2)
        Me.tlp_Anforderungen.Controls.Add(Me.txtUeberwachteBedingungen, 1, 1)
        Me.tlp_Anforderungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Anforderungen.Location = New System.Drawing.Point(0, 0)
        Me.tlp_Anforderungen.Name = "tlp_Anforderungen"
        Me.tlp_Anforderungen.RowCount = 4
        Me.tlp_Anforderungen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 19.0!))
        Me.tlp_Anforderungen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.tlp_Anforderungen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.tlp_Anforderungen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.tlp_Anforderungen.Size = New System.Drawing.Size(605, 392)
        Me.tlp_Anforderungen.TabIndex = 4
        '
        'lblAnforderungen
        '
        Me.tlp_Anforderungen.SetColumnSpan(Me.lblAnforderungen, 2)
        Me.lblAnforderungen.Location = New System.Drawing.Point(3, 3)
        Me.lblAnforderungen.Name = "lblAnforderungen"
        Me.lblAnforderungen.Size = New System.Drawing.Size(582, 52)
        Me.lblAnforderungen.TabIndex = 5
        Me.lblAnforderungen.Values.Text = resources.GetString("lblAnforderungen.Values.Text")
        '
        'lblUeberwachteBedingungen
        '
        Me.lblUeberwachteBedingungen.Location = New System.Drawing.Point(3, 77)
        Me.lblUeberwachteBedingungen.Name = "lblUeberwachteBedingungen"
        Me.lblUeberwachteBedingungen.Size = New System.Drawing.Size(223, 52)
        Me.lblUeberwachteBedingungen.TabIndex = 3
        Me.lblUeberwachteBedingungen.Values.Text = "Die Anwendung der Abweichung ist an " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """streng überwachte Bedingungen"" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "geknüpft."
        '
        'lblAnwendungSelektiv
        '
        Me.lblAnwendungSelektiv.Location = New System.Drawing.Point(3, 182)
        Me.lblAnwendungSelektiv.Name = "lblAnwendungSelektiv"
        Me.lblAnwendungSelektiv.Size = New System.Drawing.Size(230, 36)
        Me.lblAnwendungSelektiv.TabIndex = 1
        Me.lblAnwendungSelektiv.Values.Text = "Die Anwendung der Abweichung erfolgt " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """selektiv""."
        '
        'txtGeringeBegrenzteAnzahl
        '
        Me.txtGeringeBegrenzteAnzahl.AccessibleName = "für geringe, begrenzte Anzahl"
        Me.txtGeringeBegrenzteAnzahl.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeringeBegrenzteAnzahl.AllowedChars = ""
        Me.txtGeringeBegrenzteAnzahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeringeBegrenzteAnzahl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeringeBegrenzteAnzahl.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeringeBegrenzteAnzahl.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtGeringeBegrenzteAnzahl.ButtonImageUser = Nothing
        Me.txtGeringeBegrenzteAnzahl.ButtonTabStop = False
        Me.txtGeringeBegrenzteAnzahl.ButtonToolTip = ""
        Me.txtGeringeBegrenzteAnzahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeringeBegrenzteAnzahl.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeringeBegrenzteAnzahl.ContextMenuInt = Nothing
        Me.txtGeringeBegrenzteAnzahl.DisplayMember = ""
        Me.txtGeringeBegrenzteAnzahl.DisplayText = ""
        Me.txtGeringeBegrenzteAnzahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGeringeBegrenzteAnzahl.DropDownWidth = 80
        Me.txtGeringeBegrenzteAnzahl.EingabeToolTip = ""
        Me.txtGeringeBegrenzteAnzahl.Einheit = "Label1"
        Me.txtGeringeBegrenzteAnzahl.EinheitWidth = 30
        Me.txtGeringeBegrenzteAnzahl.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeringeBegrenzteAnzahl.FileDialog_FilterIndex = 1
        Me.txtGeringeBegrenzteAnzahl.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeringeBegrenzteAnzahl.FileDialog_ShowNewFolderButton = True
        Me.txtGeringeBegrenzteAnzahl.ForeColor = System.Drawing.Color.Coral
        Me.txtGeringeBegrenzteAnzahl.IsButtonEnabled = True
        Me.txtGeringeBegrenzteAnzahl.IsButtonVisible = False
        Me.txtGeringeBegrenzteAnzahl.IsCheckForDistinctValues = True
        Me.txtGeringeBegrenzteAnzahl.IsCheckForListItems = False
        Me.txtGeringeBegrenzteAnzahl.IsDisableEvents = False
        Me.txtGeringeBegrenzteAnzahl.IsEinheitVisible = False
        Me.txtGeringeBegrenzteAnzahl.IsLabelBold = False
        Me.txtGeringeBegrenzteAnzahl.IsLabelVisible = False
        Me.txtGeringeBegrenzteAnzahl.IsMultiLine = True
        Me.txtGeringeBegrenzteAnzahl.IsReadOnly = False
        Me.txtGeringeBegrenzteAnzahl.IsShowActiveBackColor = False
        Me.txtGeringeBegrenzteAnzahl.IsShowReadOnlyBackColor = True
        Me.txtGeringeBegrenzteAnzahl.IsSorted = True
        Me.txtGeringeBegrenzteAnzahl.IsUseAdjustWidthComboBox = True
        Me.txtGeringeBegrenzteAnzahl.Label = "für geringe, begrenzte Anzahl"
        Me.txtGeringeBegrenzteAnzahl.LabelWidth = 190
        Me.txtGeringeBegrenzteAnzahl.Location = New System.Drawing.Point(245, 287)
        Me.txtGeringeBegrenzteAnzahl.MaxLength = 32767
        Me.txtGeringeBegrenzteAnzahl.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeringeBegrenzteAnzahl.Name = "txtGeringeBegrenzteAnzahl"
        Me.txtGeringeBegrenzteAnzahl.OLEDBConnection = Nothing
        Me.txtGeringeBegrenzteAnzahl.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeringeBegrenzteAnzahl.SelectOnFocus = True
        Me.txtGeringeBegrenzteAnzahl.SelectSQL = ""
        Me.txtGeringeBegrenzteAnzahl.Size = New System.Drawing.Size(357, 102)
        Me.txtGeringeBegrenzteAnzahl.TabIndex = 2
        Me.txtGeringeBegrenzteAnzahl.TagExt = Nothing
        Me.txtGeringeBegrenzteAnzahl.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeringeBegrenzteAnzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeringeBegrenzteAnzahl.TextBackColor = System.Drawing.Color.White
        Me.txtGeringeBegrenzteAnzahl.TextBorderColor = Nothing
        Me.txtGeringeBegrenzteAnzahl.TextColor = System.Drawing.Color.Black
        Me.txtGeringeBegrenzteAnzahl.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeringeBegrenzteAnzahl.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeringeBegrenzteAnzahl.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeringeBegrenzteAnzahl.Value = ""
        Me.txtGeringeBegrenzteAnzahl.ValueMember = ""
        '
        'lblGeringeBegrenzteAnzahl
        '
        Me.lblGeringeBegrenzteAnzahl.Location = New System.Drawing.Point(3, 287)
        Me.lblGeringeBegrenzteAnzahl.Name = "lblGeringeBegrenzteAnzahl"
        Me.lblGeringeBegrenzteAnzahl.Size = New System.Drawing.Size(187, 52)
        Me.lblGeringeBegrenzteAnzahl.TabIndex = 2
        Me.lblGeringeBegrenzteAnzahl.Values.Text = "Die Abweichung gilt nur für eine " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """geringe, begrenzte Anzahl"" von " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Individuen."
        '
        'txtAnwendungSelektiv
        '
        Me.txtAnwendungSelektiv.AccessibleName = "Anwendung erfolgt selektiv"
        Me.txtAnwendungSelektiv.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnwendungSelektiv.AllowedChars = ""
        Me.txtAnwendungSelektiv.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnwendungSelektiv.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnwendungSelektiv.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnwendungSelektiv.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtAnwendungSelektiv.ButtonImageUser = Nothing
        Me.txtAnwendungSelektiv.ButtonTabStop = False
        Me.txtAnwendungSelektiv.ButtonToolTip = ""
        Me.txtAnwendungSelektiv.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnwendungSelektiv.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnwendungSelektiv.ContextMenuInt = Nothing
        Me.txtAnwendungSelektiv.DisplayMember = ""
        Me.txtAnwendungSelektiv.DisplayText = ""
        Me.txtAnwendungSelektiv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnwendungSelektiv.DropDownWidth = 80
        Me.txtAnwendungSelektiv.EingabeToolTip = ""
        Me.txtAnwendungSelektiv.Einheit = "Label1"
        Me.txtAnwendungSelektiv.EinheitWidth = 30
        Me.txtAnwendungSelektiv.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnwendungSelektiv.FileDialog_FilterIndex = 1
        Me.txtAnwendungSelektiv.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnwendungSelektiv.FileDialog_ShowNewFolderButton = True
        Me.txtAnwendungSelektiv.ForeColor = System.Drawing.Color.Coral
        Me.txtAnwendungSelektiv.IsButtonEnabled = True
        Me.txtAnwendungSelektiv.IsButtonVisible = False
        Me.txtAnwendungSelektiv.IsCheckForDistinctValues = True
        Me.txtAnwendungSelektiv.IsCheckForListItems = False
        Me.txtAnwendungSelektiv.IsDisableEvents = False
        Me.txtAnwendungSelektiv.IsEinheitVisible = False
        Me.txtAnwendungSelektiv.IsLabelBold = False
        Me.txtAnwendungSelektiv.IsLabelVisible = False
        Me.txtAnwendungSelektiv.IsMultiLine = True
        Me.txtAnwendungSelektiv.IsReadOnly = False
        Me.txtAnwendungSelektiv.IsShowActiveBackColor = False
        Me.txtAnwendungSelektiv.IsShowReadOnlyBackColor = True
        Me.txtAnwendungSelektiv.IsSorted = True
        Me.txtAnwendungSelektiv.IsUseAdjustWidthComboBox = True
        Me.txtAnwendungSelektiv.Label = "Anwendung erfolgt selektiv"
        Me.txtAnwendungSelektiv.LabelWidth = 190
        Me.txtAnwendungSelektiv.Location = New System.Drawing.Point(245, 182)
        Me.txtAnwendungSelektiv.MaxLength = 32767
        Me.txtAnwendungSelektiv.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnwendungSelektiv.Name = "txtAnwendungSelektiv"
        Me.txtAnwendungSelektiv.OLEDBConnection = Nothing
        Me.txtAnwendungSelektiv.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnwendungSelektiv.SelectOnFocus = True
        Me.txtAnwendungSelektiv.SelectSQL = ""
        Me.txtAnwendungSelektiv.Size = New System.Drawing.Size(357, 99)
        Me.txtAnwendungSelektiv.TabIndex = 1
        Me.txtAnwendungSelektiv.TagExt = Nothing
        Me.txtAnwendungSelektiv.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnwendungSelektiv.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnwendungSelektiv.TextBackColor = System.Drawing.Color.White
        Me.txtAnwendungSelektiv.TextBorderColor = Nothing
        Me.txtAnwendungSelektiv.TextColor = System.Drawing.Color.Black
        Me.txtAnwendungSelektiv.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnwendungSelektiv.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnwendungSelektiv.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnwendungSelektiv.Value = ""
        Me.txtAnwendungSelektiv.ValueMember = ""
        '
        'txtUeberwachteBedingungen
        '
        Me.txtUeberwachteBedingungen.AccessibleName = "streng überwachte Bedingungen"
        Me.txtUeberwachteBedingungen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUeberwachteBedingungen.AllowedChars = ""
        Me.txtUeberwachteBedingungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUeberwachteBedingungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUeberwachteBedingungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUeberwachteBedingungen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtUeberwachteBedingungen.ButtonImageUser = Nothing
        Me.txtUeberwachteBedingungen.ButtonTabStop = False
        Me.txtUeberwachteBedingungen.ButtonToolTip = ""
        Me.txtUeberwachteBedingungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUeberwachteBedingungen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtUeberwachteBedingungen.ContextMenuInt = Nothing
        Me.txtUeberwachteBedingungen.DisplayMember = ""
        Me.txtUeberwachteBedingungen.DisplayText = ""
        Me.txtUeberwachteBedingungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUeberwachteBedingungen.DropDownWidth = 80
        Me.txtUeberwachteBedingungen.EingabeToolTip = ""
        Me.txtUeberwachteBedingungen.Einheit = "Label1"
        Me.txtUeberwachteBedingungen.EinheitWidth = 30
        Me.txtUeberwachteBedingungen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUeberwachteBedingungen.FileDialog_FilterIndex = 1
        Me.txtUeberwachteBedingungen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUeberwachteBedingungen.FileDialog_ShowNewFolderButton = True
        Me.txtUeberwachteBedingungen.ForeColor = System.Drawing.Color.Coral
        Me.txtUeberwachteBedingungen.IsButtonEnabled = True
        Me.txtUeberwachteBedingungen.IsButtonVisible = False
        Me.txtUeberwachteBedingungen.IsCheckForDistinctValues = True
        Me.txtUeberwachteBedingungen.IsCheckForListItems = False
        Me.txtUeberwachteBedingungen.IsDisableEvents = False
        Me.txtUeberwachteBedingungen.IsEinheitVisible = False
        Me.txtUeberwachteBedingungen.IsLabelBold = False
        Me.txtUeberwachteBedingungen.IsLabelVisible = False
        Me.txtUeberwachteBedingungen.IsMultiLine = True
        Me.txtUeberwachteBedingungen.IsReadOnly = False
        Me.txtUeberwachteBedingungen.IsShowActiveBackColor = False
        Me.txtUeberwachteBedingungen.IsShowReadOnlyBackColor = True
        Me.txtUeberwachteBedingungen.IsSorted = True
        Me.txtUeberwachteBedingungen.IsUseAdjustWidthComboBox = True
        Me.txtUeberwachteBedingungen.Label = "streng überwachte Bedingungen"
        Me.txtUeberwachteBedingungen.LabelWidth = 190
        Me.txtUeberwachteBedingungen.Location = New System.Drawing.Point(245, 77)
        Me.txtUeberwachteBedingungen.MaxLength = 32767
        Me.txtUeberwachteBedingungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUeberwachteBedingungen.Name = "txtUeberwachteBedingungen"
        Me.txtUeberwachteBedingungen.OLEDBConnection = Nothing
        Me.txtUeberwachteBedingungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUeberwachteBedingungen.SelectOnFocus = True
        Me.txtUeberwachteBedingungen.SelectSQL = ""
        Me.txtUeberwachteBedingungen.Size = New System.Drawing.Size(357, 99)
        Me.txtUeberwachteBedingungen.TabIndex = 0
        Me.txtUeberwachteBedingungen.TagExt = Nothing
        Me.txtUeberwachteBedingungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUeberwachteBedingungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUeberwachteBedingungen.TextBackColor = System.Drawing.Color.White
        Me.txtUeberwachteBedingungen.TextBorderColor = Nothing
        Me.txtUeberwachteBedingungen.TextColor = System.Drawing.Color.Black
        Me.txtUeberwachteBedingungen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUeberwachteBedingungen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUeberwachteBedingungen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUeberwachteBedingungen.Value = ""
        Me.txtUeberwachteBedingungen.ValueMember = ""
        '
        'Page_Taetigkeit
        '
        Me.Page_Taetigkeit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Taetigkeit.CancelOverFinish = False
        Me.Page_Taetigkeit.Controls.Add(Me.pan_Taetigkeit)
        Me.Page_Taetigkeit.FinishEnabled = False
        Me.Page_Taetigkeit.HelpVisible = False

    End Sub

End Class
