Partial Class frmEditFischkataster

    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()

        '
        'txtMasseKgGesamt
        '
        Me.txtMasseKgGesamt.OLEDBConnection = Nothing
        Me.txtMasseKgGesamt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMasseKgGesamt.SelectOnFocus = True
        Me.txtMasseKgGesamt.SelectSQL = ""
        Me.txtMasseKgGesamt.Size = New System.Drawing.Size(402, 21)
        Me.txtMasseKgGesamt.TabIndex = 1
        Me.txtMasseKgGesamt.TagExt = Nothing
        Me.txtMasseKgGesamt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMasseKgGesamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMasseKgGesamt.TextBackColor = System.Drawing.Color.White
        Me.txtMasseKgGesamt.TextBorderColor = Nothing
        Me.txtMasseKgGesamt.TextColor = System.Drawing.Color.Black
        Me.txtMasseKgGesamt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMasseKgGesamt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMasseKgGesamt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMasseKgGesamt.Value = ""
        Me.txtMasseKgGesamt.ValueMember = ""
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdLock})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(853, 31)
        Me.HeaderMain.TabIndex = 4
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Fangliste"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdLock
        '
        Me.cmdLock.Image = My.Resources.Resources.Empty
        Me.cmdLock.UniqueName = "4953730b04ad42a6b97ece545b0e2128"
        '
        'tlpAnzahl
        '
        Me.tlpAnzahl.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpAnzahl.ColumnCount = 5
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_100, 4, 8)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_70_80, 4, 5)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_60_70, 4, 4)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_90_100, 4, 7)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_80_90, 4, 6)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_45_50, 4, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_40_45, 4, 0)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_55_60, 4, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_50_55, 4, 2)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_37, 3, 6)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_36, 3, 5)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_40, 3, 9)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_38, 3, 7)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_39, 3, 8)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_34, 3, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_35, 3, 4)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_31, 3, 0)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_33, 3, 2)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_32, 3, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_29, 2, 8)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_30, 2, 9)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_26, 2, 5)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_27, 2, 6)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_25, 2, 4)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_28, 2, 7)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_21, 2, 0)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_24, 2, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_23, 2, 2)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_22, 2, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_19, 1, 8)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_20, 1, 9)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_15, 1, 4)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_16, 1, 5)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_18, 1, 7)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_17, 1, 6)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_13, 1, 2)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_11, 1, 0)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_12, 1, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_14, 1, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_10, 0, 9)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_05, 0, 4)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_06, 0, 5)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_09, 0, 8)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_08, 0, 7)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_07, 0, 6)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_04, 0, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_03, 0, 2)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_02, 0, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl_01, 0, 0)
        Me.tlpAnzahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAnzahl.Location = New System.Drawing.Point(0, 24)
        Me.tlpAnzahl.Name = "tlpAnzahl"
        Me.tlpAnzahl.Padding = New System.Windows.Forms.Padding(5)
        Me.tlpAnzahl.RowCount = 11
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAnzahl.Size = New System.Drawing.Size(853, 250)
        Me.tlpAnzahl.TabIndex = 2
        '
        'txtAnzahl_100
        '
        Me.txtAnzahl_100.AccessibleName = "> 100 cm"
        Me.txtAnzahl_100.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_100.AllowedChars = "0123456789"
        Me.txtAnzahl_100.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_100.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_100.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_100.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_100.ButtonImageUser = Nothing
        Me.txtAnzahl_100.ButtonTabStop = False
        Me.txtAnzahl_100.ButtonToolTip = ""
        Me.txtAnzahl_100.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_100.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_100.ContextMenuInt = Nothing
        Me.txtAnzahl_100.DisplayMember = ""
        Me.txtAnzahl_100.DisplayText = ""
        Me.txtAnzahl_100.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_100.DropDownWidth = 80
        Me.txtAnzahl_100.EingabeToolTip = ""
        Me.txtAnzahl_100.Einheit = "Label1"
        Me.txtAnzahl_100.EinheitWidth = 30
        Me.txtAnzahl_100.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_100.FileDialog_FilterIndex = 1
        Me.txtAnzahl_100.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_100.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_100.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_100.IsButtonEnabled = True
        Me.txtAnzahl_100.IsButtonVisible = False
        Me.txtAnzahl_100.IsCheckForDistinctValues = True
        Me.txtAnzahl_100.IsCheckForListItems = False
        Me.txtAnzahl_100.IsDisableEvents = False
        Me.txtAnzahl_100.IsEinheitVisible = False
        Me.txtAnzahl_100.IsLabelBold = False
        Me.txtAnzahl_100.IsLabelVisible = True
        Me.txtAnzahl_100.IsMultiLine = False
        Me.txtAnzahl_100.IsReadOnly = False
        Me.txtAnzahl_100.IsShowActiveBackColor = False
        Me.txtAnzahl_100.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_100.IsSorted = True
        Me.txtAnzahl_100.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_100.Label = "> 100 cm"
        Me.txtAnzahl_100.LabelWidth = 70
        Me.txtAnzahl_100.Location = New System.Drawing.Point(680, 197)
        Me.txtAnzahl_100.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_100.MaxLength = 32767
        Me.txtAnzahl_100.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_100.Name = "txtAnzahl_100"
        Me.txtAnzahl_100.OLEDBConnection = Nothing
        Me.txtAnzahl_100.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_100.SelectOnFocus = True
        Me.txtAnzahl_100.SelectSQL = ""
        Me.txtAnzahl_100.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_100.TabIndex = 49
        Me.txtAnzahl_100.TagExt = Nothing
        Me.txtAnzahl_100.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_100.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_100.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_100.TextBorderColor = Nothing
        Me.txtAnzahl_100.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_100.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_100.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_100.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_100.Value = ""
        Me.txtAnzahl_100.ValueMember = ""
        '
        'txtAnzahl_70_80
        '
        Me.txtAnzahl_70_80.AccessibleName = "71-80 cm"
        Me.txtAnzahl_70_80.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_70_80.AllowedChars = "0123456789"
        Me.txtAnzahl_70_80.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_70_80.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_70_80.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_70_80.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_70_80.ButtonImageUser = Nothing
        Me.txtAnzahl_70_80.ButtonTabStop = False
        Me.txtAnzahl_70_80.ButtonToolTip = ""
        Me.txtAnzahl_70_80.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_70_80.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_70_80.ContextMenuInt = Nothing
        Me.txtAnzahl_70_80.DisplayMember = ""
        Me.txtAnzahl_70_80.DisplayText = ""
        Me.txtAnzahl_70_80.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_70_80.DropDownWidth = 80
        Me.txtAnzahl_70_80.EingabeToolTip = ""
        Me.txtAnzahl_70_80.Einheit = "Label1"
        Me.txtAnzahl_70_80.EinheitWidth = 30
        Me.txtAnzahl_70_80.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_70_80.FileDialog_FilterIndex = 1
        Me.txtAnzahl_70_80.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_70_80.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_70_80.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_70_80.IsButtonEnabled = True
        Me.txtAnzahl_70_80.IsButtonVisible = False
        Me.txtAnzahl_70_80.IsCheckForDistinctValues = True
        Me.txtAnzahl_70_80.IsCheckForListItems = False
        Me.txtAnzahl_70_80.IsDisableEvents = False
        Me.txtAnzahl_70_80.IsEinheitVisible = False
        Me.txtAnzahl_70_80.IsLabelBold = False
        Me.txtAnzahl_70_80.IsLabelVisible = True
        Me.txtAnzahl_70_80.IsMultiLine = False
        Me.txtAnzahl_70_80.IsReadOnly = False
        Me.txtAnzahl_70_80.IsShowActiveBackColor = False
        Me.txtAnzahl_70_80.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_70_80.IsSorted = True
        Me.txtAnzahl_70_80.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_70_80.Label = "71-80 cm"
        Me.txtAnzahl_70_80.LabelWidth = 70
        Me.txtAnzahl_70_80.Location = New System.Drawing.Point(680, 125)
        Me.txtAnzahl_70_80.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_70_80.MaxLength = 32767
        Me.txtAnzahl_70_80.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_70_80.Name = "txtAnzahl_70_80"
        Me.txtAnzahl_70_80.OLEDBConnection = Nothing
        Me.txtAnzahl_70_80.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_70_80.SelectOnFocus = True
        Me.txtAnzahl_70_80.SelectSQL = ""
        Me.txtAnzahl_70_80.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_70_80.TabIndex = 46
        Me.txtAnzahl_70_80.TagExt = Nothing
        Me.txtAnzahl_70_80.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_70_80.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_70_80.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_70_80.TextBorderColor = Nothing
        Me.txtAnzahl_70_80.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_70_80.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_70_80.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_70_80.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_70_80.Value = ""
        Me.txtAnzahl_70_80.ValueMember = ""
        '
        'txtAnzahl_60_70
        '
        Me.txtAnzahl_60_70.AccessibleName = "61-70 cm"
        Me.txtAnzahl_60_70.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_60_70.AllowedChars = "0123456789"
        Me.txtAnzahl_60_70.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_60_70.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_60_70.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_60_70.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_60_70.ButtonImageUser = Nothing
        Me.txtAnzahl_60_70.ButtonTabStop = False
        Me.txtAnzahl_60_70.ButtonToolTip = ""
        Me.txtAnzahl_60_70.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_60_70.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_60_70.ContextMenuInt = Nothing
        Me.txtAnzahl_60_70.DisplayMember = ""
        Me.txtAnzahl_60_70.DisplayText = ""
        Me.txtAnzahl_60_70.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_60_70.DropDownWidth = 80
        Me.txtAnzahl_60_70.EingabeToolTip = ""
        Me.txtAnzahl_60_70.Einheit = "Label1"
        Me.txtAnzahl_60_70.EinheitWidth = 30
        Me.txtAnzahl_60_70.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_60_70.FileDialog_FilterIndex = 1
        Me.txtAnzahl_60_70.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_60_70.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_60_70.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_60_70.IsButtonEnabled = True
        Me.txtAnzahl_60_70.IsButtonVisible = False
        Me.txtAnzahl_60_70.IsCheckForDistinctValues = True
        Me.txtAnzahl_60_70.IsCheckForListItems = False
        Me.txtAnzahl_60_70.IsDisableEvents = False
        Me.txtAnzahl_60_70.IsEinheitVisible = False
        Me.txtAnzahl_60_70.IsLabelBold = False
        Me.txtAnzahl_60_70.IsLabelVisible = True
        Me.txtAnzahl_60_70.IsMultiLine = False
        Me.txtAnzahl_60_70.IsReadOnly = False
        Me.txtAnzahl_60_70.IsShowActiveBackColor = False
        Me.txtAnzahl_60_70.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_60_70.IsSorted = True
        Me.txtAnzahl_60_70.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_60_70.Label = "61-70 cm"
        Me.txtAnzahl_60_70.LabelWidth = 70
        Me.txtAnzahl_60_70.Location = New System.Drawing.Point(680, 101)
        Me.txtAnzahl_60_70.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_60_70.MaxLength = 32767
        Me.txtAnzahl_60_70.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_60_70.Name = "txtAnzahl_60_70"
        Me.txtAnzahl_60_70.OLEDBConnection = Nothing
        Me.txtAnzahl_60_70.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_60_70.SelectOnFocus = True
        Me.txtAnzahl_60_70.SelectSQL = ""
        Me.txtAnzahl_60_70.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_60_70.TabIndex = 45
        Me.txtAnzahl_60_70.TagExt = Nothing
        Me.txtAnzahl_60_70.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_60_70.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_60_70.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_60_70.TextBorderColor = Nothing
        Me.txtAnzahl_60_70.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_60_70.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_60_70.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_60_70.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_60_70.Value = ""
        Me.txtAnzahl_60_70.ValueMember = ""
        '
        'txtAnzahl_90_100
        '
        Me.txtAnzahl_90_100.AccessibleName = "91-100 cm"
        Me.txtAnzahl_90_100.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_90_100.AllowedChars = "0123456789"
        Me.txtAnzahl_90_100.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_90_100.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_90_100.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_90_100.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_90_100.ButtonImageUser = Nothing
        Me.txtAnzahl_90_100.ButtonTabStop = False
        Me.txtAnzahl_90_100.ButtonToolTip = ""
        Me.txtAnzahl_90_100.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_90_100.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_90_100.ContextMenuInt = Nothing
        Me.txtAnzahl_90_100.DisplayMember = ""
        Me.txtAnzahl_90_100.DisplayText = ""
        Me.txtAnzahl_90_100.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_90_100.DropDownWidth = 80
        Me.txtAnzahl_90_100.EingabeToolTip = ""
        Me.txtAnzahl_90_100.Einheit = "Label1"
        Me.txtAnzahl_90_100.EinheitWidth = 30
        Me.txtAnzahl_90_100.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_90_100.FileDialog_FilterIndex = 1
        Me.txtAnzahl_90_100.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_90_100.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_90_100.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_90_100.IsButtonEnabled = True
        Me.txtAnzahl_90_100.IsButtonVisible = False
        Me.txtAnzahl_90_100.IsCheckForDistinctValues = True
        Me.txtAnzahl_90_100.IsCheckForListItems = False
        Me.txtAnzahl_90_100.IsDisableEvents = False
        Me.txtAnzahl_90_100.IsEinheitVisible = False
        Me.txtAnzahl_90_100.IsLabelBold = False
        Me.txtAnzahl_90_100.IsLabelVisible = True
        Me.txtAnzahl_90_100.IsMultiLine = False
        Me.txtAnzahl_90_100.IsReadOnly = False
        Me.txtAnzahl_90_100.IsShowActiveBackColor = False
        Me.txtAnzahl_90_100.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_90_100.IsSorted = True
        Me.txtAnzahl_90_100.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_90_100.Label = "91-100 cm"
        Me.txtAnzahl_90_100.LabelWidth = 70
        Me.txtAnzahl_90_100.Location = New System.Drawing.Point(680, 173)
        Me.txtAnzahl_90_100.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_90_100.MaxLength = 32767
        Me.txtAnzahl_90_100.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_90_100.Name = "txtAnzahl_90_100"
        Me.txtAnzahl_90_100.OLEDBConnection = Nothing
        Me.txtAnzahl_90_100.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_90_100.SelectOnFocus = True
        Me.txtAnzahl_90_100.SelectSQL = ""
        Me.txtAnzahl_90_100.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_90_100.TabIndex = 48
        Me.txtAnzahl_90_100.TagExt = Nothing
        Me.txtAnzahl_90_100.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_90_100.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_90_100.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_90_100.TextBorderColor = Nothing
        Me.txtAnzahl_90_100.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_90_100.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_90_100.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_90_100.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_90_100.Value = ""
        Me.txtAnzahl_90_100.ValueMember = ""
        '
        'txtAnzahl_80_90
        '
        Me.txtAnzahl_80_90.AccessibleName = "81-90 cm"
        Me.txtAnzahl_80_90.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_80_90.AllowedChars = "0123456789"
        Me.txtAnzahl_80_90.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_80_90.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_80_90.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_80_90.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_80_90.ButtonImageUser = Nothing
        Me.txtAnzahl_80_90.ButtonTabStop = False
        Me.txtAnzahl_80_90.ButtonToolTip = ""
        Me.txtAnzahl_80_90.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_80_90.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_80_90.ContextMenuInt = Nothing
        Me.txtAnzahl_80_90.DisplayMember = ""
        Me.txtAnzahl_80_90.DisplayText = ""
        Me.txtAnzahl_80_90.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_80_90.DropDownWidth = 80
        Me.txtAnzahl_80_90.EingabeToolTip = ""
        Me.txtAnzahl_80_90.Einheit = "Label1"
        Me.txtAnzahl_80_90.EinheitWidth = 30
        Me.txtAnzahl_80_90.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_80_90.FileDialog_FilterIndex = 1
        Me.txtAnzahl_80_90.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_80_90.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_80_90.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_80_90.IsButtonEnabled = True
        Me.txtAnzahl_80_90.IsButtonVisible = False
        Me.txtAnzahl_80_90.IsCheckForDistinctValues = True
        Me.txtAnzahl_80_90.IsCheckForListItems = False
        Me.txtAnzahl_80_90.IsDisableEvents = False
        Me.txtAnzahl_80_90.IsEinheitVisible = False
        Me.txtAnzahl_80_90.IsLabelBold = False
        Me.txtAnzahl_80_90.IsLabelVisible = True
        Me.txtAnzahl_80_90.IsMultiLine = False
        Me.txtAnzahl_80_90.IsReadOnly = False
        Me.txtAnzahl_80_90.IsShowActiveBackColor = False
        Me.txtAnzahl_80_90.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_80_90.IsSorted = True
        Me.txtAnzahl_80_90.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_80_90.Label = "81-90 cm"
        Me.txtAnzahl_80_90.LabelWidth = 70
        Me.txtAnzahl_80_90.Location = New System.Drawing.Point(680, 149)
        Me.txtAnzahl_80_90.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_80_90.MaxLength = 32767
        Me.txtAnzahl_80_90.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_80_90.Name = "txtAnzahl_80_90"
        Me.txtAnzahl_80_90.OLEDBConnection = Nothing
        Me.txtAnzahl_80_90.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_80_90.SelectOnFocus = True
        Me.txtAnzahl_80_90.SelectSQL = ""
        Me.txtAnzahl_80_90.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_80_90.TabIndex = 47
        Me.txtAnzahl_80_90.TagExt = Nothing
        Me.txtAnzahl_80_90.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_80_90.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_80_90.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_80_90.TextBorderColor = Nothing
        Me.txtAnzahl_80_90.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_80_90.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_80_90.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_80_90.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_80_90.Value = ""
        Me.txtAnzahl_80_90.ValueMember = ""
        '
        'txtAnzahl_45_50
        '
        Me.txtAnzahl_45_50.AccessibleName = "46-50 cm"
        Me.txtAnzahl_45_50.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_45_50.AllowedChars = "0123456789"
        Me.txtAnzahl_45_50.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_45_50.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_45_50.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_45_50.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_45_50.ButtonImageUser = Nothing
        Me.txtAnzahl_45_50.ButtonTabStop = False
        Me.txtAnzahl_45_50.ButtonToolTip = ""
        Me.txtAnzahl_45_50.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_45_50.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_45_50.ContextMenuInt = Nothing
        Me.txtAnzahl_45_50.DisplayMember = ""
        Me.txtAnzahl_45_50.DisplayText = ""
        Me.txtAnzahl_45_50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_45_50.DropDownWidth = 80
        Me.txtAnzahl_45_50.EingabeToolTip = ""
        Me.txtAnzahl_45_50.Einheit = "Label1"
        Me.txtAnzahl_45_50.EinheitWidth = 30
        Me.txtAnzahl_45_50.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_45_50.FileDialog_FilterIndex = 1
        Me.txtAnzahl_45_50.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_45_50.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_45_50.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_45_50.IsButtonEnabled = True
        Me.txtAnzahl_45_50.IsButtonVisible = False
        Me.txtAnzahl_45_50.IsCheckForDistinctValues = True
        Me.txtAnzahl_45_50.IsCheckForListItems = False
        Me.txtAnzahl_45_50.IsDisableEvents = False
        Me.txtAnzahl_45_50.IsEinheitVisible = False
        Me.txtAnzahl_45_50.IsLabelBold = False
        Me.txtAnzahl_45_50.IsLabelVisible = True
        Me.txtAnzahl_45_50.IsMultiLine = False
        Me.txtAnzahl_45_50.IsReadOnly = False
        Me.txtAnzahl_45_50.IsShowActiveBackColor = False
        Me.txtAnzahl_45_50.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_45_50.IsSorted = True
        Me.txtAnzahl_45_50.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_45_50.Label = "46-50 cm"
        Me.txtAnzahl_45_50.LabelWidth = 70
        Me.txtAnzahl_45_50.Location = New System.Drawing.Point(680, 29)
        Me.txtAnzahl_45_50.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_45_50.MaxLength = 32767
        Me.txtAnzahl_45_50.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_45_50.Name = "txtAnzahl_45_50"
        Me.txtAnzahl_45_50.OLEDBConnection = Nothing
        Me.txtAnzahl_45_50.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_45_50.SelectOnFocus = True
        Me.txtAnzahl_45_50.SelectSQL = ""
        Me.txtAnzahl_45_50.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_45_50.TabIndex = 41
        Me.txtAnzahl_45_50.TagExt = Nothing
        Me.txtAnzahl_45_50.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_45_50.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_45_50.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_45_50.TextBorderColor = Nothing
        Me.txtAnzahl_45_50.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_45_50.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_45_50.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_45_50.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_45_50.Value = ""
        Me.txtAnzahl_45_50.ValueMember = ""
        '
        'txtAnzahl_40_45
        '
        Me.txtAnzahl_40_45.AccessibleName = "41-45 cm"
        Me.txtAnzahl_40_45.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_40_45.AllowedChars = "0123456789"
        Me.txtAnzahl_40_45.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_40_45.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_40_45.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_40_45.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_40_45.ButtonImageUser = Nothing
        Me.txtAnzahl_40_45.ButtonTabStop = False
        Me.txtAnzahl_40_45.ButtonToolTip = ""
        Me.txtAnzahl_40_45.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_40_45.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_40_45.ContextMenuInt = Nothing
        Me.txtAnzahl_40_45.DisplayMember = ""
        Me.txtAnzahl_40_45.DisplayText = ""
        Me.txtAnzahl_40_45.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_40_45.DropDownWidth = 80
        Me.txtAnzahl_40_45.EingabeToolTip = ""
        Me.txtAnzahl_40_45.Einheit = "Label1"
        Me.txtAnzahl_40_45.EinheitWidth = 30
        Me.txtAnzahl_40_45.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_40_45.FileDialog_FilterIndex = 1
        Me.txtAnzahl_40_45.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_40_45.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_40_45.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_40_45.IsButtonEnabled = True
        Me.txtAnzahl_40_45.IsButtonVisible = False
        Me.txtAnzahl_40_45.IsCheckForDistinctValues = True
        Me.txtAnzahl_40_45.IsCheckForListItems = False
        Me.txtAnzahl_40_45.IsDisableEvents = False
        Me.txtAnzahl_40_45.IsEinheitVisible = False
        Me.txtAnzahl_40_45.IsLabelBold = False
        Me.txtAnzahl_40_45.IsLabelVisible = True
        Me.txtAnzahl_40_45.IsMultiLine = False
        Me.txtAnzahl_40_45.IsReadOnly = False
        Me.txtAnzahl_40_45.IsShowActiveBackColor = False
        Me.txtAnzahl_40_45.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_40_45.IsSorted = True
        Me.txtAnzahl_40_45.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_40_45.Label = "41-45 cm"
        Me.txtAnzahl_40_45.LabelWidth = 70
        Me.txtAnzahl_40_45.Location = New System.Drawing.Point(680, 5)
        Me.txtAnzahl_40_45.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_40_45.MaxLength = 32767
        Me.txtAnzahl_40_45.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_40_45.Name = "txtAnzahl_40_45"
        Me.txtAnzahl_40_45.OLEDBConnection = Nothing
        Me.txtAnzahl_40_45.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_40_45.SelectOnFocus = True
        Me.txtAnzahl_40_45.SelectSQL = ""
        Me.txtAnzahl_40_45.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_40_45.TabIndex = 40
        Me.txtAnzahl_40_45.TagExt = Nothing
        Me.txtAnzahl_40_45.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_40_45.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_40_45.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_40_45.TextBorderColor = Nothing
        Me.txtAnzahl_40_45.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_40_45.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_40_45.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_40_45.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_40_45.Value = ""
        Me.txtAnzahl_40_45.ValueMember = ""
        '
        'txtAnzahl_55_60
        '
        Me.txtAnzahl_55_60.AccessibleName = "56-60 cm"
        Me.txtAnzahl_55_60.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_55_60.AllowedChars = "0123456789"
        Me.txtAnzahl_55_60.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_55_60.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_55_60.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_55_60.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_55_60.ButtonImageUser = Nothing
        Me.txtAnzahl_55_60.ButtonTabStop = False
        Me.txtAnzahl_55_60.ButtonToolTip = ""
        Me.txtAnzahl_55_60.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_55_60.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_55_60.ContextMenuInt = Nothing
        Me.txtAnzahl_55_60.DisplayMember = ""
        Me.txtAnzahl_55_60.DisplayText = ""
        Me.txtAnzahl_55_60.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_55_60.DropDownWidth = 80
        Me.txtAnzahl_55_60.EingabeToolTip = ""
        Me.txtAnzahl_55_60.Einheit = "Label1"
        Me.txtAnzahl_55_60.EinheitWidth = 30
        Me.txtAnzahl_55_60.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_55_60.FileDialog_FilterIndex = 1
        Me.txtAnzahl_55_60.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_55_60.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_55_60.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_55_60.IsButtonEnabled = True
        Me.txtAnzahl_55_60.IsButtonVisible = False
        Me.txtAnzahl_55_60.IsCheckForDistinctValues = True
        Me.txtAnzahl_55_60.IsCheckForListItems = False
        Me.txtAnzahl_55_60.IsDisableEvents = False
        Me.txtAnzahl_55_60.IsEinheitVisible = False
        Me.txtAnzahl_55_60.IsLabelBold = False
        Me.txtAnzahl_55_60.IsLabelVisible = True
        Me.txtAnzahl_55_60.IsMultiLine = False
        Me.txtAnzahl_55_60.IsReadOnly = False
        Me.txtAnzahl_55_60.IsShowActiveBackColor = False
        Me.txtAnzahl_55_60.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_55_60.IsSorted = True
        Me.txtAnzahl_55_60.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_55_60.Label = "56-60 cm"
        Me.txtAnzahl_55_60.LabelWidth = 70
        Me.txtAnzahl_55_60.Location = New System.Drawing.Point(680, 77)
        Me.txtAnzahl_55_60.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_55_60.MaxLength = 32767
        Me.txtAnzahl_55_60.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_55_60.Name = "txtAnzahl_55_60"
        Me.txtAnzahl_55_60.OLEDBConnection = Nothing
        Me.txtAnzahl_55_60.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_55_60.SelectOnFocus = True
        Me.txtAnzahl_55_60.SelectSQL = ""
        Me.txtAnzahl_55_60.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_55_60.TabIndex = 44
        Me.txtAnzahl_55_60.TagExt = Nothing
        Me.txtAnzahl_55_60.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_55_60.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_55_60.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_55_60.TextBorderColor = Nothing
        Me.txtAnzahl_55_60.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_55_60.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_55_60.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_55_60.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_55_60.Value = ""
        Me.txtAnzahl_55_60.ValueMember = ""
        '
        'txtAnzahl_50_55
        '
        Me.txtAnzahl_50_55.AccessibleName = "51-55 cm"
        Me.txtAnzahl_50_55.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_50_55.AllowedChars = "0123456789"
        Me.txtAnzahl_50_55.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_50_55.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_50_55.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_50_55.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_50_55.ButtonImageUser = Nothing
        Me.txtAnzahl_50_55.ButtonTabStop = False
        Me.txtAnzahl_50_55.ButtonToolTip = ""
        Me.txtAnzahl_50_55.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_50_55.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_50_55.ContextMenuInt = Nothing
        Me.txtAnzahl_50_55.DisplayMember = ""
        Me.txtAnzahl_50_55.DisplayText = ""
        Me.txtAnzahl_50_55.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_50_55.DropDownWidth = 80
        Me.txtAnzahl_50_55.EingabeToolTip = ""
        Me.txtAnzahl_50_55.Einheit = "Label1"
        Me.txtAnzahl_50_55.EinheitWidth = 30
        Me.txtAnzahl_50_55.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_50_55.FileDialog_FilterIndex = 1
        Me.txtAnzahl_50_55.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_50_55.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_50_55.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_50_55.IsButtonEnabled = True
        Me.txtAnzahl_50_55.IsButtonVisible = False
        Me.txtAnzahl_50_55.IsCheckForDistinctValues = True
        Me.txtAnzahl_50_55.IsCheckForListItems = False
        Me.txtAnzahl_50_55.IsDisableEvents = False
        Me.txtAnzahl_50_55.IsEinheitVisible = False
        Me.txtAnzahl_50_55.IsLabelBold = False
        Me.txtAnzahl_50_55.IsLabelVisible = True
        Me.txtAnzahl_50_55.IsMultiLine = False
        Me.txtAnzahl_50_55.IsReadOnly = False
        Me.txtAnzahl_50_55.IsShowActiveBackColor = False
        Me.txtAnzahl_50_55.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_50_55.IsSorted = True
        Me.txtAnzahl_50_55.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_50_55.Label = "51-55 cm"
        Me.txtAnzahl_50_55.LabelWidth = 70
        Me.txtAnzahl_50_55.Location = New System.Drawing.Point(680, 53)
        Me.txtAnzahl_50_55.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_50_55.MaxLength = 32767
        Me.txtAnzahl_50_55.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_50_55.Name = "txtAnzahl_50_55"
        Me.txtAnzahl_50_55.OLEDBConnection = Nothing
        Me.txtAnzahl_50_55.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_50_55.SelectOnFocus = True
        Me.txtAnzahl_50_55.SelectSQL = ""
        Me.txtAnzahl_50_55.Size = New System.Drawing.Size(165, 21)
        Me.txtAnzahl_50_55.TabIndex = 42
        Me.txtAnzahl_50_55.TagExt = Nothing
        Me.txtAnzahl_50_55.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_50_55.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_50_55.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_50_55.TextBorderColor = Nothing
        Me.txtAnzahl_50_55.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_50_55.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_50_55.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_50_55.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_50_55.Value = ""
        Me.txtAnzahl_50_55.ValueMember = ""
        '
        'txtAnzahl_37
        '
        Me.txtAnzahl_37.AccessibleName = "37 cm"
        Me.txtAnzahl_37.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_37.AllowedChars = "0123456789"
        Me.txtAnzahl_37.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_37.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_37.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_37.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_37.ButtonImageUser = Nothing
        Me.txtAnzahl_37.ButtonTabStop = False
        Me.txtAnzahl_37.ButtonToolTip = ""
        Me.txtAnzahl_37.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_37.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_37.ContextMenuInt = Nothing
        Me.txtAnzahl_37.DisplayMember = ""
        Me.txtAnzahl_37.DisplayText = ""
        Me.txtAnzahl_37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_37.DropDownWidth = 80
        Me.txtAnzahl_37.EingabeToolTip = ""
        Me.txtAnzahl_37.Einheit = "Label1"
        Me.txtAnzahl_37.EinheitWidth = 30
        Me.txtAnzahl_37.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_37.FileDialog_FilterIndex = 1
        Me.txtAnzahl_37.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_37.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_37.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_37.IsButtonEnabled = True
        Me.txtAnzahl_37.IsButtonVisible = False
        Me.txtAnzahl_37.IsCheckForDistinctValues = True
        Me.txtAnzahl_37.IsCheckForListItems = False
        Me.txtAnzahl_37.IsDisableEvents = False
        Me.txtAnzahl_37.IsEinheitVisible = False
        Me.txtAnzahl_37.IsLabelBold = False
        Me.txtAnzahl_37.IsLabelVisible = True
        Me.txtAnzahl_37.IsMultiLine = False
        Me.txtAnzahl_37.IsReadOnly = False
        Me.txtAnzahl_37.IsShowActiveBackColor = False
        Me.txtAnzahl_37.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_37.IsSorted = True
        Me.txtAnzahl_37.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_37.Label = "37 cm"
        Me.txtAnzahl_37.LabelWidth = 70
        Me.txtAnzahl_37.Location = New System.Drawing.Point(512, 149)
        Me.txtAnzahl_37.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_37.MaxLength = 32767
        Me.txtAnzahl_37.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_37.Name = "txtAnzahl_37"
        Me.txtAnzahl_37.OLEDBConnection = Nothing
        Me.txtAnzahl_37.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_37.SelectOnFocus = True
        Me.txtAnzahl_37.SelectSQL = ""
        Me.txtAnzahl_37.Size = New System.Drawing.Size(162, 21)
        Me.txtAnzahl_37.TabIndex = 36
        Me.txtAnzahl_37.TagExt = Nothing
        Me.txtAnzahl_37.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_37.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_37.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_37.TextBorderColor = Nothing
        Me.txtAnzahl_37.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_37.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_37.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_37.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_37.Value = ""
        Me.txtAnzahl_37.ValueMember = ""
        '
        'txtAnzahl_36
        '
        Me.txtAnzahl_36.AccessibleName = "36 cm"
        Me.txtAnzahl_36.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_36.AllowedChars = "0123456789"
        Me.txtAnzahl_36.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_36.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_36.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_36.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_36.ButtonImageUser = Nothing
        Me.txtAnzahl_36.ButtonTabStop = False
        Me.txtAnzahl_36.ButtonToolTip = ""
        Me.txtAnzahl_36.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_36.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_36.ContextMenuInt = Nothing
        Me.txtAnzahl_36.DisplayMember = ""
        Me.txtAnzahl_36.DisplayText = ""
        Me.txtAnzahl_36.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahl_36.DropDownWidth = 80
        Me.txtAnzahl_36.EingabeToolTip = ""
        Me.txtAnzahl_36.Einheit = "Label1"
        Me.txtAnzahl_36.EinheitWidth = 30
        Me.txtAnzahl_36.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_36.FileDialog_FilterIndex = 1
        Me.txtAnzahl_36.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_36.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_36.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_36.IsButtonEnabled = True
        Me.txtAnzahl_36.IsButtonVisible = False
        Me.txtAnzahl_36.IsCheckForDistinctValues = True
        Me.txtAnzahl_36.IsCheckForListItems = False
        Me.txtAnzahl_36.IsDisableEvents = False
        Me.txtAnzahl_36.IsEinheitVisible = False
        Me.txtAnzahl_36.IsLabelBold = False
        Me.txtAnzahl_36.IsLabelVisible = True
        Me.txtAnzahl_36.IsMultiLine = False
        Me.txtAnzahl_36.IsReadOnly = False
        Me.txtAnzahl_36.IsShowActiveBackColor = False
        Me.txtAnzahl_36.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_36.IsSorted = True
        Me.txtAnzahl_36.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_36.Label = "36 cm"
        Me.txtAnzahl_36.LabelWidth = 70
        Me.txtAnzahl_36.Location = New System.Drawing.Point(512, 125)
        Me.txtAnzahl_36.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtAnzahl_36.MaxLength = 32767
        Me.txtAnzahl_36.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_36.Name = "txtAnzahl_36"
        Me.txtAnzahl_36.OLEDBConnection = Nothing
        Me.txtAnzahl_36.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_36.SelectOnFocus = True
        Me.txtAnzahl_36.SelectSQL = ""
        Me.txtAnzahl_36.Size = New System.Drawing.Size(162, 21)
        Me.txtAnzahl_36.TabIndex = 35
        Me.txtAnzahl_36.TagExt = Nothing
        Me.txtAnzahl_36.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_36.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_36.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_36.TextBorderColor = Nothing
        Me.txtAnzahl_36.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_36.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_36.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_36.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_36.Value = ""
        Me.txtAnzahl_36.ValueMember = ""
        '
        'txtAnzahl_40
        '
        Me.txtAnzahl_40.AccessibleName = "40 cm"
        Me.txtAnzahl_40.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahl_40.AllowedChars = "0123456789"
        Me.txtAnzahl_40.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_40.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_40.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_40.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_40.ButtonImageUser = Nothing
        Me.txtAnzahl_40.ButtonTabStop = False
        Me.txtAnzahl_40.ButtonToolTip = ""
        Me.txtAnzahl_40.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_40.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    End Sub

End Class
