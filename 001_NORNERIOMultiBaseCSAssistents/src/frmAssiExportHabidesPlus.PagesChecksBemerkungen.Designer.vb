Partial Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.pan_Anzahl_Real.Size = New System.Drawing.Size(631, 424)
        Me.pan_Anzahl_Real.TabIndex = 6
        '
        'tlp_Anzahl_Real
        '
        Me.tlp_Anzahl_Real.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Anzahl_Real.ColumnCount = 1
        Me.tlp_Anzahl_Real.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_Anzahl_Real.Controls.Add(Me.grp_Anzahl_Real_Begruendung, 0, 1)
        Me.tlp_Anzahl_Real.Controls.Add(Me.grp_Anzahl_Real, 0, 0)
        Me.tlp_Anzahl_Real.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Anzahl_Real.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Anzahl_Real.Name = "tlp_Anzahl_Real"
        Me.tlp_Anzahl_Real.RowCount = 2
        Me.tlp_Anzahl_Real.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlp_Anzahl_Real.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlp_Anzahl_Real.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Anzahl_Real.TabIndex = 8
        '
        'grp_Anzahl_Real_Begruendung
        '
        Me.grp_Anzahl_Real_Begruendung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grp_Anzahl_Real_Begruendung.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Anzahl_Real_Begruendung.HeaderVisibleSecondary = False
        Me.grp_Anzahl_Real_Begruendung.Location = New System.Drawing.Point(3, 255)
        Me.grp_Anzahl_Real_Begruendung.Name = "grp_Anzahl_Real_Begruendung"
        '
        'grp_Anzahl_Real_Begruendung.Panel
        '
        Me.grp_Anzahl_Real_Begruendung.Panel.Controls.Add(Me.txtAnzahlRealBegruendung)
        Me.grp_Anzahl_Real_Begruendung.Size = New System.Drawing.Size(607, 163)
        Me.grp_Anzahl_Real_Begruendung.TabIndex = 6
        Me.grp_Anzahl_Real_Begruendung.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Anzahl_Real_Begruendung.ValuesPrimary.Image = Nothing
        '
        'txtAnzahlRealBegruendung
        '
        Me.txtAnzahlRealBegruendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahlRealBegruendung.Location = New System.Drawing.Point(0, 0)
        Me.txtAnzahlRealBegruendung.Multiline = True
        Me.txtAnzahlRealBegruendung.Name = "txtAnzahlRealBegruendung"
        Me.txtAnzahlRealBegruendung.Size = New System.Drawing.Size(605, 140)
        Me.txtAnzahlRealBegruendung.TabIndex = 0
        '
        'grp_Anzahl_Real
        '
        Me.grp_Anzahl_Real.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grp_Anzahl_Real.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Anzahl_Real.HeaderVisibleSecondary = False
        Me.grp_Anzahl_Real.Location = New System.Drawing.Point(3, 3)
        Me.grp_Anzahl_Real.Name = "grp_Anzahl_Real"
        '
        'grp_Anzahl_Real.Panel
        '
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.chkAnzahlRealNoValues)
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.txtAnzahlRealAndere)
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.txtAnzahlRealRastplaetze)
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.txtAnzahlRealBrutstaetten)
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.txtAnzahlRealNester)
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.txtAnzahlRealEier)
        Me.grp_Anzahl_Real.Panel.Controls.Add(Me.txtAnzahlRealIndividuen)
        Me.grp_Anzahl_Real.Size = New System.Drawing.Size(607, 246)
        Me.grp_Anzahl_Real.TabIndex = 3
        Me.grp_Anzahl_Real.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Anzahl_Real.ValuesPrimary.Image = Nothing
        '
        'chkAnzahlRealNoValues
        '
        Me.chkAnzahlRealNoValues.Location = New System.Drawing.Point(19, 182)
        Me.chkAnzahlRealNoValues.Name = "chkAnzahlRealNoValues"
        Me.chkAnzahlRealNoValues.Size = New System.Drawing.Size(181, 20)
        Me.chkAnzahlRealNoValues.TabIndex = 6
        Me.chkAnzahlRealNoValues.Values.Text = "keine Zahlenangabe möglich"
        '
        'txtAnzahlRealAndere
        '
        Me.txtAnzahlRealAndere.AccessibleName = "Andere (Einheit)"
        Me.txtAnzahlRealAndere.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlRealAndere.AllowedChars = ""
        Me.txtAnzahlRealAndere.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlRealAndere.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlRealAndere.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlRealAndere.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlRealAndere.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlRealAndere.ButtonImageUser = Nothing
        Me.txtAnzahlRealAndere.ButtonTabStop = False
        Me.txtAnzahlRealAndere.ButtonToolTip = ""
        Me.txtAnzahlRealAndere.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlRealAndere.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlRealAndere.ContextMenuInt = Nothing
        Me.txtAnzahlRealAndere.DisplayMember = ""
        Me.txtAnzahlRealAndere.DisplayText = ""
        Me.txtAnzahlRealAndere.DropDownWidth = 80
        Me.txtAnzahlRealAndere.EingabeToolTip = ""
        Me.txtAnzahlRealAndere.Einheit = "Label1"
        Me.txtAnzahlRealAndere.EinheitWidth = 30
        Me.txtAnzahlRealAndere.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlRealAndere.FileDialog_FilterIndex = 1
        Me.txtAnzahlRealAndere.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlRealAndere.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlRealAndere.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlRealAndere.IsButtonEnabled = True
        Me.txtAnzahlRealAndere.IsButtonVisible = False
        Me.txtAnzahlRealAndere.IsCheckForDistinctValues = True
        Me.txtAnzahlRealAndere.IsCheckForListItems = False
        Me.txtAnzahlRealAndere.IsDisableEvents = False
        Me.txtAnzahlRealAndere.IsEinheitVisible = False
        Me.txtAnzahlRealAndere.IsLabelBold = False
        Me.txtAnzahlRealAndere.IsLabelVisible = True
        Me.txtAnzahlRealAndere.IsMultiLine = False
        Me.txtAnzahlRealAndere.IsReadOnly = False
        Me.txtAnzahlRealAndere.IsShowActiveBackColor = False
        Me.txtAnzahlRealAndere.IsShowReadOnlyBackColor = True
        Me.txtAnzahlRealAndere.IsSorted = True
        Me.txtAnzahlRealAndere.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlRealAndere.Label = "Andere (Einheit)"
        Me.txtAnzahlRealAndere.LabelWidth = 170
        Me.txtAnzahlRealAndere.Location = New System.Drawing.Point(12, 151)
        Me.txtAnzahlRealAndere.MaxLength = 32767
        Me.txtAnzahlRealAndere.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlRealAndere.Name = "txtAnzahlRealAndere"
        Me.txtAnzahlRealAndere.OLEDBConnection = Nothing
        Me.txtAnzahlRealAndere.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlRealAndere.SelectOnFocus = True
        Me.txtAnzahlRealAndere.SelectSQL = ""
        Me.txtAnzahlRealAndere.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlRealAndere.TabIndex = 5
        Me.txtAnzahlRealAndere.TagExt = Nothing
        Me.txtAnzahlRealAndere.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealAndere.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlRealAndere.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealAndere.TextBorderColor = Nothing
        Me.txtAnzahlRealAndere.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlRealAndere.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlRealAndere.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlRealAndere.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlRealAndere.Value = ""
        Me.txtAnzahlRealAndere.ValueMember = ""
        '
        'txtAnzahlRealRastplaetze
        '
        Me.txtAnzahlRealRastplaetze.AccessibleName = "Rastplätze"
        Me.txtAnzahlRealRastplaetze.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlRealRastplaetze.AllowedChars = "0123456789"
        Me.txtAnzahlRealRastplaetze.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlRealRastplaetze.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlRealRastplaetze.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlRealRastplaetze.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlRealRastplaetze.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlRealRastplaetze.ButtonImageUser = Nothing
        Me.txtAnzahlRealRastplaetze.ButtonTabStop = False
        Me.txtAnzahlRealRastplaetze.ButtonToolTip = ""
        Me.txtAnzahlRealRastplaetze.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlRealRastplaetze.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlRealRastplaetze.ContextMenuInt = Nothing
        Me.txtAnzahlRealRastplaetze.DisplayMember = ""
        Me.txtAnzahlRealRastplaetze.DisplayText = ""
        Me.txtAnzahlRealRastplaetze.DropDownWidth = 80
        Me.txtAnzahlRealRastplaetze.EingabeToolTip = ""
        Me.txtAnzahlRealRastplaetze.Einheit = "Label1"
        Me.txtAnzahlRealRastplaetze.EinheitWidth = 30
        Me.txtAnzahlRealRastplaetze.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlRealRastplaetze.FileDialog_FilterIndex = 1
        Me.txtAnzahlRealRastplaetze.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlRealRastplaetze.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlRealRastplaetze.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlRealRastplaetze.IsButtonEnabled = True
        Me.txtAnzahlRealRastplaetze.IsButtonVisible = False
        Me.txtAnzahlRealRastplaetze.IsCheckForDistinctValues = True
        Me.txtAnzahlRealRastplaetze.IsCheckForListItems = False
        Me.txtAnzahlRealRastplaetze.IsDisableEvents = False
        Me.txtAnzahlRealRastplaetze.IsEinheitVisible = False
        Me.txtAnzahlRealRastplaetze.IsLabelBold = False
        Me.txtAnzahlRealRastplaetze.IsLabelVisible = True
        Me.txtAnzahlRealRastplaetze.IsMultiLine = False
        Me.txtAnzahlRealRastplaetze.IsReadOnly = False
        Me.txtAnzahlRealRastplaetze.IsShowActiveBackColor = False
        Me.txtAnzahlRealRastplaetze.IsShowReadOnlyBackColor = True
        Me.txtAnzahlRealRastplaetze.IsSorted = True
        Me.txtAnzahlRealRastplaetze.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlRealRastplaetze.Label = "Rastplätze"
        Me.txtAnzahlRealRastplaetze.LabelWidth = 170
        Me.txtAnzahlRealRastplaetze.Location = New System.Drawing.Point(12, 124)
        Me.txtAnzahlRealRastplaetze.MaxLength = 10
        Me.txtAnzahlRealRastplaetze.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlRealRastplaetze.Name = "txtAnzahlRealRastplaetze"
        Me.txtAnzahlRealRastplaetze.OLEDBConnection = Nothing
        Me.txtAnzahlRealRastplaetze.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlRealRastplaetze.SelectOnFocus = True
        Me.txtAnzahlRealRastplaetze.SelectSQL = ""
        Me.txtAnzahlRealRastplaetze.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlRealRastplaetze.TabIndex = 4
        Me.txtAnzahlRealRastplaetze.TagExt = Nothing
        Me.txtAnzahlRealRastplaetze.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealRastplaetze.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlRealRastplaetze.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealRastplaetze.TextBorderColor = Nothing
        Me.txtAnzahlRealRastplaetze.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlRealRastplaetze.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlRealRastplaetze.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlRealRastplaetze.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlRealRastplaetze.Value = ""
        Me.txtAnzahlRealRastplaetze.ValueMember = ""
        '
        'txtAnzahlRealBrutstaetten
        '
        Me.txtAnzahlRealBrutstaetten.AccessibleName = "Brutstätten"
        Me.txtAnzahlRealBrutstaetten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlRealBrutstaetten.AllowedChars = "0123456789"
        Me.txtAnzahlRealBrutstaetten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlRealBrutstaetten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlRealBrutstaetten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlRealBrutstaetten.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlRealBrutstaetten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlRealBrutstaetten.ButtonImageUser = Nothing
        Me.txtAnzahlRealBrutstaetten.ButtonTabStop = False
        Me.txtAnzahlRealBrutstaetten.ButtonToolTip = ""
        Me.txtAnzahlRealBrutstaetten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlRealBrutstaetten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlRealBrutstaetten.ContextMenuInt = Nothing
        Me.txtAnzahlRealBrutstaetten.DisplayMember = ""
        Me.txtAnzahlRealBrutstaetten.DisplayText = ""
        Me.txtAnzahlRealBrutstaetten.DropDownWidth = 80
        Me.txtAnzahlRealBrutstaetten.EingabeToolTip = ""
        Me.txtAnzahlRealBrutstaetten.Einheit = "Label1"
        Me.txtAnzahlRealBrutstaetten.EinheitWidth = 30
        Me.txtAnzahlRealBrutstaetten.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlRealBrutstaetten.FileDialog_FilterIndex = 1
        Me.txtAnzahlRealBrutstaetten.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlRealBrutstaetten.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlRealBrutstaetten.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlRealBrutstaetten.IsButtonEnabled = True
        Me.txtAnzahlRealBrutstaetten.IsButtonVisible = False
        Me.txtAnzahlRealBrutstaetten.IsCheckForDistinctValues = True
        Me.txtAnzahlRealBrutstaetten.IsCheckForListItems = False
        Me.txtAnzahlRealBrutstaetten.IsDisableEvents = False
        Me.txtAnzahlRealBrutstaetten.IsEinheitVisible = False
        Me.txtAnzahlRealBrutstaetten.IsLabelBold = False
        Me.txtAnzahlRealBrutstaetten.IsLabelVisible = True
        Me.txtAnzahlRealBrutstaetten.IsMultiLine = False
        Me.txtAnzahlRealBrutstaetten.IsReadOnly = False
        Me.txtAnzahlRealBrutstaetten.IsShowActiveBackColor = False
        Me.txtAnzahlRealBrutstaetten.IsShowReadOnlyBackColor = True
        Me.txtAnzahlRealBrutstaetten.IsSorted = True
        Me.txtAnzahlRealBrutstaetten.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlRealBrutstaetten.Label = "Brutstätten"
        Me.txtAnzahlRealBrutstaetten.LabelWidth = 170
        Me.txtAnzahlRealBrutstaetten.Location = New System.Drawing.Point(12, 97)
        Me.txtAnzahlRealBrutstaetten.MaxLength = 10
        Me.txtAnzahlRealBrutstaetten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlRealBrutstaetten.Name = "txtAnzahlRealBrutstaetten"
        Me.txtAnzahlRealBrutstaetten.OLEDBConnection = Nothing
        Me.txtAnzahlRealBrutstaetten.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlRealBrutstaetten.SelectOnFocus = True
        Me.txtAnzahlRealBrutstaetten.SelectSQL = ""
        Me.txtAnzahlRealBrutstaetten.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlRealBrutstaetten.TabIndex = 3
        Me.txtAnzahlRealBrutstaetten.TagExt = Nothing
        Me.txtAnzahlRealBrutstaetten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealBrutstaetten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlRealBrutstaetten.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealBrutstaetten.TextBorderColor = Nothing
        Me.txtAnzahlRealBrutstaetten.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlRealBrutstaetten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlRealBrutstaetten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlRealBrutstaetten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlRealBrutstaetten.Value = ""
        Me.txtAnzahlRealBrutstaetten.ValueMember = ""
        '
        'txtAnzahlRealNester
        '
        Me.txtAnzahlRealNester.AccessibleName = "Nester"
        Me.txtAnzahlRealNester.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlRealNester.AllowedChars = "0123456789"
        Me.txtAnzahlRealNester.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlRealNester.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlRealNester.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlRealNester.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlRealNester.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlRealNester.ButtonImageUser = Nothing
        Me.txtAnzahlRealNester.ButtonTabStop = False
        Me.txtAnzahlRealNester.ButtonToolTip = ""
        Me.txtAnzahlRealNester.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlRealNester.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlRealNester.ContextMenuInt = Nothing
        Me.txtAnzahlRealNester.DisplayMember = ""
        Me.txtAnzahlRealNester.DisplayText = ""
        Me.txtAnzahlRealNester.DropDownWidth = 80
        Me.txtAnzahlRealNester.EingabeToolTip = ""
        Me.txtAnzahlRealNester.Einheit = "Label1"
        Me.txtAnzahlRealNester.EinheitWidth = 30
        Me.txtAnzahlRealNester.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlRealNester.FileDialog_FilterIndex = 1
        Me.txtAnzahlRealNester.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlRealNester.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlRealNester.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlRealNester.IsButtonEnabled = True
        Me.txtAnzahlRealNester.IsButtonVisible = False
        Me.txtAnzahlRealNester.IsCheckForDistinctValues = True
        Me.txtAnzahlRealNester.IsCheckForListItems = False
        Me.txtAnzahlRealNester.IsDisableEvents = False
        Me.txtAnzahlRealNester.IsEinheitVisible = False
        Me.txtAnzahlRealNester.IsLabelBold = False
        Me.txtAnzahlRealNester.IsLabelVisible = True
        Me.txtAnzahlRealNester.IsMultiLine = False
        Me.txtAnzahlRealNester.IsReadOnly = False
        Me.txtAnzahlRealNester.IsShowActiveBackColor = False
        Me.txtAnzahlRealNester.IsShowReadOnlyBackColor = True
        Me.txtAnzahlRealNester.IsSorted = True
        Me.txtAnzahlRealNester.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlRealNester.Label = "Nester"
        Me.txtAnzahlRealNester.LabelWidth = 170
        Me.txtAnzahlRealNester.Location = New System.Drawing.Point(12, 70)
        Me.txtAnzahlRealNester.MaxLength = 32767
        Me.txtAnzahlRealNester.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlRealNester.Name = "txtAnzahlRealNester"
        Me.txtAnzahlRealNester.OLEDBConnection = Nothing
        Me.txtAnzahlRealNester.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlRealNester.SelectOnFocus = True
        Me.txtAnzahlRealNester.SelectSQL = ""
        Me.txtAnzahlRealNester.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlRealNester.TabIndex = 2
        Me.txtAnzahlRealNester.TagExt = Nothing
        Me.txtAnzahlRealNester.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealNester.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlRealNester.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealNester.TextBorderColor = Nothing
        Me.txtAnzahlRealNester.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlRealNester.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlRealNester.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlRealNester.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlRealNester.Value = ""
        Me.txtAnzahlRealNester.ValueMember = ""
        '
        'txtAnzahlRealEier
        '
        Me.txtAnzahlRealEier.AccessibleName = "Eier"
        Me.txtAnzahlRealEier.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlRealEier.AllowedChars = "0123456789"
        Me.txtAnzahlRealEier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlRealEier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlRealEier.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlRealEier.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlRealEier.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlRealEier.ButtonImageUser = Nothing
        Me.txtAnzahlRealEier.ButtonTabStop = False
        Me.txtAnzahlRealEier.ButtonToolTip = ""
        Me.txtAnzahlRealEier.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlRealEier.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlRealEier.ContextMenuInt = Nothing
        Me.txtAnzahlRealEier.DisplayMember = ""
        Me.txtAnzahlRealEier.DisplayText = ""
        Me.txtAnzahlRealEier.DropDownWidth = 80
        Me.txtAnzahlRealEier.EingabeToolTip = ""
        Me.txtAnzahlRealEier.Einheit = "Label1"
        Me.txtAnzahlRealEier.EinheitWidth = 30
        Me.txtAnzahlRealEier.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlRealEier.FileDialog_FilterIndex = 1
        Me.txtAnzahlRealEier.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlRealEier.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlRealEier.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlRealEier.IsButtonEnabled = True
        Me.txtAnzahlRealEier.IsButtonVisible = False
        Me.txtAnzahlRealEier.IsCheckForDistinctValues = True
        Me.txtAnzahlRealEier.IsCheckForListItems = False
        Me.txtAnzahlRealEier.IsDisableEvents = False
        Me.txtAnzahlRealEier.IsEinheitVisible = False
        Me.txtAnzahlRealEier.IsLabelBold = False
        Me.txtAnzahlRealEier.IsLabelVisible = True
        Me.txtAnzahlRealEier.IsMultiLine = False
        Me.txtAnzahlRealEier.IsReadOnly = False
        Me.txtAnzahlRealEier.IsShowActiveBackColor = False
        Me.txtAnzahlRealEier.IsShowReadOnlyBackColor = True
        Me.txtAnzahlRealEier.IsSorted = True
        Me.txtAnzahlRealEier.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlRealEier.Label = "Eier"
        Me.txtAnzahlRealEier.LabelWidth = 170
        Me.txtAnzahlRealEier.Location = New System.Drawing.Point(12, 43)
        Me.txtAnzahlRealEier.MaxLength = 32767
        Me.txtAnzahlRealEier.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlRealEier.Name = "txtAnzahlRealEier"
        Me.txtAnzahlRealEier.OLEDBConnection = Nothing
        Me.txtAnzahlRealEier.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlRealEier.SelectOnFocus = True
        Me.txtAnzahlRealEier.SelectSQL = ""
        Me.txtAnzahlRealEier.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlRealEier.TabIndex = 1
        Me.txtAnzahlRealEier.TagExt = Nothing
        Me.txtAnzahlRealEier.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealEier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlRealEier.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealEier.TextBorderColor = Nothing
        Me.txtAnzahlRealEier.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlRealEier.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlRealEier.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlRealEier.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlRealEier.Value = ""
        Me.txtAnzahlRealEier.ValueMember = ""
        '
        'txtAnzahlRealIndividuen
        '
        Me.txtAnzahlRealIndividuen.AccessibleName = "Individuen"
        Me.txtAnzahlRealIndividuen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlRealIndividuen.AllowedChars = "0123456789"
        Me.txtAnzahlRealIndividuen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlRealIndividuen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlRealIndividuen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlRealIndividuen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlRealIndividuen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlRealIndividuen.ButtonImageUser = Nothing
        Me.txtAnzahlRealIndividuen.ButtonTabStop = False
        Me.txtAnzahlRealIndividuen.ButtonToolTip = ""
        Me.txtAnzahlRealIndividuen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlRealIndividuen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlRealIndividuen.ContextMenuInt = Nothing
        Me.txtAnzahlRealIndividuen.DisplayMember = ""
        Me.txtAnzahlRealIndividuen.DisplayText = ""
        Me.txtAnzahlRealIndividuen.DropDownWidth = 80
        Me.txtAnzahlRealIndividuen.EingabeToolTip = ""
        Me.txtAnzahlRealIndividuen.Einheit = "Label1"
        Me.txtAnzahlRealIndividuen.EinheitWidth = 30
        Me.txtAnzahlRealIndividuen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlRealIndividuen.FileDialog_FilterIndex = 1
        Me.txtAnzahlRealIndividuen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlRealIndividuen.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlRealIndividuen.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlRealIndividuen.IsButtonEnabled = True
        Me.txtAnzahlRealIndividuen.IsButtonVisible = False
        Me.txtAnzahlRealIndividuen.IsCheckForDistinctValues = True
        Me.txtAnzahlRealIndividuen.IsCheckForListItems = False
        Me.txtAnzahlRealIndividuen.IsDisableEvents = False
        Me.txtAnzahlRealIndividuen.IsEinheitVisible = False
        Me.txtAnzahlRealIndividuen.IsLabelBold = False
        Me.txtAnzahlRealIndividuen.IsLabelVisible = True
        Me.txtAnzahlRealIndividuen.IsMultiLine = False
        Me.txtAnzahlRealIndividuen.IsReadOnly = False
        Me.txtAnzahlRealIndividuen.IsShowActiveBackColor = False
        Me.txtAnzahlRealIndividuen.IsShowReadOnlyBackColor = True
        Me.txtAnzahlRealIndividuen.IsSorted = True
        Me.txtAnzahlRealIndividuen.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlRealIndividuen.Label = "Individuen"
        Me.txtAnzahlRealIndividuen.LabelWidth = 170
        Me.txtAnzahlRealIndividuen.Location = New System.Drawing.Point(12, 16)
        Me.txtAnzahlRealIndividuen.MaxLength = 32767
        Me.txtAnzahlRealIndividuen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlRealIndividuen.Name = "txtAnzahlRealIndividuen"
        Me.txtAnzahlRealIndividuen.OLEDBConnection = Nothing
        Me.txtAnzahlRealIndividuen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlRealIndividuen.SelectOnFocus = True
        Me.txtAnzahlRealIndividuen.SelectSQL = ""
        Me.txtAnzahlRealIndividuen.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlRealIndividuen.TabIndex = 0
        Me.txtAnzahlRealIndividuen.TagExt = Nothing
        Me.txtAnzahlRealIndividuen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealIndividuen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlRealIndividuen.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlRealIndividuen.TextBorderColor = Nothing
        Me.txtAnzahlRealIndividuen.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlRealIndividuen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlRealIndividuen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlRealIndividuen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlRealIndividuen.Value = ""
        Me.txtAnzahlRealIndividuen.ValueMember = ""
        '
        'Page_Checks
        '
        Me.Page_Checks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Checks.CancelOverFinish = False
        Me.Page_Checks.Controls.Add(Me.pan_Checks)
        Me.Page_Checks.FinishEnabled = False
        Me.Page_Checks.HelpVisible = False
        Me.Page_Checks.Location = New System.Drawing.Point(0, 0)
        Me.Page_Checks.Name = "Page_Checks"
        Me.Page_Checks.Size = New System.Drawing.Size(631, 424)
        Me.Page_Checks.TabIndex = 3
        '
        'pan_Checks
        '
        Me.pan_Checks.Controls.Add(Me.grp_Checks)
        Me.pan_Checks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Checks.Location = New System.Drawing.Point(0, 0)
        Me.pan_Checks.Name = "pan_Checks"
        Me.pan_Checks.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.pan_Checks.Size = New System.Drawing.Size(631, 424)
        Me.pan_Checks.TabIndex = 6
        '
        'grp_Checks
        '
        Me.grp_Checks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grp_Checks.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Checks.HeaderVisibleSecondary = False
        Me.grp_Checks.Location = New System.Drawing.Point(12, 5)
        Me.grp_Checks.Name = "grp_Checks"
        '
        'grp_Checks.Panel
        '
        Me.grp_Checks.Panel.Controls.Add(Me.tlp_Checks)
        Me.grp_Checks.Size = New System.Drawing.Size(607, 415)
        Me.grp_Checks.TabIndex = 6
        Me.grp_Checks.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Checks.ValuesPrimary.Image = Nothing
        '
        'tlp_Checks
        '
        Me.tlp_Checks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tlp_Checks.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Checks.ColumnCount = 2
        Me.tlp_Checks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Checks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Checks.Controls.Add(Me.lblAlternativen, 0, 4)
        Me.tlp_Checks.Controls.Add(Me.lblAlternative, 0, 3)
        Me.tlp_Checks.Controls.Add(Me.chkKeineAlternative, 1, 3)
        Me.tlp_Checks.Controls.Add(Me.chkVSRL, 1, 1)
        Me.tlp_Checks.Controls.Add(Me.txtAlternativen, 1, 4)
        Me.tlp_Checks.Controls.Add(Me.lblBernerAbkommen, 0, 0)
        Me.tlp_Checks.Controls.Add(Me.lblVSRL, 0, 1)
        Me.tlp_Checks.Controls.Add(Me.txtNichtSchaedlich, 1, 2)
        Me.tlp_Checks.Controls.Add(Me.lblNichtSchaedlich, 0, 2)
        Me.tlp_Checks.Controls.Add(Me.chkBernerAbkommen, 1, 0)
        Me.tlp_Checks.Location = New System.Drawing.Point(3, 3)
        Me.tlp_Checks.Name = "tlp_Checks"
        Me.tlp_Checks.RowCount = 5
        Me.tlp_Checks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlp_Checks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlp_Checks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlp_Checks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlp_Checks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlp_Checks.Size = New System.Drawing.Size(599, 386)
        Me.tlp_Checks.TabIndex = 4
        '
        'lblAlternativen
        '
        Me.lblAlternativen.Location = New System.Drawing.Point(3, 311)
        Me.lblAlternativen.Name = "lblAlternativen"
        Me.lblAlternativen.Size = New System.Drawing.Size(216, 36)
        Me.lblAlternativen.TabIndex = 9
        Me.lblAlternativen.Values.Text = "Geben Sie gegebenenfalls verworfene " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alternativlösungen an."
        '
        'lblAlternative
        '
        Me.lblAlternative.Location = New System.Drawing.Point(3, 234)
        Me.lblAlternative.Name = "lblAlternative"
        Me.lblAlternative.Size = New System.Drawing.Size(200, 36)
        Me.lblAlternative.TabIndex = 8
        Me.lblAlternative.Values.Text = "Es wird bestätigt, dass es keine " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zufriedenstellende Alternative gibt."
        '
        'chkKeineAlternative
        '
        Me.chkKeineAlternative.Location = New System.Drawing.Point(302, 234)
        Me.chkKeineAlternative.Name = "chkKeineAlternative"
        Me.chkKeineAlternative.Size = New System.Drawing.Size(19, 13)
        Me.chkKeineAlternative.TabIndex = 7
        Me.chkKeineAlternative.Values.Text = ""
        '
        'chkVSRL
        '
        Me.chkVSRL.Location = New System.Drawing.Point(302, 80)
        Me.chkVSRL.Name = "chkVSRL"
        Me.chkVSRL.Size = New System.Drawing.Size(19, 13)
        Me.chkVSRL.TabIndex = 6
        Me.chkVSRL.Values.Text = ""
        '
        'txtAlternativen
        '
        Me.txtAlternativen.AccessibleName = "Anwendung erfolgt selektiv"
        Me.txtAlternativen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAlternativen.AllowedChars = ""
        Me.txtAlternativen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlternativen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAlternativen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAlternativen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAlternativen.ButtonImageUser = Nothing
        Me.txtAlternativen.ButtonTabStop = False
        Me.txtAlternativen.ButtonToolTip = ""
        Me.txtAlternativen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlternativen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAlternativen.ContextMenuInt = Nothing
        Me.txtAlternativen.DisplayMember = ""
        Me.txtAlternativen.DisplayText = ""
        Me.txtAlternativen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlternativen.DropDownWidth = 80
        Me.txtAlternativen.EingabeToolTip = ""
        Me.txtAlternativen.Einheit = "Label1"
        Me.txtAlternativen.EinheitWidth = 30
        Me.txtAlternativen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAlternativen.FileDialog_FilterIndex = 1
        Me.txtAlternativen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAlternativen.FileDialog_ShowNewFolderButton = True
        Me.txtAlternativen.ForeColor = System.Drawing.Color.Coral
        Me.txtAlternativen.IsButtonEnabled = True
        Me.txtAlternativen.IsButtonVisible = False
        Me.txtAlternativen.IsCheckForDistinctValues = True
        Me.txtAlternativen.IsCheckForListItems = False
        Me.txtAlternativen.IsDisableEvents = False
        Me.txtAlternativen.IsEinheitVisible = False
        Me.txtAlternativen.IsLabelBold = False
        Me.txtAlternativen.IsLabelVisible = False
        Me.txtAlternativen.IsMultiLine = True
        Me.txtAlternativen.IsReadOnly = False
        Me.txtAlternativen.IsShowActiveBackColor = False
        Me.txtAlternativen.IsShowReadOnlyBackColor = True
        Me.txtAlternativen.IsSorted = True
        Me.txtAlternativen.IsUseAdjustWidthComboBox = True
        Me.txtAlternativen.Label = "Anwendung erfolgt selektiv"
        Me.txtAlternativen.LabelWidth = 190
        Me.txtAlternativen.Location = New System.Drawing.Point(302, 311)
        Me.txtAlternativen.MaxLength = 32767
        Me.txtAlternativen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlternativen.Name = "txtAlternativen"
        Me.txtAlternativen.OLEDBConnection = Nothing
        Me.txtAlternativen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAlternativen.SelectOnFocus = True
        Me.txtAlternativen.SelectSQL = ""
        Me.txtAlternativen.Size = New System.Drawing.Size(294, 72)
        Me.txtAlternativen.TabIndex = 4
        Me.txtAlternativen.TagExt = Nothing
        Me.txtAlternativen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlternativen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlternativen.TextBackColor = System.Drawing.Color.White
        Me.txtAlternativen.TextBorderColor = Nothing
        Me.txtAlternativen.TextColor = System.Drawing.Color.Black
        Me.txtAlternativen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAlternativen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAlternativen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAlternativen.Value = ""
        Me.txtAlternativen.ValueMember = ""
        '
        'lblBernerAbkommen
        '
        Me.lblBernerAbkommen.Location = New System.Drawing.Point(3, 3)
        Me.lblBernerAbkommen.Name = "lblBernerAbkommen"
        Me.lblBernerAbkommen.Size = New System.Drawing.Size(279, 68)
        Me.lblBernerAbkommen.TabIndex = 3
        Me.lblBernerAbkommen.Values.Text = "Es wird bestätigt, dass alle Maßnahmen ergriffen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "wurden, um sicherzustellen, dass die Abweichung " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "den rec" &
    "htlichen Anforderungen des Berner " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Übereinkommens in allen Punkten entspricht."
        '
        'lblVSRL
        '
        Me.lblVSRL.Location = New System.Drawing.Point(3, 80)
        Me.lblVSRL.Name = "lblVSRL"
        Me.lblVSRL.Size = New System.Drawing.Size(279, 68)
        Me.lblVSRL.TabIndex = 1
        Me.lblVSRL.Values.Text = "Es wird bestätigt, dass alle Maßnahmen ergriffen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "wurden, um sicherzustellen, dass die Abweichung " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "den rec" &
    "htlichen Anforderungen der EU V-RL " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in allen Punkten entspricht."
        '
        'txtNichtSchaedlich
        '
        Me.txtNichtSchaedlich.AccessibleName = "für geringe, begrenzte Anzahl"
        Me.txtNichtSchaedlich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtNichtSchaedlich.AllowedChars = ""
        Me.txtNichtSchaedlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNichtSchaedlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNichtSchaedlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNichtSchaedlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNichtSchaedlich.ButtonImageUser = Nothing
        Me.txtNichtSchaedlich.ButtonTabStop = False
        Me.txtNichtSchaedlich.ButtonToolTip = ""
        Me.txtNichtSchaedlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNichtSchaedlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtNichtSchaedlich.ContextMenuInt = Nothing
        Me.txtNichtSchaedlich.DisplayMember = ""
        Me.txtNichtSchaedlich.DisplayText = ""
        Me.txtNichtSchaedlich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNichtSchaedlich.DropDownWidth = 80
        Me.txtNichtSchaedlich.EingabeToolTip = ""
        Me.txtNichtSchaedlich.Einheit = "Label1"
        Me.txtNichtSchaedlich.EinheitWidth = 30
        Me.txtNichtSchaedlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtNichtSchaedlich.FileDialog_FilterIndex = 1
        Me.txtNichtSchaedlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtNichtSchaedlich.FileDialog_ShowNewFolderButton = True
        Me.txtNichtSchaedlich.ForeColor = System.Drawing.Color.Coral
        Me.txtNichtSchaedlich.IsButtonEnabled = True
        Me.txtNichtSchaedlich.IsButtonVisible = False
        Me.txtNichtSchaedlich.IsCheckForDistinctValues = True
        Me.txtNichtSchaedlich.IsCheckForListItems = False
        Me.txtNichtSchaedlich.IsDisableEvents = False
        Me.txtNichtSchaedlich.IsEinheitVisible = False
        Me.txtNichtSchaedlich.IsLabelBold = False
        Me.txtNichtSchaedlich.IsLabelVisible = False
        Me.txtNichtSchaedlich.IsMultiLine = True
        Me.txtNichtSchaedlich.IsReadOnly = False
        Me.txtNichtSchaedlich.IsShowActiveBackColor = False
        Me.txtNichtSchaedlich.IsShowReadOnlyBackColor = True
        Me.txtNichtSchaedlich.IsSorted = True
        Me.txtNichtSchaedlich.IsUseAdjustWidthComboBox = True
        Me.txtNichtSchaedlich.Label = "für geringe, begrenzte Anzahl"
        Me.txtNichtSchaedlich.LabelWidth = 190
        Me.txtNichtSchaedlich.Location = New System.Drawing.Point(302, 157)
        Me.txtNichtSchaedlich.MaxLength = 32767
        Me.txtNichtSchaedlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNichtSchaedlich.Name = "txtNichtSchaedlich"
        Me.txtNichtSchaedlich.OLEDBConnection = Nothing
        Me.txtNichtSchaedlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNichtSchaedlich.SelectOnFocus = True
        Me.txtNichtSchaedlich.SelectSQL = ""
        Me.txtNichtSchaedlich.Size = New System.Drawing.Size(294, 71)
        Me.txtNichtSchaedlich.TabIndex = 2
        Me.txtNichtSchaedlich.TagExt = Nothing
        Me.txtNichtSchaedlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNichtSchaedlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNichtSchaedlich.TextBackColor = System.Drawing.Color.White
        Me.txtNichtSchaedlich.TextBorderColor = Nothing
        Me.txtNichtSchaedlich.TextColor = System.Drawing.Color.Black
        Me.txtNichtSchaedlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNichtSchaedlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNichtSchaedlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNichtSchaedlich.Value = ""
        Me.txtNichtSchaedlich.ValueMember = ""
        '
        'lblNichtSchaedlich
        '
        Me.lblNichtSchaedlich.Location = New System.Drawing.Point(3, 157)
        Me.lblNichtSchaedlich.Name = "lblNichtSchaedlich"
        Me.lblNichtSchaedlich.Size = New System.Drawing.Size(270, 68)
        Me.lblNichtSchaedlich.TabIndex = 2
        Me.lblNichtSchaedlich.Values.Text = "Falls die Population vom Aussterben bedroht ist " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "oder einen ungünstigen Erhaltungszustand " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "aufweist, we" &
    "isen Sie nach, dass die Abweichung " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "für die Population nicht schädlich ist."
        '
        'chkBernerAbkommen
        '
        Me.chkBernerAbkommen.Location = New System.Drawing.Point(302, 3)
        Me.chkBernerAbkommen.Name = "chkBernerAbkommen"
        Me.chkBernerAbkommen.Size = New System.Drawing.Size(19, 13)
        Me.chkBernerAbkommen.TabIndex = 5
        Me.chkBernerAbkommen.Values.Text = ""
        '
        'Page_Bemerkungen
        '
        Me.Page_Bemerkungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Bemerkungen.CancelOverFinish = False
        Me.Page_Bemerkungen.Controls.Add(Me.pan_Bemerkungen)
        Me.Page_Bemerkungen.HelpVisible = False
        Me.Page_Bemerkungen.Location = New System.Drawing.Point(0, 0)
        Me.Page_Bemerkungen.Name = "Page_Bemerkungen"
        Me.Page_Bemerkungen.NextEnabled = False
        Me.Page_Bemerkungen.Size = New System.Drawing.Size(631, 424)
        Me.Page_Bemerkungen.TabIndex = 12
        '
        'pan_Bemerkungen
        '
        Me.pan_Bemerkungen.Controls.Add(Me.tlp_Bemerkungen)
        Me.pan_Bemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Bemerkungen.Location = New System.Drawing.Point(0, 0)
        Me.pan_Bemerkungen.Name = "pan_Bemerkungen"
        Me.pan_Bemerkungen.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Bemerkungen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.pan_Bemerkungen.Size = New System.Drawing.Size(631, 424)
        Me.pan_Bemerkungen.TabIndex = 7
        '
        'tlp_Bemerkungen
        '
        Me.tlp_Bemerkungen.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Bemerkungen.ColumnCount = 1
        Me.tlp_Bemerkungen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_Bemerkungen.Controls.Add(Me.grp_Bemerkungen, 0, 1)
        Me.tlp_Bemerkungen.Controls.Add(Me.grp_Bemerkungen_Kontrollen, 0, 0)
        Me.tlp_Bemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Bemerkungen.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Bemerkungen.Name = "tlp_Bemerkungen"
        Me.tlp_Bemerkungen.RowCount = 2
        Me.tlp_Bemerkungen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Bemerkungen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Bemerkungen.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Bemerkungen.TabIndex = 8
        '
        'grp_Bemerkungen
        '
        Me.grp_Bemerkungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grp_Bemerkungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Bemerkungen.HeaderVisibleSecondary = False
        Me.grp_Bemerkungen.Location = New System.Drawing.Point(3, 213)
        Me.grp_Bemerkungen.Name = "grp_Bemerkungen"
        '
        'grp_Bemerkungen.Panel
        '
        Me.grp_Bemerkungen.Panel.Controls.Add(Me.txtBemerkungen)
        Me.grp_Bemerkungen.Size = New System.Drawing.Size(607, 205)
        Me.grp_Bemerkungen.TabIndex = 6
        Me.grp_Bemerkungen.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Bemerkungen.ValuesPrimary.Image = Nothing
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBemerkungen.Location = New System.Drawing.Point(0, 0)
        Me.txtBemerkungen.Multiline = True
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.Size = New System.Drawing.Size(605, 182)
        Me.txtBemerkungen.TabIndex = 0
        '
        'grp_Bemerkungen_Kontrollen
        '
        Me.grp_Bemerkungen_Kontrollen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grp_Bemerkungen_Kontrollen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Bemerkungen_Kontrollen.HeaderVisibleSecondary = False
        Me.grp_Bemerkungen_Kontrollen.Location = New System.Drawing.Point(3, 3)
        Me.grp_Bemerkungen_Kontrollen.Name = "grp_Bemerkungen_Kontrollen"
        '
        'grp_Bemerkungen_Kontrollen.Panel
        '
        Me.grp_Bemerkungen_Kontrollen.Panel.Controls.Add(Me.txtKontrollen)
        Me.grp_Bemerkungen_Kontrollen.Size = New System.Drawing.Size(607, 204)
        Me.grp_Bemerkungen_Kontrollen.TabIndex = 3
        Me.grp_Bemerkungen_Kontrollen.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Bemerkungen_Kontrollen.ValuesPrimary.Image = Nothing
        '
        'txtKontrollen
        '
        Me.txtKontrollen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKontrollen.Location = New System.Drawing.Point(0, 0)
        Me.txtKontrollen.Multiline = True
        Me.txtKontrollen.Name = "txtKontrollen"
        Me.txtKontrollen.Size = New System.Drawing.Size(605, 181)
        Me.txtKontrollen.TabIndex = 1
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Image = My.Resources.Resources.add
        Me.ButtonSpecHeaderGroup1.ToolTipTitle = "Art hinzufügen"
        Me.ButtonSpecHeaderGroup1.UniqueName = "300E8C331A4D4EADFE9AC6F84CB19959"
        '
        'frmAssiExportHabidesPlus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 535)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportHabidesPlus"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
