Partial Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditOrt))
        Me.txtIDLRTFFHBFN.OnlySearchColumns = CType(resources.GetObject("txtIDLRTFFHBFN.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtIDLRTFFHBFN.OwnerForm = Nothing
        Me.txtIDLRTFFHBFN.PopupMinimumWidth = 300
        Me.txtIDLRTFFHBFN.SearchInText = True
        Me.txtIDLRTFFHBFN.SearchInValueMember = True
        Me.txtIDLRTFFHBFN.SearchOnlyDisplayMember = False
        Me.txtIDLRTFFHBFN.SelectOnFocus = True
        Me.txtIDLRTFFHBFN.Size = New System.Drawing.Size(530, 22)
        Me.txtIDLRTFFHBFN.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtIDLRTFFHBFN.SortedColumn = ""
        Me.txtIDLRTFFHBFN.TabIndex = 1
        Me.txtIDLRTFFHBFN.TagExt = Nothing
        Me.txtIDLRTFFHBFN.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIDLRTFFHBFN.TextBackColor = System.Drawing.Color.White
        Me.txtIDLRTFFHBFN.TextBorderColor = Color.Empty
        Me.txtIDLRTFFHBFN.TextColor = System.Drawing.Color.Black
        Me.txtIDLRTFFHBFN.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtIDLRTFFHBFN.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtIDLRTFFHBFN.Ticks = CType(0, Long)
        Me.txtIDLRTFFHBFN.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtIDLRTFFHBFN.Value = ""
        Me.txtIDLRTFFHBFN.ValueMember = ""
        Me.txtIDLRTFFHBFN.VisibleColumns = CType(resources.GetObject("txtIDLRTFFHBFN.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtIDLRTFFHBFN.WatermarkText = ""
        Me.txtIDOrtFFHBFN.AccessibleName = "Ortskennung BfN"
        Me.txtIDOrtFFHBFN.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtIDOrtFFHBFN.AllowedChars = ""
        Me.txtIDOrtFFHBFN.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIDOrtFFHBFN.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIDOrtFFHBFN.BackGroundColor = System.Drawing.Color.Empty
        Me.txtIDOrtFFHBFN.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtIDOrtFFHBFN.ButtonImageUser = Nothing
        Me.txtIDOrtFFHBFN.ButtonTabStop = False
        Me.txtIDOrtFFHBFN.ButtonToolTip = "Ortskennung BfN erzeugen"
        Me.txtIDOrtFFHBFN.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtIDOrtFFHBFN.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtIDOrtFFHBFN.ContextMenuInt = Nothing
        Me.txtIDOrtFFHBFN.DisplayMember = ""
        Me.txtIDOrtFFHBFN.DisplayText = ""
        Me.txtIDOrtFFHBFN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIDOrtFFHBFN.DropDownWidth = 80
        Me.txtIDOrtFFHBFN.EingabeToolTip = ""
        Me.txtIDOrtFFHBFN.Einheit = "Label1"
        Me.txtIDOrtFFHBFN.EinheitWidth = 30
        Me.txtIDOrtFFHBFN.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtIDOrtFFHBFN.FileDialog_FilterIndex = 1
        Me.txtIDOrtFFHBFN.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtIDOrtFFHBFN.FileDialog_ShowNewFolderButton = True
        Me.txtIDOrtFFHBFN.ForeColor = System.Drawing.Color.Coral
        Me.txtIDOrtFFHBFN.IsButtonEnabled = True
        Me.txtIDOrtFFHBFN.IsButtonVisible = True
        Me.txtIDOrtFFHBFN.IsCheckForDistinctValues = True
        Me.txtIDOrtFFHBFN.IsCheckForListItems = False
        Me.txtIDOrtFFHBFN.IsDisableEvents = False
        Me.txtIDOrtFFHBFN.IsEinheitVisible = False
        Me.txtIDOrtFFHBFN.IsLabelBold = False
        Me.txtIDOrtFFHBFN.IsLabelVisible = False
        Me.txtIDOrtFFHBFN.IsMultiLine = False
        Me.txtIDOrtFFHBFN.IsReadOnly = False
        Me.txtIDOrtFFHBFN.IsShowActiveBackColor = False
        Me.txtIDOrtFFHBFN.IsShowReadOnlyBackColor = True
        Me.txtIDOrtFFHBFN.IsSorted = True
        Me.txtIDOrtFFHBFN.IsUseAdjustWidthComboBox = True
        Me.txtIDOrtFFHBFN.Label = "Ortskennung BfN"
        Me.txtIDOrtFFHBFN.LabelWidth = 150
        Me.txtIDOrtFFHBFN.Location = New System.Drawing.Point(204, 52)
        Me.txtIDOrtFFHBFN.Margin = New System.Windows.Forms.Padding(1)
        Me.txtIDOrtFFHBFN.MaxLength = 0
        Me.txtIDOrtFFHBFN.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIDOrtFFHBFN.Name = "txtIDOrtFFHBFN"
        Me.txtIDOrtFFHBFN.OLEDBConnection = Nothing
        Me.txtIDOrtFFHBFN.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtIDOrtFFHBFN.SelectOnFocus = True
        Me.txtIDOrtFFHBFN.SelectSQL = ""
        Me.txtIDOrtFFHBFN.Size = New System.Drawing.Size(530, 21)
        Me.txtIDOrtFFHBFN.TabIndex = 2
        Me.txtIDOrtFFHBFN.TagExt = Nothing
        Me.txtIDOrtFFHBFN.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIDOrtFFHBFN.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIDOrtFFHBFN.TextBackColor = System.Drawing.Color.White
        Me.txtIDOrtFFHBFN.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtIDOrtFFHBFN.TextColor = System.Drawing.Color.Black
        Me.txtIDOrtFFHBFN.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtIDOrtFFHBFN.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtIDOrtFFHBFN.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtIDOrtFFHBFN.Value = ""
        Me.txtIDOrtFFHBFN.ValueMember = ""
        Me.lblFFHZeitraum.Location = New System.Drawing.Point(6, 435)
        Me.lblFFHZeitraum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblFFHZeitraum.Name = "lblFFHZeitraum"
        Me.lblFFHZeitraum.Size = New System.Drawing.Size(114, 20)
        Me.lblFFHZeitraum.TabIndex = 14
        Me.lblFFHZeitraum.Values.Text = "Gültig für Zeitraum"
        Me.KryptonLabel18.Location = New System.Drawing.Point(6, 195)
        Me.KryptonLabel18.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel18.Name = "KryptonLabel18"
        Me.KryptonLabel18.Size = New System.Drawing.Size(118, 20)
        Me.KryptonLabel18.TabIndex = 12
        Me.KryptonLabel18.Values.Text = "Lage im FFH-Gebiet"
        Me.lblMonitoringArt.Location = New System.Drawing.Point(6, 3)
        Me.lblMonitoringArt.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMonitoringArt.Name = "lblMonitoringArt"
        Me.lblMonitoringArt.Size = New System.Drawing.Size(93, 20)
        Me.lblMonitoringArt.TabIndex = 11
        Me.lblMonitoringArt.Values.Text = "Monitoring-Art"
        Me.lblOrtskennungBundesland.Location = New System.Drawing.Point(6, 75)
        Me.lblOrtskennungBundesland.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtskennungBundesland.Name = "lblOrtskennungBundesland"
        Me.lblOrtskennungBundesland.Size = New System.Drawing.Size(156, 20)
        Me.lblOrtskennungBundesland.TabIndex = 13
        Me.lblOrtskennungBundesland.Values.Text = "Ortskennung (Bundesland)"
        Me.lblMonitoringLRT.Location = New System.Drawing.Point(6, 27)
        Me.lblMonitoringLRT.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMonitoringLRT.Name = "lblMonitoringLRT"
        Me.lblMonitoringLRT.Size = New System.Drawing.Size(96, 20)
        Me.lblMonitoringLRT.TabIndex = 19
        Me.lblMonitoringLRT.Values.Text = "Monitoring-LRT"
        Me.lblOrtskennungBFN.Location = New System.Drawing.Point(6, 51)
        Me.lblOrtskennungBFN.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtskennungBFN.Name = "lblOrtskennungBFN"
        Me.lblOrtskennungBFN.Size = New System.Drawing.Size(112, 20)
        Me.lblOrtskennungBFN.TabIndex = 18
        Me.lblOrtskennungBFN.Values.Text = "Ortskennung (BfN)"
        Me.HeaderFFHMonitoring.AllowButtonSpecToolTips = True
        Me.HeaderFFHMonitoring.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdHasErrors})
        Me.HeaderFFHMonitoring.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderFFHMonitoring.Location = New System.Drawing.Point(0, 0)
        Me.HeaderFFHMonitoring.Name = "HeaderFFHMonitoring"
        Me.HeaderFFHMonitoring.Size = New System.Drawing.Size(748, 31)
        Me.HeaderFFHMonitoring.TabIndex = 13
        Me.HeaderFFHMonitoring.Values.Description = ""
        Me.HeaderFFHMonitoring.Values.Heading = "FFH-Monitoring"
        Me.HeaderFFHMonitoring.Values.Image = Nothing
        '
        'cmdHasErrors
        '
        Me.cmdHasErrors.UniqueName = "c340c8a7c948489a895310121701227f"
        Me.cmdHasErrors.Visible = False
        '
        'panWeitereDaten
        '
        Me.panWeitereDaten.AutoScroll = True
        Me.panWeitereDaten.AutoScrollMinSize = New System.Drawing.Size(0, 490)
        Me.panWeitereDaten.Controls.Add(Me.panWeitereDatenItems)
        Me.panWeitereDaten.Controls.Add(Me.HeaderWeitereDaten)
        Me.panWeitereDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panWeitereDaten.Location = New System.Drawing.Point(0, 0)
        Me.panWeitereDaten.Name = "panWeitereDaten"
        Me.panWeitereDaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panWeitereDaten.Size = New System.Drawing.Size(748, 545)
        Me.panWeitereDaten.TabIndex = 29
        '
        'panWeitereDatenItems
        '
        Me.panWeitereDatenItems.Controls.Add(Me.tlpWeitereDaten)
        Me.panWeitereDatenItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panWeitereDatenItems.Location = New System.Drawing.Point(0, 31)
        Me.panWeitereDatenItems.Name = "panWeitereDatenItems"
        Me.panWeitereDatenItems.Padding = New System.Windows.Forms.Padding(5)
        Me.panWeitereDatenItems.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panWeitereDatenItems.Size = New System.Drawing.Size(748, 514)
        Me.panWeitereDatenItems.TabIndex = 37
        '
        'tlpWeitereDaten
        '
        Me.tlpWeitereDaten.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpWeitereDaten.ColumnCount = 2
        Me.tlpWeitereDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpWeitereDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpWeitereDaten.Controls.Add(Me.txtSchutzwuerdigkeit, 1, 13)
        Me.tlpWeitereDaten.Controls.Add(Me.lblSchutzwuerdigkeit, 0, 13)
        Me.tlpWeitereDaten.Controls.Add(Me.lblPaechter, 0, 2)
        Me.tlpWeitereDaten.Controls.Add(Me.lblEigentuemer, 0, 1)
        Me.tlpWeitereDaten.Controls.Add(Me.txtPaechter, 1, 2)
        Me.tlpWeitereDaten.Controls.Add(Me.txtEigentuemer, 1, 1)
        Me.tlpWeitereDaten.Controls.Add(Me.txtSynchronisation, 1, 15)
        Me.tlpWeitereDaten.Controls.Add(Me.lblSynchronisation, 0, 15)
        Me.tlpWeitereDaten.Controls.Add(Me.lblBiberrevierdetail, 0, 14)
        Me.tlpWeitereDaten.Controls.Add(Me.lblGueltigBis, 0, 12)
        Me.tlpWeitereDaten.Controls.Add(Me.lblGueltigAb, 0, 11)
        Me.tlpWeitereDaten.Controls.Add(Me.lblOrtsstatus, 0, 10)
        Me.tlpWeitereDaten.Controls.Add(Me.lblKastennummer, 0, 9)
        Me.tlpWeitereDaten.Controls.Add(Me.lblKastentyp, 0, 8)
        Me.tlpWeitereDaten.Controls.Add(Me.lblEinzugsgebiet, 0, 7)
        Me.tlpWeitereDaten.Controls.Add(Me.lblGewaessertyp, 0, 6)
        Me.tlpWeitereDaten.Controls.Add(Me.lblGewaesser, 0, 5)
        Me.tlpWeitereDaten.Controls.Add(Me.lblNaturraum, 0, 4)
        Me.tlpWeitereDaten.Controls.Add(Me.lblLandschaftstyp, 0, 3)
        Me.tlpWeitereDaten.Controls.Add(Me.lblBetreuer, 0, 0)
        Me.tlpWeitereDaten.Controls.Add(Me.txtBiberrevierdetail, 1, 14)
        Me.tlpWeitereDaten.Controls.Add(Me.txtGueltigBis, 1, 12)
        Me.tlpWeitereDaten.Controls.Add(Me.txtGueltigAb, 1, 11)
        Me.tlpWeitereDaten.Controls.Add(Me.txtOrtsstatus, 1, 10)
        Me.tlpWeitereDaten.Controls.Add(Me.txtKastennummer, 1, 9)
        Me.tlpWeitereDaten.Controls.Add(Me.txtKastentyp, 1, 8)
        Me.tlpWeitereDaten.Controls.Add(Me.txtEinzugsgebiet, 1, 7)
        Me.tlpWeitereDaten.Controls.Add(Me.txtGewaesser, 1, 5)
        Me.tlpWeitereDaten.Controls.Add(Me.txtBetreuer, 1, 0)
        Me.tlpWeitereDaten.Controls.Add(Me.txtLandschaftstyp, 1, 3)
        Me.tlpWeitereDaten.Controls.Add(Me.txtNaturraum, 1, 4)
        Me.tlpWeitereDaten.Controls.Add(Me.txtGewaessertyp, 1, 6)
        Me.tlpWeitereDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpWeitereDaten.Location = New System.Drawing.Point(5, 5)
        Me.tlpWeitereDaten.Name = "tlpWeitereDaten"
        Me.tlpWeitereDaten.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpWeitereDaten.RowCount = 17
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpWeitereDaten.Size = New System.Drawing.Size(738, 504)
        Me.tlpWeitereDaten.TabIndex = 12
        '
        'txtSchutzwuerdigkeit
        '
        Me.txtSchutzwuerdigkeit.AccessibleName = "Biberrevierdetail"
        Me.txtSchutzwuerdigkeit.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtSchutzwuerdigkeit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSchutzwuerdigkeit.ButtonTabStop = False
        Me.txtSchutzwuerdigkeit.ButtonToolTip = "Kastentyp auswählen"
        Me.txtSchutzwuerdigkeit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSchutzwuerdigkeit.DataFilter = ""
        Me.txtSchutzwuerdigkeit.DataTable = Nothing
        Me.txtSchutzwuerdigkeit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSchutzwuerdigkeit.DisplayMember = ""
        Me.txtSchutzwuerdigkeit.ExcludeSearchColumns = CType(resources.GetObject("txtSchutzwuerdigkeit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSchutzwuerdigkeit.InfoText = ""
        Me.txtSchutzwuerdigkeit.IsButtonEnabled = True
        Me.txtSchutzwuerdigkeit.IsClosePopupIfNone = True
        Me.txtSchutzwuerdigkeit.IsLabelBold = False
        Me.txtSchutzwuerdigkeit.IsLabelVisible = False
        Me.txtSchutzwuerdigkeit.IsOpenPopupIfNone = True
        Me.txtSchutzwuerdigkeit.IsReadOnly = False
        Me.txtSchutzwuerdigkeit.IsResetTextOnValidate = True
        Me.txtSchutzwuerdigkeit.IsShowActiveBackColor = False
        Me.txtSchutzwuerdigkeit.IsShowAllIfNone = True
        Me.txtSchutzwuerdigkeit.IsShowAllIfOnlyOneLeft = True
        Me.txtSchutzwuerdigkeit.IsShowInfoTextTooltip = False
        Me.txtSchutzwuerdigkeit.IsShowListToolTips = True
        Me.txtSchutzwuerdigkeit.IsShowReadOnlyBackColor = True
        Me.txtSchutzwuerdigkeit.IsSorted = True
        Me.txtSchutzwuerdigkeit.Label = "Biberrevierdetail"
        Me.txtSchutzwuerdigkeit.LabelWidth = 140
        Me.txtSchutzwuerdigkeit.ListTimerInterval = 400
        Me.txtSchutzwuerdigkeit.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtSchutzwuerdigkeit.ListToolTipsPositionDelta_X = 10
        Me.txtSchutzwuerdigkeit.ListToolTipsPositionDelta_Y = 24
        Me.txtSchutzwuerdigkeit.Location = New System.Drawing.Point(204, 316)
        Me.txtSchutzwuerdigkeit.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSchutzwuerdigkeit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSchutzwuerdigkeit.Name = "txtSchutzwuerdigkeit"
        Me.txtSchutzwuerdigkeit.OnlySearchColumns = CType(resources.GetObject("txtSchutzwuerdigkeit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSchutzwuerdigkeit.OwnerForm = Me
        Me.txtSchutzwuerdigkeit.PopupMinimumWidth = 300
        Me.txtSchutzwuerdigkeit.SearchInText = True
        Me.txtSchutzwuerdigkeit.SearchInValueMember = True
        Me.txtSchutzwuerdigkeit.SearchOnlyDisplayMember = False
        Me.txtSchutzwuerdigkeit.SelectOnFocus = True
        Me.txtSchutzwuerdigkeit.Size = New System.Drawing.Size(530, 21)
        Me.txtSchutzwuerdigkeit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSchutzwuerdigkeit.SortedColumn = ""
        Me.txtSchutzwuerdigkeit.TabIndex = 13
        Me.txtSchutzwuerdigkeit.TagExt = Nothing
        Me.txtSchutzwuerdigkeit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSchutzwuerdigkeit.TextBackColor = System.Drawing.Color.White
        Me.txtSchutzwuerdigkeit.TextBorderColor = Color.Empty
        Me.txtSchutzwuerdigkeit.TextColor = System.Drawing.Color.Black
        Me.txtSchutzwuerdigkeit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSchutzwuerdigkeit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSchutzwuerdigkeit.Ticks = CType(0, Long)
        Me.txtSchutzwuerdigkeit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSchutzwuerdigkeit.Value = ""
        Me.txtSchutzwuerdigkeit.ValueMember = ""
        Me.txtSchutzwuerdigkeit.VisibleColumns = CType(resources.GetObject("txtSchutzwuerdigkeit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSchutzwuerdigkeit.WatermarkText = ""
        '
        'lblSchutzwuerdigkeit
        '
        Me.lblSchutzwuerdigkeit.Location = New System.Drawing.Point(6, 315)
        Me.lblSchutzwuerdigkeit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSchutzwuerdigkeit.Name = "lblSchutzwuerdigkeit"
        Me.lblSchutzwuerdigkeit.Size = New System.Drawing.Size(104, 20)
        Me.lblSchutzwuerdigkeit.TabIndex = 37
        Me.lblSchutzwuerdigkeit.Values.Text = "Schutzwürdigkeit"
        '
        'lblPaechter
        '
        Me.lblPaechter.Location = New System.Drawing.Point(6, 51)
        Me.lblPaechter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblPaechter.Name = "lblPaechter"
        Me.lblPaechter.Size = New System.Drawing.Size(51, 20)
        Me.lblPaechter.TabIndex = 36
        Me.lblPaechter.Values.Text = "Pächter"
        '
        'lblEigentuemer
        '
        Me.lblEigentuemer.Location = New System.Drawing.Point(6, 27)
        Me.lblEigentuemer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblEigentuemer.Name = "lblEigentuemer"
        Me.lblEigentuemer.Size = New System.Drawing.Size(73, 20)
        Me.lblEigentuemer.TabIndex = 35
        Me.lblEigentuemer.Values.Text = "Eigentümer"
        '
        'txtPaechter
        '
        Me.txtPaechter.AccessibleName = "Betreuer"
        Me.txtPaechter.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtPaechter.ButtonTabStop = False
        Me.txtPaechter.ButtonToolTip = "Pächter auswählen"
        Me.txtPaechter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPaechter.DataFilter = ""
        Me.txtPaechter.DataTable = Nothing
        Me.txtPaechter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtPaechter.DisplayMember = ""
        Me.txtPaechter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPaechter.ExcludeSearchColumns = CType(resources.GetObject("txtPaechter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtPaechter.InfoText = ""
        Me.txtPaechter.IsButtonEnabled = True
        Me.txtPaechter.IsClosePopupIfNone = True
        Me.txtPaechter.IsLabelBold = False
        Me.txtPaechter.IsLabelVisible = False
        Me.txtPaechter.IsOpenPopupIfNone = True
        Me.txtPaechter.IsReadOnly = False
        Me.txtPaechter.IsResetTextOnValidate = True
        Me.txtPaechter.IsShowActiveBackColor = False
        Me.txtPaechter.IsShowAllIfNone = True
        Me.txtPaechter.IsShowAllIfOnlyOneLeft = False
        Me.txtPaechter.IsShowInfoTextTooltip = False
        Me.txtPaechter.IsShowListToolTips = True
        Me.txtPaechter.IsShowReadOnlyBackColor = True
        Me.txtPaechter.IsSorted = True
        Me.txtPaechter.Label = "Betreuer"
        Me.txtPaechter.LabelWidth = 140
        Me.txtPaechter.ListTimerInterval = 400
        Me.txtPaechter.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtPaechter.ListToolTipsPositionDelta_X = 10
        Me.txtPaechter.ListToolTipsPositionDelta_Y = 24
        Me.txtPaechter.Location = New System.Drawing.Point(204, 52)
        Me.txtPaechter.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPaechter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPaechter.Name = "txtPaechter"
        Me.txtPaechter.OnlySearchColumns = CType(resources.GetObject("txtPaechter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtPaechter.OwnerForm = Nothing
        Me.txtPaechter.PopupMinimumWidth = 300
        Me.txtPaechter.SearchInText = True
        Me.txtPaechter.SearchInValueMember = True
        Me.txtPaechter.SearchOnlyDisplayMember = False
        Me.txtPaechter.SelectOnFocus = True
        Me.txtPaechter.Size = New System.Drawing.Size(530, 22)
        Me.txtPaechter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtPaechter.SortedColumn = ""
        Me.txtPaechter.TabIndex = 2
        Me.txtPaechter.TagExt = Nothing
        Me.txtPaechter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPaechter.TextBackColor = System.Drawing.Color.White
        Me.txtPaechter.TextBorderColor = Color.Empty
        Me.txtPaechter.TextColor = System.Drawing.Color.Black
        Me.txtPaechter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPaechter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtPaechter.Ticks = CType(0, Long)
        Me.txtPaechter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtPaechter.Value = ""
        Me.txtPaechter.ValueMember = ""
        Me.txtPaechter.VisibleColumns = CType(resources.GetObject("txtPaechter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtPaechter.WatermarkText = ""
        '
        'txtEigentuemer
        '
        Me.txtEigentuemer.AccessibleName = "Betreuer"
        Me.txtEigentuemer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtEigentuemer.ButtonTabStop = False
        Me.txtEigentuemer.ButtonToolTip = "Eigentümer auswählen"
        Me.txtEigentuemer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEigentuemer.DataFilter = ""
        Me.txtEigentuemer.DataTable = Nothing
        Me.txtEigentuemer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtEigentuemer.DisplayMember = ""
        Me.txtEigentuemer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEigentuemer.ExcludeSearchColumns = CType(resources.GetObject("txtEigentuemer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEigentuemer.InfoText = ""
        Me.txtEigentuemer.IsButtonEnabled = True
        Me.txtEigentuemer.IsClosePopupIfNone = True
        Me.txtEigentuemer.IsLabelBold = False
        Me.txtEigentuemer.IsLabelVisible = False
        Me.txtEigentuemer.IsOpenPopupIfNone = True
        Me.txtEigentuemer.IsReadOnly = False
        Me.txtEigentuemer.IsResetTextOnValidate = True
        Me.txtEigentuemer.IsShowActiveBackColor = False
        Me.txtEigentuemer.IsShowAllIfNone = True
        Me.txtEigentuemer.IsShowAllIfOnlyOneLeft = False
        Me.txtEigentuemer.IsShowInfoTextTooltip = False
        Me.txtEigentuemer.IsShowListToolTips = True
        Me.txtEigentuemer.IsShowReadOnlyBackColor = True
        Me.txtEigentuemer.IsSorted = True
        Me.txtEigentuemer.Label = "Betreuer"
        Me.txtEigentuemer.LabelWidth = 140
        Me.txtEigentuemer.ListTimerInterval = 400
        Me.txtEigentuemer.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtEigentuemer.ListToolTipsPositionDelta_X = 10
        Me.txtEigentuemer.ListToolTipsPositionDelta_Y = 24
        Me.txtEigentuemer.Location = New System.Drawing.Point(204, 28)
        Me.txtEigentuemer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEigentuemer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEigentuemer.Name = "txtEigentuemer"
        Me.txtEigentuemer.OnlySearchColumns = CType(resources.GetObject("txtEigentuemer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEigentuemer.OwnerForm = Nothing
        Me.txtEigentuemer.PopupMinimumWidth = 300
        Me.txtEigentuemer.SearchInText = True
        Me.txtEigentuemer.SearchInValueMember = True
        Me.txtEigentuemer.SearchOnlyDisplayMember = False
        Me.txtEigentuemer.SelectOnFocus = True
        Me.txtEigentuemer.Size = New System.Drawing.Size(530, 22)
        Me.txtEigentuemer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEigentuemer.SortedColumn = ""
        Me.txtEigentuemer.TabIndex = 1
        Me.txtEigentuemer.TagExt = Nothing
        Me.txtEigentuemer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEigentuemer.TextBackColor = System.Drawing.Color.White
        Me.txtEigentuemer.TextBorderColor = Color.Empty
        Me.txtEigentuemer.TextColor = System.Drawing.Color.Black
        Me.txtEigentuemer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEigentuemer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEigentuemer.Ticks = CType(0, Long)
        Me.txtEigentuemer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtEigentuemer.Value = ""
        Me.txtEigentuemer.ValueMember = ""
        Me.txtEigentuemer.VisibleColumns = CType(resources.GetObject("txtEigentuemer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtEigentuemer.WatermarkText = ""
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.AccessibleName = "Biberrevierdetail"
        Me.txtSynchronisation.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtSynchronisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSynchronisation.ButtonTabStop = False
        Me.txtSynchronisation.ButtonToolTip = "Kastentyp auswählen"
        Me.txtSynchronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSynchronisation.DataFilter = ""
        Me.txtSynchronisation.DataTable = Nothing
        Me.txtSynchronisation.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSynchronisation.DisplayMember = ""
        Me.txtSynchronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSynchronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.InfoText = ""
        Me.txtSynchronisation.IsButtonEnabled = True
        Me.txtSynchronisation.IsClosePopupIfNone = True
        Me.txtSynchronisation.IsLabelBold = False
        Me.txtSynchronisation.IsLabelVisible = False
        Me.txtSynchronisation.IsOpenPopupIfNone = True
        Me.txtSynchronisation.IsReadOnly = False
        Me.txtSynchronisation.IsResetTextOnValidate = True
        Me.txtSynchronisation.IsShowActiveBackColor = False
        Me.txtSynchronisation.IsShowAllIfNone = True
        Me.txtSynchronisation.IsShowAllIfOnlyOneLeft = True
        Me.txtSynchronisation.IsShowInfoTextTooltip = False
        Me.txtSynchronisation.IsShowListToolTips = True
        Me.txtSynchronisation.IsShowReadOnlyBackColor = True
        Me.txtSynchronisation.IsSorted = True
        Me.txtSynchronisation.Label = "Biberrevierdetail"
        Me.txtSynchronisation.LabelWidth = 140
        Me.txtSynchronisation.ListTimerInterval = 400
        Me.txtSynchronisation.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtSynchronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSynchronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSynchronisation.Location = New System.Drawing.Point(204, 364)
        Me.txtSynchronisation.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSynchronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.OnlySearchColumns = CType(resources.GetObject("txtSynchronisation.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.OwnerForm = Nothing
        Me.txtSynchronisation.PopupMinimumWidth = 300
        Me.txtSynchronisation.SearchInText = True
        Me.txtSynchronisation.SearchInValueMember = True
        Me.txtSynchronisation.SearchOnlyDisplayMember = False
        Me.txtSynchronisation.SelectOnFocus = True
        Me.txtSynchronisation.Size = New System.Drawing.Size(530, 21)
        Me.txtSynchronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSynchronisation.SortedColumn = ""
        Me.txtSynchronisation.TabIndex = 15
        Me.txtSynchronisation.TagExt = Nothing
        Me.txtSynchronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBorderColor = Color.Empty
        Me.txtSynchronisation.TextColor = System.Drawing.Color.Black
        Me.txtSynchronisation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSynchronisation.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSynchronisation.Ticks = CType(0, Long)
        Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSynchronisation.Value = ""
        Me.txtSynchronisation.ValueMember = ""
        Me.txtSynchronisation.VisibleColumns = CType(resources.GetObject("txtSynchronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.WatermarkText = ""
        '
        'lblSynchronisation
        '
        Me.lblSynchronisation.Location = New System.Drawing.Point(6, 363)
        Me.lblSynchronisation.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSynchronisation.Name = "lblSynchronisation"
        Me.lblSynchronisation.Size = New System.Drawing.Size(97, 20)
        Me.lblSynchronisation.TabIndex = 32
        Me.lblSynchronisation.Values.Text = "Synchronisation"
        '
        'lblBiberrevierdetail
        '
        Me.lblBiberrevierdetail.Location = New System.Drawing.Point(6, 339)
        Me.lblBiberrevierdetail.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBiberrevierdetail.Name = "lblBiberrevierdetail"
        Me.lblBiberrevierdetail.Size = New System.Drawing.Size(99, 20)
        Me.lblBiberrevierdetail.TabIndex = 31
        Me.lblBiberrevierdetail.Values.Text = "Biberrevierdetail"
        '
        'lblGueltigBis
        '
        Me.lblGueltigBis.Location = New System.Drawing.Point(6, 291)
        Me.lblGueltigBis.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGueltigBis.Name = "lblGueltigBis"
        Me.lblGueltigBis.Size = New System.Drawing.Size(62, 20)
        Me.lblGueltigBis.TabIndex = 30
        Me.lblGueltigBis.Values.Text = "Gültig bis"
        '
        'lblGueltigAb
        '
        Me.lblGueltigAb.Location = New System.Drawing.Point(6, 267)
        Me.lblGueltigAb.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGueltigAb.Name = "lblGueltigAb"
        Me.lblGueltigAb.Size = New System.Drawing.Size(60, 20)
        Me.lblGueltigAb.TabIndex = 29
        Me.lblGueltigAb.Values.Text = "Gültig ab"
        '
        'lblOrtsstatus
        '
        Me.lblOrtsstatus.Location = New System.Drawing.Point(6, 243)
        Me.lblOrtsstatus.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtsstatus.Name = "lblOrtsstatus"
        Me.lblOrtsstatus.Size = New System.Drawing.Size(66, 20)
        Me.lblOrtsstatus.TabIndex = 28
        Me.lblOrtsstatus.Values.Text = "Ortsstatus"
        '
        'lblKastennummer
        '
        Me.lblKastennummer.Location = New System.Drawing.Point(6, 219)
        Me.lblKastennummer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblKastennummer.Name = "lblKastennummer"
        Me.lblKastennummer.Size = New System.Drawing.Size(93, 20)
        Me.lblKastennummer.TabIndex = 27
        Me.lblKastennummer.Values.Text = "Kastennummer"
        '
        'lblKastentyp
        '
        Me.lblKastentyp.Location = New System.Drawing.Point(6, 195)
        Me.lblKastentyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblKastentyp.Name = "lblKastentyp"
        Me.lblKastentyp.Size = New System.Drawing.Size(64, 20)
        Me.lblKastentyp.TabIndex = 26
        Me.lblKastentyp.Values.Text = "Kastentyp"
        '
        'lblEinzugsgebiet
        '
        Me.lblEinzugsgebiet.Location = New System.Drawing.Point(6, 171)
        Me.lblEinzugsgebiet.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblEinzugsgebiet.Name = "lblEinzugsgebiet"
        Me.lblEinzugsgebiet.Size = New System.Drawing.Size(87, 20)
        Me.lblEinzugsgebiet.TabIndex = 25
        Me.lblEinzugsgebiet.Values.Text = "Einzugsgebiet"
        '
        'lblGewaessertyp
        '
        Me.lblGewaessertyp.Location = New System.Drawing.Point(6, 147)
        Me.lblGewaessertyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGewaessertyp.Name = "lblGewaessertyp"
        Me.lblGewaessertyp.Size = New System.Drawing.Size(79, 20)
        Me.lblGewaessertyp.TabIndex = 24
        Me.lblGewaessertyp.Values.Text = "Gewässertyp"
        '
        'lblGewaesser
        '
        Me.lblGewaesser.Location = New System.Drawing.Point(6, 123)
        Me.lblGewaesser.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGewaesser.Name = "lblGewaesser"
        Me.lblGewaesser.Size = New System.Drawing.Size(62, 20)
        Me.lblGewaesser.TabIndex = 23
        Me.lblGewaesser.Values.Text = "Gewässer"
        '
        'lblNaturraum
        '
        Me.lblNaturraum.Location = New System.Drawing.Point(6, 99)
        Me.lblNaturraum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNaturraum.Name = "lblNaturraum"
        Me.lblNaturraum.Size = New System.Drawing.Size(70, 20)
        Me.lblNaturraum.TabIndex = 22
        Me.lblNaturraum.Values.Text = "Naturraum"
        '
        'lblLandschaftstyp
        '
        Me.lblLandschaftstyp.Location = New System.Drawing.Point(6, 75)
        Me.lblLandschaftstyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLandschaftstyp.Name = "lblLandschaftstyp"
        Me.lblLandschaftstyp.Size = New System.Drawing.Size(92, 20)
        Me.lblLandschaftstyp.TabIndex = 21
        Me.lblLandschaftstyp.Values.Text = "Landschaftstyp"
        '
        'lblBetreuer
        '
        Me.lblBetreuer.Location = New System.Drawing.Point(6, 3)
        Me.lblBetreuer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBetreuer.Name = "lblBetreuer"
        Me.lblBetreuer.Size = New System.Drawing.Size(57, 20)
        Me.lblBetreuer.TabIndex = 20
        Me.lblBetreuer.Values.Text = "Betreuer"
        '
        'txtBiberrevierdetail
        '
        Me.txtBiberrevierdetail.AccessibleName = "Biberrevierdetail"
        Me.txtBiberrevierdetail.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtBiberrevierdetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBiberrevierdetail.ButtonTabStop = False
        Me.txtBiberrevierdetail.ButtonToolTip = "Kastentyp auswählen"
        Me.txtBiberrevierdetail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBiberrevierdetail.DataFilter = ""
        Me.txtBiberrevierdetail.DataTable = Nothing
        Me.txtBiberrevierdetail.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBiberrevierdetail.DisplayMember = ""
        Me.txtBiberrevierdetail.ExcludeSearchColumns = CType(resources.GetObject("txtBiberrevierdetail.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiberrevierdetail.InfoText = ""
        Me.txtBiberrevierdetail.IsButtonEnabled = True
        Me.txtBiberrevierdetail.IsClosePopupIfNone = True
        Me.txtBiberrevierdetail.IsLabelBold = False
        Me.txtBiberrevierdetail.IsLabelVisible = False
        Me.txtBiberrevierdetail.IsOpenPopupIfNone = True
        Me.txtBiberrevierdetail.IsReadOnly = False
        Me.txtBiberrevierdetail.IsResetTextOnValidate = True
        Me.txtBiberrevierdetail.IsShowActiveBackColor = False
        Me.txtBiberrevierdetail.IsShowAllIfNone = True
        Me.txtBiberrevierdetail.IsShowAllIfOnlyOneLeft = True
        Me.txtBiberrevierdetail.IsShowInfoTextTooltip = False
        Me.txtBiberrevierdetail.IsShowListToolTips = True
        Me.txtBiberrevierdetail.IsShowReadOnlyBackColor = True
        Me.txtBiberrevierdetail.IsSorted = True
        Me.txtBiberrevierdetail.Label = "Biberrevierdetail"
        Me.txtBiberrevierdetail.LabelWidth = 140
        Me.txtBiberrevierdetail.ListTimerInterval = 400
        Me.txtBiberrevierdetail.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtBiberrevierdetail.ListToolTipsPositionDelta_X = 10
        Me.txtBiberrevierdetail.ListToolTipsPositionDelta_Y = 24
        Me.txtBiberrevierdetail.Location = New System.Drawing.Point(204, 340)
        Me.txtBiberrevierdetail.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBiberrevierdetail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBiberrevierdetail.Name = "txtBiberrevierdetail"
        Me.txtBiberrevierdetail.OnlySearchColumns = CType(resources.GetObject("txtBiberrevierdetail.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiberrevierdetail.OwnerForm = Me
        Me.txtBiberrevierdetail.PopupMinimumWidth = 300
        Me.txtBiberrevierdetail.SearchInText = True
        Me.txtBiberrevierdetail.SearchInValueMember = True
        Me.txtBiberrevierdetail.SearchOnlyDisplayMember = False
        Me.txtBiberrevierdetail.SelectOnFocus = True
        Me.txtBiberrevierdetail.Size = New System.Drawing.Size(530, 21)
        Me.txtBiberrevierdetail.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBiberrevierdetail.SortedColumn = ""
        Me.txtBiberrevierdetail.TabIndex = 14
        Me.txtBiberrevierdetail.TagExt = Nothing
        Me.txtBiberrevierdetail.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBiberrevierdetail.TextBackColor = System.Drawing.Color.White
        Me.txtBiberrevierdetail.TextBorderColor = Color.Empty
        Me.txtBiberrevierdetail.TextColor = System.Drawing.Color.Black
        Me.txtBiberrevierdetail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBiberrevierdetail.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBiberrevierdetail.Ticks = CType(0, Long)
        Me.txtBiberrevierdetail.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBiberrevierdetail.Value = ""
        Me.txtBiberrevierdetail.ValueMember = ""
        Me.txtBiberrevierdetail.VisibleColumns = CType(resources.GetObject("txtBiberrevierdetail.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiberrevierdetail.WatermarkText = ""
        '
        'txtGueltigBis
        '
        Me.txtGueltigBis.AccessibleName = "Gültig bis"
        Me.txtGueltigBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGueltigBis.AllowedChars = "0123456789.: "
        Me.txtGueltigBis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGueltigBis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGueltigBis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGueltigBis.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGueltigBis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGueltigBis.ButtonImageUser = Nothing
        Me.txtGueltigBis.ButtonTabStop = False
        Me.txtGueltigBis.ButtonToolTip = ""
        Me.txtGueltigBis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGueltigBis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtGueltigBis.ContextMenuInt = Nothing
        Me.txtGueltigBis.DisplayMember = ""
        Me.txtGueltigBis.DisplayText = ""
        Me.txtGueltigBis.DropDownWidth = 80
        Me.txtGueltigBis.EingabeToolTip = ""
        Me.txtGueltigBis.Einheit = "Label1"
        Me.txtGueltigBis.EinheitWidth = 30
        Me.txtGueltigBis.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGueltigBis.FileDialog_FilterIndex = 1
        Me.txtGueltigBis.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGueltigBis.FileDialog_ShowNewFolderButton = True
        Me.txtGueltigBis.ForeColor = System.Drawing.Color.Coral
        Me.txtGueltigBis.IsButtonEnabled = True
        Me.txtGueltigBis.IsButtonVisible = True
        Me.txtGueltigBis.IsCheckForDistinctValues = True
        Me.txtGueltigBis.IsCheckForListItems = False
        Me.txtGueltigBis.IsDisableEvents = False
        Me.txtGueltigBis.IsEinheitVisible = False
        Me.txtGueltigBis.IsLabelBold = False
        Me.txtGueltigBis.IsLabelVisible = False
        Me.txtGueltigBis.IsMultiLine = False
        Me.txtGueltigBis.IsReadOnly = False
        Me.txtGueltigBis.IsShowActiveBackColor = False
        Me.txtGueltigBis.IsShowReadOnlyBackColor = True
        Me.txtGueltigBis.IsSorted = True
        Me.txtGueltigBis.IsUseAdjustWidthComboBox = True
        Me.txtGueltigBis.Label = "Gültig bis"
        Me.txtGueltigBis.LabelWidth = 140
        Me.txtGueltigBis.Location = New System.Drawing.Point(204, 292)
        Me.txtGueltigBis.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGueltigBis.MaxLength = 16
        Me.txtGueltigBis.Name = "txtGueltigBis"
        Me.txtGueltigBis.OLEDBConnection = Nothing
        Me.txtGueltigBis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGueltigBis.SelectOnFocus = True
        Me.txtGueltigBis.SelectSQL = ""
        Me.txtGueltigBis.Size = New System.Drawing.Size(530, 21)
        Me.txtGueltigBis.TabIndex = 12
        Me.txtGueltigBis.TagExt = Nothing
        Me.txtGueltigBis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGueltigBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGueltigBis.TextBackColor = System.Drawing.Color.White
        Me.txtGueltigBis.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGueltigBis.TextColor = System.Drawing.Color.Black
        Me.txtGueltigBis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGueltigBis.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGueltigBis.Type = NORNERIO.Standard.Controls.Eingabe.eType.DatumUhrzeit
        Me.txtGueltigBis.Value = ""
        Me.txtGueltigBis.ValueMember = ""
        '
        'txtGueltigAb
        '
        Me.txtGueltigAb.AccessibleName = "Gültig ab"
        Me.txtGueltigAb.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGueltigAb.AllowedChars = "0123456789.: "
        Me.txtGueltigAb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGueltigAb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGueltigAb.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGueltigAb.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGueltigAb.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGueltigAb.ButtonImageUser = Nothing
        Me.txtGueltigAb.ButtonTabStop = False
        Me.txtGueltigAb.ButtonToolTip = ""
        Me.txtGueltigAb.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGueltigAb.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtGueltigAb.ContextMenuInt = Nothing
        Me.txtGueltigAb.DisplayMember = ""
        Me.txtGueltigAb.DisplayText = ""
        Me.txtGueltigAb.DropDownWidth = 80
        Me.txtGueltigAb.EingabeToolTip = ""
        Me.txtGueltigAb.Einheit = "Label1"
        Me.txtGueltigAb.EinheitWidth = 30
        Me.txtGueltigAb.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGueltigAb.FileDialog_FilterIndex = 1
        Me.txtGueltigAb.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGueltigAb.FileDialog_ShowNewFolderButton = True
        Me.txtGueltigAb.ForeColor = System.Drawing.Color.Coral
        Me.txtGueltigAb.IsButtonEnabled = True
        Me.txtGueltigAb.IsButtonVisible = True
        Me.txtGueltigAb.IsCheckForDistinctValues = True
        Me.txtGueltigAb.IsCheckForListItems = False
        Me.txtGueltigAb.IsDisableEvents = False
        Me.txtGueltigAb.IsEinheitVisible = False
        Me.txtGueltigAb.IsLabelBold = False
        Me.txtGueltigAb.IsLabelVisible = False
        Me.txtGueltigAb.IsMultiLine = False
        Me.txtGueltigAb.IsReadOnly = False
        Me.txtGueltigAb.IsShowActiveBackColor = False
        Me.txtGueltigAb.IsShowReadOnlyBackColor = True
        Me.txtGueltigAb.IsSorted = True
        Me.txtGueltigAb.IsUseAdjustWidthComboBox = True
        Me.txtGueltigAb.Label = "Gültig ab"
        Me.txtGueltigAb.LabelWidth = 140
        Me.txtGueltigAb.Location = New System.Drawing.Point(204, 268)
        Me.txtGueltigAb.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGueltigAb.MaxLength = 16
        Me.txtGueltigAb.Name = "txtGueltigAb"
        Me.txtGueltigAb.OLEDBConnection = Nothing
        Me.txtGueltigAb.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGueltigAb.SelectOnFocus = True
        Me.txtGueltigAb.SelectSQL = ""
        Me.txtGueltigAb.Size = New System.Drawing.Size(530, 21)
        Me.txtGueltigAb.TabIndex = 11
        Me.txtGueltigAb.TagExt = Nothing
        Me.txtGueltigAb.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGueltigAb.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGueltigAb.TextBackColor = System.Drawing.Color.White
        Me.txtGueltigAb.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGueltigAb.TextColor = System.Drawing.Color.Black
        Me.txtGueltigAb.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGueltigAb.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGueltigAb.Type = NORNERIO.Standard.Controls.Eingabe.eType.DatumUhrzeit
        Me.txtGueltigAb.Value = ""
        Me.txtGueltigAb.ValueMember = ""
        '
        'txtOrtsstatus
        '
        Me.txtOrtsstatus.AccessibleName = "Status"
        Me.txtOrtsstatus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtOrtsstatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrtsstatus.ButtonTabStop = False
        Me.txtOrtsstatus.ButtonToolTip = "Status auswählen"
        Me.txtOrtsstatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtsstatus.DataFilter = ""
        Me.txtOrtsstatus.DataTable = Nothing
        Me.txtOrtsstatus.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtOrtsstatus.DisplayMember = ""
        Me.txtOrtsstatus.ExcludeSearchColumns = CType(resources.GetObject("txtOrtsstatus.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrtsstatus.InfoText = ""
        Me.txtOrtsstatus.IsButtonEnabled = True
        Me.txtOrtsstatus.IsClosePopupIfNone = True
        Me.txtOrtsstatus.IsLabelBold = False
        Me.txtOrtsstatus.IsLabelVisible = False
        Me.txtOrtsstatus.IsOpenPopupIfNone = True
        Me.txtOrtsstatus.IsReadOnly = False
        Me.txtOrtsstatus.IsResetTextOnValidate = True
        Me.txtOrtsstatus.IsShowActiveBackColor = False
        Me.txtOrtsstatus.IsShowAllIfNone = True
        Me.txtOrtsstatus.IsShowAllIfOnlyOneLeft = True
        Me.txtOrtsstatus.IsShowInfoTextTooltip = False
        Me.txtOrtsstatus.IsShowListToolTips = True
        Me.txtOrtsstatus.IsShowReadOnlyBackColor = True
        Me.txtOrtsstatus.IsSorted = True
        Me.txtOrtsstatus.Label = "Status"
        Me.txtOrtsstatus.LabelWidth = 140
        Me.txtOrtsstatus.ListTimerInterval = 400
        Me.txtOrtsstatus.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtOrtsstatus.ListToolTipsPositionDelta_X = 10
        Me.txtOrtsstatus.ListToolTipsPositionDelta_Y = 24
        Me.txtOrtsstatus.Location = New System.Drawing.Point(204, 244)
        Me.txtOrtsstatus.Margin = New System.Windows.Forms.Padding(1)
        Me.txtOrtsstatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrtsstatus.Name = "txtOrtsstatus"
        Me.txtOrtsstatus.OnlySearchColumns = CType(resources.GetObject("txtOrtsstatus.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrtsstatus.OwnerForm = Nothing
        Me.txtOrtsstatus.PopupMinimumWidth = 300
    End Sub
End Class
