Partial Class Beobachtung
	Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Beobachtung))
        '
        'txtSammlung
        '
        Me.txtSammlung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.OnlySearchColumns = CType(resources.GetObject("txtSammlung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.OwnerForm = Nothing
        Me.txtSammlung.PopupMinimumWidth = 300
        Me.txtSammlung.SearchInText = True
        Me.txtSammlung.SearchInValueMember = True
        Me.txtSammlung.SearchOnlyDisplayMember = False
        Me.txtSammlung.SelectOnFocus = True
        Me.txtSammlung.Size = New System.Drawing.Size(148, 24)
        Me.txtSammlung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSammlung.SortedColumn = ""
        Me.txtSammlung.TabIndex = 7
        Me.txtSammlung.TagExt = Nothing
        Me.txtSammlung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextBorderColor = Nothing
        Me.txtSammlung.TextColor = System.Drawing.Color.Black
        Me.txtSammlung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSammlung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSammlung.Ticks = 0
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtSammlung.Value = ""
        Me.txtSammlung.ValueMember = ""
        Me.txtSammlung.VisibleColumns = CType(resources.GetObject("txtSammlung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.WatermarkText = ""
        '
        'txtBestimmer
        '
        Me.txtBestimmer.AccessibleName = "Beobachter"
        Me.txtBestimmer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBestimmer.ButtonTabStop = False
        Me.txtBestimmer.ButtonToolTip = "Bestimmer suchen..."
        Me.txtBestimmer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBestimmer.DataFilter = ""
        Me.txtBestimmer.DataTable = Nothing
        Me.txtBestimmer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBestimmer.DisplayMember = ""
        Me.txtBestimmer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBestimmer.ExcludeSearchColumns = CType(resources.GetObject("txtBestimmer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.InfoText = ""
        Me.txtBestimmer.IsButtonEnabled = True
        Me.txtBestimmer.IsClosePopupIfNone = True
        Me.txtBestimmer.IsLabelBold = False
        Me.txtBestimmer.IsLabelVisible = False
        Me.txtBestimmer.IsOpenPopupIfNone = True
        Me.txtBestimmer.IsReadOnly = False
        Me.txtBestimmer.IsResetTextOnValidate = True
        Me.txtBestimmer.IsShowActiveBackColor = False
        Me.txtBestimmer.IsShowAllIfNone = True
        Me.txtBestimmer.IsShowAllIfOnlyOneLeft = False
        Me.txtBestimmer.IsShowInfoTextTooltip = False
        Me.txtBestimmer.IsShowListToolTips = True
        Me.txtBestimmer.IsShowReadOnlyBackColor = True
        Me.txtBestimmer.IsSorted = True
        Me.txtBestimmer.Label = "Beobachter"
        Me.txtBestimmer.LabelWidth = 80
        Me.txtBestimmer.ListTimerInterval = 200
        Me.txtBestimmer.ListToolTipsDelay = 1000
        Me.txtBestimmer.ListToolTipsPositionDelta_X = 10
        Me.txtBestimmer.ListToolTipsPositionDelta_Y = 24
        Me.txtBestimmer.Location = New System.Drawing.Point(347, 24)
        Me.txtBestimmer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBestimmer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBestimmer.Name = "txtBestimmer"
        Me.txtBestimmer.OnlySearchColumns = CType(resources.GetObject("txtBestimmer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.OwnerForm = Nothing
        Me.txtBestimmer.PopupMinimumWidth = 300
        Me.txtBestimmer.SearchInText = True
        Me.txtBestimmer.SearchInValueMember = True
        Me.txtBestimmer.SearchOnlyDisplayMember = False
        Me.txtBestimmer.SelectOnFocus = True
        Me.txtBestimmer.Size = New System.Drawing.Size(148, 24)
        Me.txtBestimmer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBestimmer.SortedColumn = ""
        Me.txtBestimmer.TabIndex = 4
        Me.txtBestimmer.TagExt = Nothing
        Me.txtBestimmer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBestimmer.TextBackColor = System.Drawing.Color.White
        Me.txtBestimmer.TextBorderColor = Nothing
        Me.txtBestimmer.TextColor = System.Drawing.Color.Black
        Me.txtBestimmer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBestimmer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBestimmer.Ticks = 0
        Me.txtBestimmer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBestimmer.Value = ""
        Me.txtBestimmer.ValueMember = ""
        Me.txtBestimmer.VisibleColumns = CType(resources.GetObject("txtBestimmer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.WatermarkText = ""
        '
        'lblMonat
        '
        Me.lblMonat.Location = New System.Drawing.Point(259, 0)
        Me.lblMonat.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblMonat.Name = "lblMonat"
        Me.lblMonat.Size = New System.Drawing.Size(73, 20)
        Me.lblMonat.TabIndex = 0
        Me.lblMonat.Values.Text = "Monat/Jahr"
        '
        'lblBestimmer
        '
        Me.lblBestimmer.Location = New System.Drawing.Point(259, 24)
        Me.lblBestimmer.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblBestimmer.Name = "lblBestimmer"
        Me.lblBestimmer.Size = New System.Drawing.Size(69, 20)
        Me.lblBestimmer.TabIndex = 11
        Me.lblBestimmer.Values.Text = "Bestimmer"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(3, 0)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 7
        Me.lblDatum.Values.Text = "Datum"
        '
        'lblHerkunft
        '
        Me.lblHerkunft.Location = New System.Drawing.Point(3, 72)
        Me.lblHerkunft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerkunft.Name = "lblHerkunft"
        Me.lblHerkunft.Size = New System.Drawing.Size(58, 20)
        Me.lblHerkunft.TabIndex = 6
        Me.lblHerkunft.Values.Text = "Herkunft"
        '
        'lblQuelle
        '
        Me.lblQuelle.Location = New System.Drawing.Point(3, 48)
        Me.lblQuelle.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblQuelle.Name = "lblQuelle"
        Me.lblQuelle.Size = New System.Drawing.Size(46, 20)
        Me.lblQuelle.TabIndex = 5
        Me.lblQuelle.Values.Text = "Quelle"
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Herkunft suchen..."
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtHerkunft.DisplayMember = ""
        Me.txtHerkunft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHerkunft.ExcludeSearchColumns = CType(resources.GetObject("txtHerkunft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.InfoText = ""
        Me.txtHerkunft.IsButtonEnabled = True
        Me.txtHerkunft.IsClosePopupIfNone = True
        Me.txtHerkunft.IsLabelBold = False
        Me.txtHerkunft.IsLabelVisible = False
        Me.txtHerkunft.IsOpenPopupIfNone = True
        Me.txtHerkunft.IsReadOnly = False
        Me.txtHerkunft.IsResetTextOnValidate = True
        Me.txtHerkunft.IsShowActiveBackColor = False
        Me.txtHerkunft.IsShowAllIfNone = True
        Me.txtHerkunft.IsShowAllIfOnlyOneLeft = False
        Me.txtHerkunft.IsShowInfoTextTooltip = False
        Me.txtHerkunft.IsShowListToolTips = True
        Me.txtHerkunft.IsShowReadOnlyBackColor = True
        Me.txtHerkunft.IsSorted = True
        Me.txtHerkunft.Label = "Herkunft"
        Me.txtHerkunft.LabelWidth = 80
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(100, 72)
        Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(147, 24)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 8
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = 0
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'txtQuelle
        '
        Me.txtQuelle.AccessibleName = "Quelle"
        Me.txtQuelle.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQuelle.ButtonTabStop = False
        Me.txtQuelle.ButtonToolTip = "Quelle suchen..."
        Me.txtQuelle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQuelle.DataFilter = ""
        Me.txtQuelle.DataTable = Nothing
        Me.txtQuelle.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtQuelle.DisplayMember = ""
        Me.txtQuelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuelle.ExcludeSearchColumns = CType(resources.GetObject("txtQuelle.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.InfoText = ""
        Me.txtQuelle.IsButtonEnabled = True
        Me.txtQuelle.IsClosePopupIfNone = True
        Me.txtQuelle.IsLabelBold = False
        Me.txtQuelle.IsLabelVisible = False
        Me.txtQuelle.IsOpenPopupIfNone = True
        Me.txtQuelle.IsReadOnly = False
        Me.txtQuelle.IsResetTextOnValidate = True
        Me.txtQuelle.IsShowActiveBackColor = False
        Me.txtQuelle.IsShowAllIfNone = True
        Me.txtQuelle.IsShowAllIfOnlyOneLeft = False
        Me.txtQuelle.IsShowInfoTextTooltip = False
        Me.txtQuelle.IsShowListToolTips = True
        Me.txtQuelle.IsShowReadOnlyBackColor = True
        Me.txtQuelle.IsSorted = True
        Me.txtQuelle.Label = "Quelle"
        Me.txtQuelle.LabelWidth = 80
        Me.txtQuelle.ListTimerInterval = 200
        Me.txtQuelle.ListToolTipsDelay = 1000
        Me.txtQuelle.ListToolTipsPositionDelta_X = 10
        Me.txtQuelle.ListToolTipsPositionDelta_Y = 24
        Me.txtQuelle.Location = New System.Drawing.Point(100, 48)
        Me.txtQuelle.Margin = New System.Windows.Forms.Padding(0)
        Me.txtQuelle.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQuelle.Name = "txtQuelle"
        Me.txtQuelle.OnlySearchColumns = CType(resources.GetObject("txtQuelle.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.OwnerForm = Nothing
        Me.txtQuelle.PopupMinimumWidth = 300
        Me.txtQuelle.SearchInText = True
        Me.txtQuelle.SearchInValueMember = True
        Me.txtQuelle.SearchOnlyDisplayMember = False
        Me.txtQuelle.SelectOnFocus = True
        Me.txtQuelle.Size = New System.Drawing.Size(147, 24)
        Me.txtQuelle.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuelle.SortedColumn = ""
        Me.txtQuelle.TabIndex = 6
        Me.txtQuelle.TagExt = Nothing
        Me.txtQuelle.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQuelle.TextBackColor = System.Drawing.Color.White
        Me.txtQuelle.TextBorderColor = Nothing
        Me.txtQuelle.TextColor = System.Drawing.Color.Black
        Me.txtQuelle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQuelle.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQuelle.Ticks = 0
        Me.txtQuelle.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtQuelle.Value = ""
        Me.txtQuelle.ValueMember = ""
        Me.txtQuelle.VisibleColumns = CType(resources.GetObject("txtQuelle.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.WatermarkText = ""
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.DataFilter = ""
        Me.txtBeobachter.DataTable = Nothing
        Me.txtBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBeobachter.ExcludeSearchColumns = CType(resources.GetObject("txtBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.InfoText = ""
        Me.txtBeobachter.IsButtonEnabled = True
        Me.txtBeobachter.IsClosePopupIfNone = True
        Me.txtBeobachter.IsLabelBold = False
        Me.txtBeobachter.IsLabelVisible = False
        Me.txtBeobachter.IsOpenPopupIfNone = True
        Me.txtBeobachter.IsReadOnly = False
        Me.txtBeobachter.IsResetTextOnValidate = True
        Me.txtBeobachter.IsShowActiveBackColor = False
        Me.txtBeobachter.IsShowAllIfNone = True
        Me.txtBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.txtBeobachter.IsShowInfoTextTooltip = False
        Me.txtBeobachter.IsShowListToolTips = True
        Me.txtBeobachter.IsShowReadOnlyBackColor = True
        Me.txtBeobachter.IsSorted = True
        Me.txtBeobachter.Label = "Beobachter"
        Me.txtBeobachter.LabelWidth = 80
        Me.txtBeobachter.ListTimerInterval = 200
        Me.txtBeobachter.ListToolTipsDelay = 1000
        Me.txtBeobachter.ListToolTipsPositionDelta_X = 10
        Me.txtBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.txtBeobachter.Location = New System.Drawing.Point(100, 24)
        Me.txtBeobachter.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OnlySearchColumns = CType(resources.GetObject("txtBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.OwnerForm = Nothing
        Me.txtBeobachter.PopupMinimumWidth = 300
        Me.txtBeobachter.SearchInText = True
        Me.txtBeobachter.SearchInValueMember = True
        Me.txtBeobachter.SearchOnlyDisplayMember = False
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.Size = New System.Drawing.Size(147, 24)
        Me.txtBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeobachter.SortedColumn = ""
        Me.txtBeobachter.TabIndex = 3
        Me.txtBeobachter.TagExt = Nothing
        Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBorderColor = Nothing
        Me.txtBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeobachter.Ticks = 0
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        Me.txtBeobachter.VisibleColumns = CType(resources.GetObject("txtBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.WatermarkText = ""
        '
        'lblBeobachter
        '
        Me.lblBeobachter.Location = New System.Drawing.Point(3, 24)
        Me.lblBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBeobachter.Name = "lblBeobachter"
        Me.lblBeobachter.Size = New System.Drawing.Size(72, 20)
        Me.lblBeobachter.TabIndex = 4
        Me.lblBeobachter.Values.Text = "Beobachter"
        '
        'lblSyncronisation
        '
        Me.lblSyncronisation.Location = New System.Drawing.Point(259, 72)
        Me.lblSyncronisation.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblSyncronisation.Name = "lblSyncronisation"
        Me.lblSyncronisation.Size = New System.Drawing.Size(88, 20)
        Me.lblSyncronisation.TabIndex = 9
        Me.lblSyncronisation.Values.Text = "Synchronisation"
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleName = "Label1"
        Me.txtDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatum.AllowedChars = "0123456789.: "
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatum.ButtonImageUser = Nothing
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = "Datum auswählen..."
        Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatum.ContextMenuInt = Nothing
        Me.txtDatum.DisplayMember = ""
        Me.txtDatum.DisplayText = ""
        Me.txtDatum.DropDownWidth = 80
        Me.txtDatum.EingabeToolTip = ""
        Me.txtDatum.Einheit = "Label1"
        Me.txtDatum.EinheitWidth = 30
        Me.txtDatum.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatum.FileDialog_FilterIndex = 1
        Me.txtDatum.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatum.FileDialog_ShowNewFolderButton = True
        Me.txtDatum.ForeColor = System.Drawing.Color.Coral
        Me.txtDatum.IsButtonEnabled = True
        Me.txtDatum.IsButtonVisible = True
        Me.txtDatum.IsCheckForDistinctValues = True
        Me.txtDatum.IsCheckForListItems = False
        Me.txtDatum.IsDisableEvents = False
        Me.txtDatum.IsEinheitVisible = False
        Me.txtDatum.IsLabelBold = False
        Me.txtDatum.IsLabelVisible = False
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = False
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsShowReadOnlyBackColor = True
        Me.txtDatum.IsSorted = True
        Me.txtDatum.IsUseAdjustWidthComboBox = True
        Me.txtDatum.Label = "Label1"
        Me.txtDatum.LabelWidth = 120
        Me.txtDatum.Location = New System.Drawing.Point(100, 0)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatum.MaxLength = 16
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(147, 21)
        Me.txtDatum.TabIndex = 0
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextBorderColor = Nothing
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'lblSammlung
        '
        Me.lblSammlung.Location = New System.Drawing.Point(259, 48)
        Me.lblSammlung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblSammlung.Name = "lblSammlung"
        Me.lblSammlung.Size = New System.Drawing.Size(69, 20)
        Me.lblSammlung.TabIndex = 10
        Me.lblSammlung.Values.Text = "Sammlung"
        '
        'tlpMiddle
        '
        Me.tlpMiddle.ColumnCount = 2
        Me.tlpMiddle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMiddle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMiddle.Controls.Add(Me.HeaderArtData, 0, 0)
        Me.tlpMiddle.Controls.Add(Me.HeaderOrt, 0, 0)
        Me.tlpMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMiddle.Location = New System.Drawing.Point(3, 267)
        Me.tlpMiddle.Name = "tlpMiddle"
        Me.tlpMiddle.RowCount = 1
        Me.tlpMiddle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMiddle.Size = New System.Drawing.Size(1047, 345)
        Me.tlpMiddle.TabIndex = 1
        '
        'HeaderArtData
        '
        Me.HeaderArtData.AllowButtonSpecToolTips = True
        Me.HeaderArtData.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdArtLiteratur, Me.cmdArtSearch, Me.cmdArtMenu})
        Me.HeaderArtData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderArtData.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderArtData.HeaderVisibleSecondary = False
        Me.HeaderArtData.Location = New System.Drawing.Point(526, 3)
        Me.HeaderArtData.Name = "HeaderArtData"
        '
        'HeaderArtData.Panel
        '
        Me.HeaderArtData.Panel.Controls.Add(Me.tlpArt)
        Me.HeaderArtData.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderArtData.Size = New System.Drawing.Size(518, 339)
        Me.HeaderArtData.TabIndex = 3
        Me.HeaderArtData.ValuesPrimary.Heading = "Artspezifische Angaben"
        Me.HeaderArtData.ValuesPrimary.Image = Nothing
        '
        'cmdArtLiteratur
        '
        Me.cmdArtLiteratur.Image = CType(resources.GetObject("cmdArtLiteratur.Image"), System.Drawing.Image)
        Me.cmdArtLiteratur.ToolTipBody = "Zeigt die Literaturzitate zur ausgewählten Art an."
        Me.cmdArtLiteratur.UniqueName = "C43F3D171F504E7CB3B1FEC406789DA3"
        '
        'cmdArtSearch
        '
        Me.cmdArtSearch.Image = CType(resources.GetObject("cmdArtSearch.Image"), System.Drawing.Image)
        Me.cmdArtSearch.ToolTipBody = "Art suchen"
        Me.cmdArtSearch.UniqueName = "A6F6F4CEDAA947D8179C73A82D2C5DD7"
        '
        'cmdArtMenu
        '
        Me.cmdArtMenu.Image = CType(resources.GetObject("cmdArtMenu.Image"), System.Drawing.Image)
        Me.cmdArtMenu.ToolTipBody = "Weitere Funktionen"
        Me.cmdArtMenu.UniqueName = "24CAF9025CA14C62F68313AC008E4CAF"
        '
        'tlpArt
        '
        Me.tlpArt.ColumnCount = 3
        Me.tlpArt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.tlpArt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpArt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpArt.Controls.Add(Me.txtDeckungsgrad, 2, 10)
        Me.tlpArt.Controls.Add(Me.txtTraegerbaum, 1, 10)
        Me.tlpArt.Controls.Add(Me.lblTraegerbaum, 0, 10)
        Me.tlpArt.Controls.Add(Me.txtSubstratzustand, 2, 9)
        Me.tlpArt.Controls.Add(Me.txtSubstrat, 1, 9)
        Me.tlpArt.Controls.Add(Me.lblSubstrat, 0, 9)
        Me.tlpArt.Controls.Add(Me.txtAlter, 2, 1)
        Me.tlpArt.Controls.Add(Me.txtNachweissicherheit, 2, 5)
        Me.tlpArt.Controls.Add(Me.txtEinheit, 1, 5)
        Me.tlpArt.Controls.Add(Me.lblEinheit, 0, 5)
        Me.tlpArt.Controls.Add(Me.txtDetails, 1, 7)
        Me.tlpArt.Controls.Add(Me.txtAnzahlWeiblich, 2, 6)
        Me.tlpArt.Controls.Add(Me.txtAnzahlMaennlich, 1, 6)
        Me.tlpArt.Controls.Add(Me.txtArtExtended, 2, 0)
        Me.tlpArt.Controls.Add(Me.chkAllochthonie, 0, 8)
        Me.tlpArt.Controls.Add(Me.lblDetails, 0, 7)
        Me.tlpArt.Controls.Add(Me.lblAnzahlMaennlichWeiblich, 0, 6)
        Me.tlpArt.Controls.Add(Me.txtGenauigkeitAnzahl, 1, 4)
        Me.tlpArt.Controls.Add(Me.lblAnzahlEinheit, 0, 4)
        Me.tlpArt.Controls.Add(Me.txtArt, 1, 0)
        Me.tlpArt.Controls.Add(Me.txtQuartier, 2, 3)
        Me.tlpArt.Controls.Add(Me.txtQualitaet, 2, 2)
        Me.tlpArt.Controls.Add(Me.lblArt, 0, 0)
        Me.tlpArt.Controls.Add(Me.lblReproduktionQuartier, 0, 3)
        Me.tlpArt.Controls.Add(Me.lblVerhaltenQualitaet, 0, 2)
        Me.tlpArt.Controls.Add(Me.txtReproduktion, 1, 3)
        Me.tlpArt.Controls.Add(Me.txtVerhalten, 1, 2)
        Me.tlpArt.Controls.Add(Me.txtNachweistyp, 1, 1)
        Me.tlpArt.Controls.Add(Me.lblNachweistyp, 0, 1)
        Me.tlpArt.Controls.Add(Me.Anzahl, 2, 4)
        Me.tlpArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpArt.Location = New System.Drawing.Point(10, 10)
        Me.tlpArt.Name = "tlpArt"
        Me.tlpArt.RowCount = 11
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpArt.Size = New System.Drawing.Size(496, 292)
        Me.tlpArt.TabIndex = 1
        '
        'txtDeckungsgrad
        '
        Me.txtDeckungsgrad.AccessibleName = "Herkunft"
        Me.txtDeckungsgrad.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtDeckungsgrad.ButtonTabStop = False
        Me.txtDeckungsgrad.ButtonToolTip = "Deckungsgrad suchen..."
        Me.txtDeckungsgrad.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDeckungsgrad.DataFilter = ""
        Me.txtDeckungsgrad.DataTable = Nothing
        Me.txtDeckungsgrad.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtDeckungsgrad.DisplayMember = ""
        Me.txtDeckungsgrad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDeckungsgrad.ExcludeSearchColumns = CType(resources.GetObject("txtDeckungsgrad.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDeckungsgrad.InfoText = ""
        Me.txtDeckungsgrad.IsButtonEnabled = True
        Me.txtDeckungsgrad.IsClosePopupIfNone = True
        Me.txtDeckungsgrad.IsLabelBold = False
        Me.txtDeckungsgrad.IsLabelVisible = False
        Me.txtDeckungsgrad.IsOpenPopupIfNone = True
        Me.txtDeckungsgrad.IsReadOnly = False
        Me.txtDeckungsgrad.IsResetTextOnValidate = True
        Me.txtDeckungsgrad.IsShowActiveBackColor = False
        Me.txtDeckungsgrad.IsShowAllIfNone = True
        Me.txtDeckungsgrad.IsShowAllIfOnlyOneLeft = False
        Me.txtDeckungsgrad.IsShowInfoTextTooltip = False
        Me.txtDeckungsgrad.IsShowListToolTips = True
        Me.txtDeckungsgrad.IsShowReadOnlyBackColor = True
        Me.txtDeckungsgrad.IsSorted = True
        Me.txtDeckungsgrad.Label = "Herkunft"
        Me.txtDeckungsgrad.LabelWidth = 80
        Me.txtDeckungsgrad.ListTimerInterval = 200
        Me.txtDeckungsgrad.ListToolTipsDelay = 1000
        Me.txtDeckungsgrad.ListToolTipsPositionDelta_X = 10
        Me.txtDeckungsgrad.ListToolTipsPositionDelta_Y = 24
        Me.txtDeckungsgrad.Location = New System.Drawing.Point(317, 240)
        Me.txtDeckungsgrad.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDeckungsgrad.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDeckungsgrad.Name = "txtDeckungsgrad"
        Me.txtDeckungsgrad.OnlySearchColumns = CType(resources.GetObject("txtDeckungsgrad.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDeckungsgrad.OwnerForm = Nothing
        Me.txtDeckungsgrad.PopupMinimumWidth = 300
        Me.txtDeckungsgrad.SearchInText = True
        Me.txtDeckungsgrad.SearchInValueMember = True
        Me.txtDeckungsgrad.SearchOnlyDisplayMember = False
        Me.txtDeckungsgrad.SelectOnFocus = True
        Me.txtDeckungsgrad.Size = New System.Drawing.Size(179, 52)
        Me.txtDeckungsgrad.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtDeckungsgrad.SortedColumn = ""
        Me.txtDeckungsgrad.TabIndex = 11
        Me.txtDeckungsgrad.TagExt = Nothing
        Me.txtDeckungsgrad.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDeckungsgrad.TextBackColor = System.Drawing.Color.White
        Me.txtDeckungsgrad.TextBorderColor = Nothing
        Me.txtDeckungsgrad.TextColor = System.Drawing.Color.Black
        Me.txtDeckungsgrad.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDeckungsgrad.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDeckungsgrad.Ticks = 0
        Me.txtDeckungsgrad.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtDeckungsgrad.Value = ""
        Me.txtDeckungsgrad.ValueMember = ""
        Me.txtDeckungsgrad.VisibleColumns = CType(resources.GetObject("txtDeckungsgrad.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtDeckungsgrad.WatermarkText = ""
        '
        'txtTraegerbaum
        '
        Me.txtTraegerbaum.AccessibleName = "Herkunft"
        Me.txtTraegerbaum.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtTraegerbaum.ButtonTabStop = False
        Me.txtTraegerbaum.ButtonToolTip = "Trägerbaum suchen..."
        Me.txtTraegerbaum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTraegerbaum.DataFilter = ""
        Me.txtTraegerbaum.DataTable = Nothing
        Me.txtTraegerbaum.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtTraegerbaum.DisplayMember = ""
        Me.txtTraegerbaum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTraegerbaum.ExcludeSearchColumns = CType(resources.GetObject("txtTraegerbaum.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTraegerbaum.InfoText = ""
        Me.txtTraegerbaum.IsButtonEnabled = True
        Me.txtTraegerbaum.IsClosePopupIfNone = True
        Me.txtTraegerbaum.IsLabelBold = False
        Me.txtTraegerbaum.IsLabelVisible = False
        Me.txtTraegerbaum.IsOpenPopupIfNone = True
        Me.txtTraegerbaum.IsReadOnly = False
        Me.txtTraegerbaum.IsResetTextOnValidate = True
        Me.txtTraegerbaum.IsShowActiveBackColor = False
        Me.txtTraegerbaum.IsShowAllIfNone = True
        Me.txtTraegerbaum.IsShowAllIfOnlyOneLeft = False
        Me.txtTraegerbaum.IsShowInfoTextTooltip = False
        Me.txtTraegerbaum.IsShowListToolTips = True
        Me.txtTraegerbaum.IsShowReadOnlyBackColor = True
        Me.txtTraegerbaum.IsSorted = True
        Me.txtTraegerbaum.Label = "Herkunft"
        Me.txtTraegerbaum.LabelWidth = 80
        Me.txtTraegerbaum.ListTimerInterval = 200
        Me.txtTraegerbaum.ListToolTipsDelay = 1000
        Me.txtTraegerbaum.ListToolTipsPositionDelta_X = 10
        Me.txtTraegerbaum.ListToolTipsPositionDelta_Y = 24
        Me.txtTraegerbaum.Location = New System.Drawing.Point(138, 240)
        Me.txtTraegerbaum.Margin = New System.Windows.Forms.Padding(0)
        Me.txtTraegerbaum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTraegerbaum.Name = "txtTraegerbaum"
        Me.txtTraegerbaum.OnlySearchColumns = CType(resources.GetObject("txtTraegerbaum.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTraegerbaum.OwnerForm = Nothing
        Me.txtTraegerbaum.PopupMinimumWidth = 300
        Me.txtTraegerbaum.SearchInText = True
        Me.txtTraegerbaum.SearchInValueMember = True
        Me.txtTraegerbaum.SearchOnlyDisplayMember = False
        Me.txtTraegerbaum.SelectOnFocus = True
        Me.txtTraegerbaum.Size = New System.Drawing.Size(179, 52)
        Me.txtTraegerbaum.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtTraegerbaum.SortedColumn = ""
        Me.txtTraegerbaum.TabIndex = 10
        Me.txtTraegerbaum.TagExt = Nothing
        Me.txtTraegerbaum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTraegerbaum.TextBackColor = System.Drawing.Color.White
        Me.txtTraegerbaum.TextBorderColor = Nothing
        Me.txtTraegerbaum.TextColor = System.Drawing.Color.Black
        Me.txtTraegerbaum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTraegerbaum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTraegerbaum.Ticks = 0
        Me.txtTraegerbaum.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtTraegerbaum.Value = ""
        Me.txtTraegerbaum.ValueMember = ""
        Me.txtTraegerbaum.VisibleColumns = CType(resources.GetObject("txtTraegerbaum.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtTraegerbaum.WatermarkText = ""
        '
        'lblTraegerbaum
        '
        Me.lblTraegerbaum.Location = New System.Drawing.Point(3, 240)
        Me.lblTraegerbaum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTraegerbaum.Name = "lblTraegerbaum"
        Me.lblTraegerbaum.Size = New System.Drawing.Size(130, 20)
        Me.lblTraegerbaum.TabIndex = 29
        Me.lblTraegerbaum.Values.Text = "Trägerbaum/Deckung"
        '
        'txtSubstratzustand
        '
        Me.txtSubstratzustand.AccessibleName = "Herkunft"
        Me.txtSubstratzustand.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtSubstratzustand.ButtonTabStop = False
        Me.txtSubstratzustand.ButtonToolTip = "Substratzustand suchen..."
        Me.txtSubstratzustand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSubstratzustand.DataFilter = ""
        Me.txtSubstratzustand.DataTable = Nothing
        Me.txtSubstratzustand.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtSubstratzustand.DisplayMember = ""
        Me.txtSubstratzustand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubstratzustand.ExcludeSearchColumns = CType(resources.GetObject("txtSubstratzustand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSubstratzustand.InfoText = ""
        Me.txtSubstratzustand.IsButtonEnabled = True
        Me.txtSubstratzustand.IsClosePopupIfNone = True
        Me.txtSubstratzustand.IsLabelBold = False
        Me.txtSubstratzustand.IsLabelVisible = False
        Me.txtSubstratzustand.IsOpenPopupIfNone = True
        Me.txtSubstratzustand.IsReadOnly = False
        Me.txtSubstratzustand.IsResetTextOnValidate = True
        Me.txtSubstratzustand.IsShowActiveBackColor = False
        Me.txtSubstratzustand.IsShowAllIfNone = True
        Me.txtSubstratzustand.IsShowAllIfOnlyOneLeft = False
        Me.txtSubstratzustand.IsShowInfoTextTooltip = False
        Me.txtSubstratzustand.IsShowListToolTips = True
        Me.txtSubstratzustand.IsShowReadOnlyBackColor = True
        Me.txtSubstratzustand.IsSorted = True
        Me.txtSubstratzustand.Label = "Herkunft"
        Me.txtSubstratzustand.LabelWidth = 80
        Me.txtSubstratzustand.ListTimerInterval = 200
        Me.txtSubstratzustand.ListToolTipsDelay = 1000
        Me.txtSubstratzustand.ListToolTipsPositionDelta_X = 10
        Me.txtSubstratzustand.ListToolTipsPositionDelta_Y = 24
        Me.txtSubstratzustand.Location = New System.Drawing.Point(317, 216)
        Me.txtSubstratzustand.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSubstratzustand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSubstratzustand.Name = "txtSubstratzustand"
        Me.txtSubstratzustand.OnlySearchColumns = CType(resources.GetObject("txtSubstratzustand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSubstratzustand.OwnerForm = Nothing
        Me.txtSubstratzustand.PopupMinimumWidth = 300
        Me.txtSubstratzustand.SearchInText = True
        Me.txtSubstratzustand.SearchInValueMember = True
        Me.txtSubstratzustand.SearchOnlyDisplayMember = False
        Me.txtSubstratzustand.SelectOnFocus = True
        Me.txtSubstratzustand.Size = New System.Drawing.Size(179, 24)
        Me.txtSubstratzustand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSubstratzustand.SortedColumn = ""
        Me.txtSubstratzustand.TabIndex = 9
        Me.txtSubstratzustand.TagExt = Nothing
        Me.txtSubstratzustand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSubstratzustand.TextBackColor = System.Drawing.Color.White
        Me.txtSubstratzustand.TextBorderColor = Nothing
        Me.txtSubstratzustand.TextColor = System.Drawing.Color.Black
        Me.txtSubstratzustand.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSubstratzustand.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSubstratzustand.Ticks = 0
        Me.txtSubstratzustand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtSubstratzustand.Value = ""
        Me.txtSubstratzustand.ValueMember = ""
        Me.txtSubstratzustand.VisibleColumns = CType(resources.GetObject("txtSubstratzustand.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSubstratzustand.WatermarkText = ""
        '
        'txtSubstrat
        '
        Me.txtSubstrat.AccessibleName = "Herkunft"
        Me.txtSubstrat.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtSubstrat.ButtonTabStop = False
        Me.txtSubstrat.ButtonToolTip = "Substrat suchen..."
        Me.txtSubstrat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSubstrat.DataFilter = ""
        Me.txtSubstrat.DataTable = Nothing
        Me.txtSubstrat.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtSubstrat.DisplayMember = ""
        Me.txtSubstrat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSubstrat.ExcludeSearchColumns = CType(resources.GetObject("txtSubstrat.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSubstrat.InfoText = ""
        Me.txtSubstrat.IsButtonEnabled = True
        Me.txtSubstrat.IsClosePopupIfNone = True
        Me.txtSubstrat.IsLabelBold = False
        Me.txtSubstrat.IsLabelVisible = False
        Me.txtSubstrat.IsOpenPopupIfNone = True
        Me.txtSubstrat.IsReadOnly = False
        Me.txtSubstrat.IsResetTextOnValidate = True
        Me.txtSubstrat.IsShowActiveBackColor = False
        Me.txtSubstrat.IsShowAllIfNone = True
        Me.txtSubstrat.IsShowAllIfOnlyOneLeft = False
        Me.txtSubstrat.IsShowInfoTextTooltip = False
        Me.txtSubstrat.IsShowListToolTips = True
        Me.txtSubstrat.IsShowReadOnlyBackColor = True
        Me.txtSubstrat.IsSorted = True
        Me.txtSubstrat.Label = "Herkunft"
        Me.txtSubstrat.LabelWidth = 80
        Me.txtSubstrat.ListTimerInterval = 200
        Me.txtSubstrat.ListToolTipsDelay = 1000
        Me.txtSubstrat.ListToolTipsPositionDelta_X = 10
        Me.txtSubstrat.ListToolTipsPositionDelta_Y = 24
        Me.txtSubstrat.Location = New System.Drawing.Point(138, 216)
        Me.txtSubstrat.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSubstrat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSubstrat.Name = "txtSubstrat"
        Me.txtSubstrat.OnlySearchColumns = CType(resources.GetObject("txtSubstrat.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSubstrat.OwnerForm = Nothing
        Me.txtSubstrat.PopupMinimumWidth = 300
        Me.txtSubstrat.SearchInText = True
        Me.txtSubstrat.SearchInValueMember = True
        Me.txtSubstrat.SearchOnlyDisplayMember = False
        Me.txtSubstrat.SelectOnFocus = True
        Me.txtSubstrat.Size = New System.Drawing.Size(179, 24)
        Me.txtSubstrat.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSubstrat.SortedColumn = ""
        Me.txtSubstrat.TabIndex = 8
        Me.txtSubstrat.TagExt = Nothing
        Me.txtSubstrat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSubstrat.TextBackColor = System.Drawing.Color.White
        Me.txtSubstrat.TextBorderColor = Nothing
        Me.txtSubstrat.TextColor = System.Drawing.Color.Black
        Me.txtSubstrat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSubstrat.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSubstrat.Ticks = 0
        Me.txtSubstrat.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtSubstrat.Value = ""
        Me.txtSubstrat.ValueMember = ""
        Me.txtSubstrat.VisibleColumns = CType(resources.GetObject("txtSubstrat.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSubstrat.WatermarkText = ""
        '
        'lblSubstrat
        '
        Me.lblSubstrat.Location = New System.Drawing.Point(3, 216)
        Me.lblSubstrat.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSubstrat.Name = "lblSubstrat"
        Me.lblSubstrat.Size = New System.Drawing.Size(108, 20)
        Me.lblSubstrat.TabIndex = 26
        Me.lblSubstrat.Values.Text = "Substrat/-zustand"
        '
        'txtAlter
        '
        Me.txtAlter.AccessibleName = "Beobachter"
        Me.txtAlter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtAlter.ButtonTabStop = False
        Me.txtAlter.ButtonToolTip = "Alter suchen..."
        Me.txtAlter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlter.DataFilter = ""
        Me.txtAlter.DataTable = Nothing
        Me.txtAlter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtAlter.DisplayMember = ""
        Me.txtAlter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlter.ExcludeSearchColumns = CType(resources.GetObject("txtAlter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.InfoText = ""
        Me.txtAlter.IsButtonEnabled = True
        Me.txtAlter.IsClosePopupIfNone = True
        Me.txtAlter.IsLabelBold = False
        Me.txtAlter.IsLabelVisible = False
        Me.txtAlter.IsOpenPopupIfNone = True
        Me.txtAlter.IsReadOnly = False
        Me.txtAlter.IsResetTextOnValidate = True
        Me.txtAlter.IsShowActiveBackColor = False
        Me.txtAlter.IsShowAllIfNone = True
        Me.txtAlter.IsShowAllIfOnlyOneLeft = False
        Me.txtAlter.IsShowInfoTextTooltip = False
        Me.txtAlter.IsShowListToolTips = True
        Me.txtAlter.IsShowReadOnlyBackColor = True
        Me.txtAlter.IsSorted = True
        Me.txtAlter.Label = "Beobachter"
        Me.txtAlter.LabelWidth = 80
        Me.txtAlter.ListTimerInterval = 200
        Me.txtAlter.ListToolTipsDelay = 1000
        Me.txtAlter.ListToolTipsPositionDelta_X = 10
        Me.txtAlter.ListToolTipsPositionDelta_Y = 24
        Me.txtAlter.Location = New System.Drawing.Point(320, 24)
        Me.txtAlter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtAlter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.OnlySearchColumns = CType(resources.GetObject("txtAlter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.OwnerForm = Nothing
        Me.txtAlter.PopupMinimumWidth = 300
        Me.txtAlter.SearchInText = True
        Me.txtAlter.SearchInValueMember = True
        Me.txtAlter.SearchOnlyDisplayMember = False
        Me.txtAlter.SelectOnFocus = True
        Me.txtAlter.Size = New System.Drawing.Size(176, 24)
        Me.txtAlter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAlter.SortedColumn = ""
        Me.txtAlter.TabIndex = 25
        Me.txtAlter.TagExt = Nothing
        Me.txtAlter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBorderColor = Nothing
        Me.txtAlter.TextColor = System.Drawing.Color.Black
        Me.txtAlter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAlter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAlter.Ticks = 0
        Me.txtAlter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtAlter.Value = ""
        Me.txtAlter.ValueMember = ""
        Me.txtAlter.VisibleColumns = CType(resources.GetObject("txtAlter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.WatermarkText = ""
        '
        'txtNachweissicherheit
        '
        Me.txtNachweissicherheit.AccessibleName = "Nachweissicherheit"
        Me.txtNachweissicherheit.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweissicherheit.ButtonTabStop = False
        Me.txtNachweissicherheit.ButtonToolTip = "Nachweissicherheit suchen..."
        Me.txtNachweissicherheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNachweissicherheit.DataFilter = ""
        Me.txtNachweissicherheit.DataTable = Nothing
        Me.txtNachweissicherheit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtNachweissicherheit.DisplayMember = ""
        Me.txtNachweissicherheit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNachweissicherheit.ExcludeSearchColumns = CType(resources.GetObject("txtNachweissicherheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweissicherheit.InfoText = ""
        Me.txtNachweissicherheit.IsButtonEnabled = True
        Me.txtNachweissicherheit.IsClosePopupIfNone = True
        Me.txtNachweissicherheit.IsLabelBold = False
        Me.txtNachweissicherheit.IsLabelVisible = False
        Me.txtNachweissicherheit.IsOpenPopupIfNone = True
        Me.txtNachweissicherheit.IsReadOnly = False
        Me.txtNachweissicherheit.IsResetTextOnValidate = True
        Me.txtNachweissicherheit.IsShowActiveBackColor = False
        Me.txtNachweissicherheit.IsShowAllIfNone = True
        Me.txtNachweissicherheit.IsShowAllIfOnlyOneLeft = False
        Me.txtNachweissicherheit.IsShowInfoTextTooltip = False
        Me.txtNachweissicherheit.IsShowListToolTips = True
        Me.txtNachweissicherheit.IsShowReadOnlyBackColor = True
        Me.txtNachweissicherheit.IsSorted = True
        Me.txtNachweissicherheit.Label = "Nachweissicherheit"
        Me.txtNachweissicherheit.LabelWidth = 80
        Me.txtNachweissicherheit.ListTimerInterval = 200
        Me.txtNachweissicherheit.ListToolTipsDelay = 1000
        Me.txtNachweissicherheit.ListToolTipsPositionDelta_X = 10
        Me.txtNachweissicherheit.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweissicherheit.Location = New System.Drawing.Point(320, 120)
        Me.txtNachweissicherheit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtNachweissicherheit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachweissicherheit.Name = "txtNachweissicherheit"
        Me.txtNachweissicherheit.OnlySearchColumns = CType(resources.GetObject("txtNachweissicherheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweissicherheit.OwnerForm = Nothing
        Me.txtNachweissicherheit.PopupMinimumWidth = 300
        Me.txtNachweissicherheit.SearchInText = True
        Me.txtNachweissicherheit.SearchInValueMember = True
        Me.txtNachweissicherheit.SearchOnlyDisplayMember = False
        Me.txtNachweissicherheit.SelectOnFocus = True
        Me.txtNachweissicherheit.Size = New System.Drawing.Size(176, 24)
        Me.txtNachweissicherheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweissicherheit.SortedColumn = ""
        Me.txtNachweissicherheit.TabIndex = 15
        Me.txtNachweissicherheit.TagExt = Nothing
        Me.txtNachweissicherheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweissicherheit.TextBackColor = System.Drawing.Color.White
        Me.txtNachweissicherheit.TextBorderColor = Nothing
        Me.txtNachweissicherheit.TextColor = System.Drawing.Color.Black
        Me.txtNachweissicherheit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachweissicherheit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachweissicherheit.Ticks = 0
        Me.txtNachweissicherheit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtNachweissicherheit.Value = ""
        Me.txtNachweissicherheit.ValueMember = ""
        Me.txtNachweissicherheit.VisibleColumns = CType(resources.GetObject("txtNachweissicherheit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweissicherheit.WatermarkText = ""
        '
        'txtEinheit
        '
        Me.txtEinheit.AccessibleName = "Beobachter"
        Me.txtEinheit.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtEinheit.ButtonTabStop = False
        Me.txtEinheit.ButtonToolTip = "Einheit suchen..."
        Me.txtEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEinheit.DataFilter = ""
        Me.txtEinheit.DataTable = Nothing
        Me.txtEinheit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtEinheit.DisplayMember = ""
        Me.txtEinheit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEinheit.ExcludeSearchColumns = CType(resources.GetObject("txtEinheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.InfoText = ""
        Me.txtEinheit.IsButtonEnabled = True
        Me.txtEinheit.IsClosePopupIfNone = True
        Me.txtEinheit.IsLabelBold = False
        Me.txtEinheit.IsLabelVisible = False
    End Sub
End Class
