Namespace BirdBase
Partial Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBeobachtung))
        Me.txtVerifikationRingnummer.SearchInValueMember = True
        Me.txtVerifikationRingnummer.SearchOnlyDisplayMember = False
        Me.txtVerifikationRingnummer.SelectOnFocus = True
        Me.txtVerifikationRingnummer.Size = New System.Drawing.Size(321, 21)
        Me.txtVerifikationRingnummer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerifikationRingnummer.SortedColumn = ""
        Me.txtVerifikationRingnummer.TabIndex = 5
        Me.txtVerifikationRingnummer.TagExt = Nothing
        Me.txtVerifikationRingnummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerifikationRingnummer.TextBackColor = System.Drawing.Color.White
        Me.txtVerifikationRingnummer.TextBorderColor = Nothing
        Me.txtVerifikationRingnummer.TextColor = System.Drawing.Color.Black
        Me.txtVerifikationRingnummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerifikationRingnummer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerifikationRingnummer.Ticks = CType(0, Long)
        Me.txtVerifikationRingnummer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtVerifikationRingnummer.Value = ""
        Me.txtVerifikationRingnummer.ValueMember = ""
        Me.txtVerifikationRingnummer.VisibleColumns = CType(resources.GetObject("txtVerifikationRingnummer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerifikationRingnummer.WatermarkText = ""
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleName = "Datum / Uhrzeit"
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
        Me.txtDatum.IsLabelVisible = True
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = False
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsShowReadOnlyBackColor = True
        Me.txtDatum.IsSorted = True
        Me.txtDatum.IsUseAdjustWidthComboBox = True
        Me.txtDatum.Label = "Datum / Uhrzeit"
        Me.txtDatum.LabelWidth = 130
        Me.txtDatum.Location = New System.Drawing.Point(11, 57)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(1)
        Me.txtDatum.MaxLength = 16
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(321, 21)
        Me.txtDatum.TabIndex = 2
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
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Programm / Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Programm/Herkunft auswählen..."
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtHerkunft.DisplayMember = ""
        Me.txtHerkunft.ExcludeSearchColumns = CType(resources.GetObject("txtHerkunft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.InfoText = ""
        Me.txtHerkunft.IsButtonEnabled = True
        Me.txtHerkunft.IsClosePopupIfNone = True
        Me.txtHerkunft.IsLabelBold = False
        Me.txtHerkunft.IsLabelVisible = True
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
        Me.txtHerkunft.Label = "Programm / Herkunft"
        Me.txtHerkunft.LabelWidth = 130
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(11, 103)
        Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(1)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(321, 21)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 4
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = CType(0, Long)
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AccessibleName = "Ringnummer"
        Me.txtRingnummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtRingnummer.AllowedChars = " ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789 ."
        Me.txtRingnummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummer.ButtonImageUser = Nothing
        Me.txtRingnummer.ButtonTabStop = False
        Me.txtRingnummer.ButtonToolTip = "Ringnummer prüfen"
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingnummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRingnummer.ContextMenuInt = Nothing
        Me.txtRingnummer.DisplayMember = ""
        Me.txtRingnummer.DisplayText = ""
        Me.txtRingnummer.DropDownWidth = 80
        Me.txtRingnummer.EingabeToolTip = ""
        Me.txtRingnummer.Einheit = "Label1"
        Me.txtRingnummer.EinheitWidth = 30
        Me.txtRingnummer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtRingnummer.FileDialog_FilterIndex = 1
        Me.txtRingnummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtRingnummer.FileDialog_ShowNewFolderButton = True
        Me.txtRingnummer.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummer.IsButtonEnabled = True
        Me.txtRingnummer.IsButtonVisible = False
        Me.txtRingnummer.IsCheckForDistinctValues = True
        Me.txtRingnummer.IsCheckForListItems = False
        Me.txtRingnummer.IsDisableEvents = False
        Me.txtRingnummer.IsEinheitVisible = False
        Me.txtRingnummer.IsLabelBold = False
        Me.txtRingnummer.IsLabelVisible = True
        Me.txtRingnummer.IsMultiLine = False
        Me.txtRingnummer.IsReadOnly = True
        Me.txtRingnummer.IsShowActiveBackColor = False
        Me.txtRingnummer.IsShowReadOnlyBackColor = True
        Me.txtRingnummer.IsSorted = True
        Me.txtRingnummer.IsUseAdjustWidthComboBox = True
        Me.txtRingnummer.Label = "Ringnummer"
        Me.txtRingnummer.LabelWidth = 130
        Me.txtRingnummer.Location = New System.Drawing.Point(11, 11)
        Me.txtRingnummer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRingnummer.MaxLength = 0
        Me.txtRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.OLEDBConnection = Nothing
        Me.txtRingnummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.SelectSQL = ""
        Me.txtRingnummer.Size = New System.Drawing.Size(321, 21)
        Me.txtRingnummer.TabIndex = 0
        Me.txtRingnummer.TabStop = False
        Me.txtRingnummer.TagExt = Nothing
        Me.txtRingnummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummer.TextBackColor = System.Drawing.Color.White
        Me.txtRingnummer.TextBorderColor = Nothing
        Me.txtRingnummer.TextColor = System.Drawing.Color.Black
        Me.txtRingnummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRingnummer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummer.Value = ""
        Me.txtRingnummer.ValueMember = ""
        '
        'txtGenauigkeitDatum
        '
        Me.txtGenauigkeitDatum.AccessibleName = "Datumsgenauigkeit"
        Me.txtGenauigkeitDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtGenauigkeitDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenauigkeitDatum.ButtonTabStop = False
        Me.txtGenauigkeitDatum.ButtonToolTip = "Datumsgenauigkeit auswählen..."
        Me.txtGenauigkeitDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGenauigkeitDatum.DataFilter = ""
        Me.txtGenauigkeitDatum.DataTable = Nothing
        Me.txtGenauigkeitDatum.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtGenauigkeitDatum.DisplayMember = ""
        Me.txtGenauigkeitDatum.ExcludeSearchColumns = CType(resources.GetObject("txtGenauigkeitDatum.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitDatum.InfoText = ""
        Me.txtGenauigkeitDatum.IsButtonEnabled = True
        Me.txtGenauigkeitDatum.IsClosePopupIfNone = True
        Me.txtGenauigkeitDatum.IsLabelBold = False
        Me.txtGenauigkeitDatum.IsLabelVisible = True
        Me.txtGenauigkeitDatum.IsOpenPopupIfNone = True
        Me.txtGenauigkeitDatum.IsReadOnly = False
        Me.txtGenauigkeitDatum.IsResetTextOnValidate = True
        Me.txtGenauigkeitDatum.IsShowActiveBackColor = False
        Me.txtGenauigkeitDatum.IsShowAllIfNone = True
        Me.txtGenauigkeitDatum.IsShowAllIfOnlyOneLeft = False
        Me.txtGenauigkeitDatum.IsShowInfoTextTooltip = False
        Me.txtGenauigkeitDatum.IsShowListToolTips = True
        Me.txtGenauigkeitDatum.IsShowReadOnlyBackColor = True
        Me.txtGenauigkeitDatum.IsSorted = True
        Me.txtGenauigkeitDatum.Label = "Datumsgenauigkeit"
        Me.txtGenauigkeitDatum.LabelWidth = 130
        Me.txtGenauigkeitDatum.ListTimerInterval = 200
        Me.txtGenauigkeitDatum.ListToolTipsDelay = 1000
        Me.txtGenauigkeitDatum.ListToolTipsPositionDelta_X = 10
        Me.txtGenauigkeitDatum.ListToolTipsPositionDelta_Y = 24
        Me.txtGenauigkeitDatum.Location = New System.Drawing.Point(11, 80)
        Me.txtGenauigkeitDatum.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGenauigkeitDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenauigkeitDatum.Name = "txtGenauigkeitDatum"
        Me.txtGenauigkeitDatum.OnlySearchColumns = CType(resources.GetObject("txtGenauigkeitDatum.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitDatum.OwnerForm = Nothing
        Me.txtGenauigkeitDatum.PopupMinimumWidth = 300
        Me.txtGenauigkeitDatum.SearchInText = True
        Me.txtGenauigkeitDatum.SearchInValueMember = True
        Me.txtGenauigkeitDatum.SearchOnlyDisplayMember = False
        Me.txtGenauigkeitDatum.SelectOnFocus = True
        Me.txtGenauigkeitDatum.Size = New System.Drawing.Size(321, 21)
        Me.txtGenauigkeitDatum.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGenauigkeitDatum.SortedColumn = ""
        Me.txtGenauigkeitDatum.TabIndex = 3
        Me.txtGenauigkeitDatum.TagExt = Nothing
        Me.txtGenauigkeitDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitDatum.TextBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitDatum.TextBorderColor = Nothing
        Me.txtGenauigkeitDatum.TextColor = System.Drawing.Color.Black
        Me.txtGenauigkeitDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGenauigkeitDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGenauigkeitDatum.Ticks = CType(0, Long)
        Me.txtGenauigkeitDatum.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtGenauigkeitDatum.Value = ""
        Me.txtGenauigkeitDatum.ValueMember = ""
        Me.txtGenauigkeitDatum.VisibleColumns = CType(resources.GetObject("txtGenauigkeitDatum.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitDatum.WatermarkText = ""
        '
        'txtBeringer
        '
        Me.txtBeringer.AccessibleName = "Finder"
        Me.txtBeringer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = "Beringer / Finder auswählen..."
        Me.txtBeringer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringer.DataFilter = ""
        Me.txtBeringer.DataTable = Nothing
        Me.txtBeringer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBeringer.DisplayMember = ""
        Me.txtBeringer.ExcludeSearchColumns = CType(resources.GetObject("txtBeringer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.InfoText = ""
        Me.txtBeringer.IsButtonEnabled = True
        Me.txtBeringer.IsClosePopupIfNone = True
        Me.txtBeringer.IsLabelBold = False
        Me.txtBeringer.IsLabelVisible = True
        Me.txtBeringer.IsOpenPopupIfNone = True
        Me.txtBeringer.IsReadOnly = False
        Me.txtBeringer.IsResetTextOnValidate = True
        Me.txtBeringer.IsShowActiveBackColor = False
        Me.txtBeringer.IsShowAllIfNone = True
        Me.txtBeringer.IsShowAllIfOnlyOneLeft = False
        Me.txtBeringer.IsShowInfoTextTooltip = False
        Me.txtBeringer.IsShowListToolTips = True
        Me.txtBeringer.IsShowReadOnlyBackColor = True
        Me.txtBeringer.IsSorted = True
        Me.txtBeringer.Label = "Finder"
        Me.txtBeringer.LabelWidth = 130
        Me.txtBeringer.ListTimerInterval = 200
        Me.txtBeringer.ListToolTipsDelay = 1000
        Me.txtBeringer.ListToolTipsPositionDelta_X = 10
        Me.txtBeringer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringer.Location = New System.Drawing.Point(11, 34)
        Me.txtBeringer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.OnlySearchColumns = CType(resources.GetObject("txtBeringer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.OwnerForm = Nothing
        Me.txtBeringer.PopupMinimumWidth = 300
        Me.txtBeringer.SearchInText = True
        Me.txtBeringer.SearchInValueMember = True
        Me.txtBeringer.SearchOnlyDisplayMember = False
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.Size = New System.Drawing.Size(321, 21)
        Me.txtBeringer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeringer.SortedColumn = ""
        Me.txtBeringer.TabIndex = 1
        Me.txtBeringer.TagExt = Nothing
        Me.txtBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBorderColor = Nothing
        Me.txtBeringer.TextColor = System.Drawing.Color.Black
        Me.txtBeringer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeringer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeringer.Ticks = CType(0, Long)
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBeringer.Value = ""
        Me.txtBeringer.ValueMember = ""
        Me.txtBeringer.VisibleColumns = CType(resources.GetObject("txtBeringer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.WatermarkText = ""
        '
        'SplitterRight
        '
        Me.SplitterRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterRight.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterRight.Location = New System.Drawing.Point(0, 0)
        Me.SplitterRight.Name = "SplitterRight"
        '
        'SplitterRight.Panel1
        '
        Me.SplitterRight.Panel1.Controls.Add(Me.PanelDataBottomMiddle)
        Me.SplitterRight.Panel1.Controls.Add(Me.PanelDataMiddleMiddle)
        Me.SplitterRight.Panel1.Controls.Add(Me.PanelDataTopMiddle)
        Me.SplitterRight.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        '
        'SplitterRight.Panel2
        '
        Me.SplitterRight.Panel2.Controls.Add(Me.PanelDataBottomRight)
        Me.SplitterRight.Panel2.Controls.Add(Me.PanelDataMiddleRight)
        Me.SplitterRight.Panel2.Controls.Add(Me.PanelDataTopRight)
        Me.SplitterRight.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.SplitterRight.Size = New System.Drawing.Size(651, 596)
        Me.SplitterRight.SplitterDistance = 335
        Me.SplitterRight.TabIndex = 2
        '
        'PanelDataBottomMiddle
        '
        Me.PanelDataBottomMiddle.Controls.Add(Me.Header_Verweise)
        Me.PanelDataBottomMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataBottomMiddle.Location = New System.Drawing.Point(0, 338)
        Me.PanelDataBottomMiddle.Name = "PanelDataBottomMiddle"
        Me.PanelDataBottomMiddle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.PanelDataBottomMiddle.Size = New System.Drawing.Size(335, 258)
        Me.PanelDataBottomMiddle.TabIndex = 11
        '
        'Header_Verweise
        '
        Me.Header_Verweise.AllowButtonSpecToolTips = True
        Me.Header_Verweise.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdNestverweisAdd, Me.cmdNestverweisSelect, Me.cmdNestverweisInfo, Me.cmdNestverweisRemove})
        Me.Header_Verweise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Verweise.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Verweise.HeaderVisibleSecondary = False
        Me.Header_Verweise.Location = New System.Drawing.Point(0, 0)
        Me.Header_Verweise.Name = "Header_Verweise"
        '
        'Header_Verweise.Panel
        '
        Me.Header_Verweise.Panel.Controls.Add(Me.txtAnzahlUnberingt)
        Me.Header_Verweise.Panel.Controls.Add(Me.GridGroupingControlNestVerweise)
        Me.Header_Verweise.Size = New System.Drawing.Size(335, 258)
        Me.Header_Verweise.TabIndex = 0
        Me.Header_Verweise.ValuesPrimary.Heading = "Nestverweise"
        Me.Header_Verweise.ValuesPrimary.Image = Nothing
        '
        'cmdNestverweisAdd
        '
        Me.cmdNestverweisAdd.Image = My.Resources.Resources.add
        Me.cmdNestverweisAdd.ToolTipTitle = "Nestverweis erfassen (neue Beobachtung)"
        Me.cmdNestverweisAdd.UniqueName = "5E8A8E086AA7401DD7A3B5017B6EC8EF"
        '
        'cmdNestverweisSelect
        '
        Me.cmdNestverweisSelect.Image = My.Resources.Resources.add
        Me.cmdNestverweisSelect.ToolTipTitle = "Nestverweis erfassen (vorhandene Beobachtung)"
        Me.cmdNestverweisSelect.UniqueName = "6F115A3DE7C347AE078C79AB0C69CFD8"
        '
        'cmdNestverweisInfo
        '
        Me.cmdNestverweisInfo.Image = My.Resources.Resources.add
        Me.cmdNestverweisInfo.ToolTipTitle = "Nestverweis erfassen (ohne Beobachtung)"
        Me.cmdNestverweisInfo.UniqueName = "59D1E9DD5EFD4AFF3981AF99F92FA60F"
        '
        'cmdNestverweisRemove
        '
        Me.cmdNestverweisRemove.ToolTipBody = "Nestverweise entfernen"
        Me.cmdNestverweisRemove.UniqueName = "AC67567179B841A008836419999B2D34"
        '
        'txtAnzahlUnberingt
        '
        Me.txtAnzahlUnberingt.AccessibleName = "Unberingte Nestgeschwister"
        Me.txtAnzahlUnberingt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlUnberingt.AllowedChars = "0123456789"
        Me.txtAnzahlUnberingt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlUnberingt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlUnberingt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlUnberingt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlUnberingt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlUnberingt.ButtonImageUser = Nothing
        Me.txtAnzahlUnberingt.ButtonTabStop = False
        Me.txtAnzahlUnberingt.ButtonToolTip = ""
        Me.txtAnzahlUnberingt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlUnberingt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahlUnberingt.ContextMenuInt = Nothing
        Me.txtAnzahlUnberingt.DisplayMember = ""
        Me.txtAnzahlUnberingt.DisplayText = ""
        Me.txtAnzahlUnberingt.DropDownWidth = 80
        Me.txtAnzahlUnberingt.EingabeToolTip = ""
        Me.txtAnzahlUnberingt.Einheit = "Label1"
        Me.txtAnzahlUnberingt.EinheitWidth = 30
        Me.txtAnzahlUnberingt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlUnberingt.FileDialog_FilterIndex = 1
        Me.txtAnzahlUnberingt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlUnberingt.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlUnberingt.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlUnberingt.IsButtonEnabled = True
        Me.txtAnzahlUnberingt.IsButtonVisible = False
        Me.txtAnzahlUnberingt.IsCheckForDistinctValues = True
        Me.txtAnzahlUnberingt.IsCheckForListItems = False
        Me.txtAnzahlUnberingt.IsDisableEvents = False
        Me.txtAnzahlUnberingt.IsEinheitVisible = False
        Me.txtAnzahlUnberingt.IsLabelBold = False
        Me.txtAnzahlUnberingt.IsLabelVisible = True
        Me.txtAnzahlUnberingt.IsMultiLine = False
        Me.txtAnzahlUnberingt.IsReadOnly = False
        Me.txtAnzahlUnberingt.IsShowActiveBackColor = False
        Me.txtAnzahlUnberingt.IsShowReadOnlyBackColor = True
        Me.txtAnzahlUnberingt.IsSorted = True
        Me.txtAnzahlUnberingt.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlUnberingt.Label = "Unberingte Nestgeschwister"
        Me.txtAnzahlUnberingt.LabelWidth = 170
        Me.txtAnzahlUnberingt.Location = New System.Drawing.Point(11, 199)
        Me.txtAnzahlUnberingt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAnzahlUnberingt.MaxLength = 0
        Me.txtAnzahlUnberingt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlUnberingt.Name = "txtAnzahlUnberingt"
        Me.txtAnzahlUnberingt.OLEDBConnection = Nothing
        Me.txtAnzahlUnberingt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlUnberingt.SelectOnFocus = True
        Me.txtAnzahlUnberingt.SelectSQL = ""
        Me.txtAnzahlUnberingt.Size = New System.Drawing.Size(311, 21)
        Me.txtAnzahlUnberingt.TabIndex = 1
        Me.txtAnzahlUnberingt.TagExt = Nothing
        Me.txtAnzahlUnberingt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlUnberingt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlUnberingt.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlUnberingt.TextBorderColor = Nothing
        Me.txtAnzahlUnberingt.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlUnberingt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlUnberingt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlUnberingt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlUnberingt.Value = ""
        Me.txtAnzahlUnberingt.ValueMember = ""
        '
        'GridGroupingControlNestVerweise
        '
        Me.GridGroupingControlNestVerweise.AllColumns = CType(resources.GetObject("GridGroupingControlNestVerweise.AllColumns"), System.Collections.Generic.List(Of System.String))
        Me.GridGroupingControlNestVerweise.AllowDropDBFFiles = False
        Me.GridGroupingControlNestVerweise.AllowUserEditColumnPositions = True
        Me.GridGroupingControlNestVerweise.AllowUserResizeColumns = True
        Me.GridGroupingControlNestVerweise.AllowUserResizeRows = False
        Me.GridGroupingControlNestVerweise.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControlNestVerweise.AllwaysVisibleColumns"), System.Collections.Generic.List(Of System.String))
        Me.GridGroupingControlNestVerweise.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControlNestVerweise.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControlNestVerweise.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridGroupingControlNestVerweise.AppTitle = ""
        Me.GridGroupingControlNestVerweise.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControlNestVerweise.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControlNestVerweise.ColumnCaptions = CType(resources.GetObject("GridGroupingControlNestVerweise.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControlNestVerweise.ColumnMinWidth = 100
        Me.GridGroupingControlNestVerweise.ExcludeColumns = CType(resources.GetObject("GridGroupingControlNestVerweise.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlNestVerweise.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControlNestVerweise.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlNestVerweise.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControlNestVerweise.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControlNestVerweise.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControlNestVerweise.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControlNestVerweise.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControlNestVerweise.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControlNestVerweise.IsCanEditCell = False
        Me.GridGroupingControlNestVerweise.IsReadOnly = False
        Me.GridGroupingControlNestVerweise.IsSetColumnsCaptions = True
        Me.GridGroupingControlNestVerweise.IsSetColumnsPosition = True
        Me.GridGroupingControlNestVerweise.IsSetColumnsWidth = True
        Me.GridGroupingControlNestVerweise.IsSetVisibleColumns = True
        Me.GridGroupingControlNestVerweise.IsShowFilterBar = False
        Me.GridGroupingControlNestVerweise.IsToolTipVisible = True
        Me.GridGroupingControlNestVerweise.IsUseAlternatingRowColor = True
        Me.GridGroupingControlNestVerweise.IsUseAutoColumnWidths = False
        Me.GridGroupingControlNestVerweise.IsUseGridLines = False
        Me.GridGroupingControlNestVerweise.IsUseInternColumnRemove = False
        Me.GridGroupingControlNestVerweise.IsUseInternColumnSelection = False
        Me.GridGroupingControlNestVerweise.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControlNestVerweise.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Small
        Me.GridGroupingControlNestVerweise.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControlNestVerweise.MaxRowsFilterBar = 50000
        Me.GridGroupingControlNestVerweise.MultiSelect = True
        Me.GridGroupingControlNestVerweise.Name = "GridGroupingControlNestVerweise"
        Me.GridGroupingControlNestVerweise.RegistryName = ""
        Me.GridGroupingControlNestVerweise.RegistryType = ""
        Me.GridGroupingControlNestVerweise.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlNestVerweise.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlNestVerweise.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControlNestVerweise.Size = New System.Drawing.Size(333, 184)
        Me.GridGroupingControlNestVerweise.StandardColumns = CType(resources.GetObject("GridGroupingControlNestVerweise.StandardColumns"), System.Collections.Generic.List(Of System.String))
        Me.GridGroupingControlNestVerweise.TabIndex = 0
        Me.GridGroupingControlNestVerweise.TabStop = False
        Me.GridGroupingControlNestVerweise.Text = "GridGroupingEx1"
        Me.GridGroupingControlNestVerweise.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControlNestVerweise.TopRowIndex = 2
        Me.GridGroupingControlNestVerweise.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControlNestVerweise.VersionInfo = "1.0.5.968"
        Me.GridGroupingControlNestVerweise.WantTabKey = False
        '
        'PanelDataMiddleMiddle
        '
        Me.PanelDataMiddleMiddle.Controls.Add(Me.Header_Status)
        Me.PanelDataMiddleMiddle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataMiddleMiddle.Location = New System.Drawing.Point(0, 181)
        Me.PanelDataMiddleMiddle.Name = "PanelDataMiddleMiddle"
        Me.PanelDataMiddleMiddle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.PanelDataMiddleMiddle.Size = New System.Drawing.Size(335, 157)
        Me.PanelDataMiddleMiddle.TabIndex = 4
        '
        'Header_Status
        '
        Me.Header_Status.AllowButtonSpecToolTips = True
        Me.Header_Status.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.Header_Status.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Status.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Status.HeaderVisibleSecondary = False
        Me.Header_Status.Location = New System.Drawing.Point(0, 0)
        Me.Header_Status.Name = "Header_Status"
        '
        'Header_Status.Panel
        '
        Me.Header_Status.Panel.Controls.Add(Me.PanelStatusB)
        Me.Header_Status.Panel.Controls.Add(Me.PanelStatusW)
        Me.Header_Status.Size = New System.Drawing.Size(335, 157)
        Me.Header_Status.TabIndex = 0
        Me.Header_Status.ValuesPrimary.Heading = "Statusangaben"
        Me.Header_Status.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Me.ButtonSpecHeaderGroup1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup1.UniqueName = "C2FC29DCF12A48385D94CB3D005829C3"
        '
        'PanelStatusB
        '
        Me.PanelStatusB.Controls.Add(Me.txtBStatus1B)
        Me.PanelStatusB.Controls.Add(Me.txtBrutstatusB)
        Me.PanelStatusB.Controls.Add(Me.txtBStatus3B)
        Me.PanelStatusB.Controls.Add(Me.txtBStatus4B)
        Me.PanelStatusB.Controls.Add(Me.txtQualitaetB)
        Me.PanelStatusB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStatusB.Location = New System.Drawing.Point(0, 0)
        Me.PanelStatusB.Name = "PanelStatusB"
        Me.PanelStatusB.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelStatusB.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.PanelStatusB.Size = New System.Drawing.Size(333, 130)
        Me.PanelStatusB.TabIndex = 10
        '
        'txtBStatus1B
        '
        Me.txtBStatus1B.AccessibleName = "BStatus 1"
        Me.txtBStatus1B.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBStatus1B.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus1B.ButtonTabStop = False
        Me.txtBStatus1B.ButtonToolTip = ""
        Me.txtBStatus1B.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus1B.DataFilter = ""
        Me.txtBStatus1B.DataTable = Nothing
        Me.txtBStatus1B.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBStatus1B.DisplayMember = ""
        Me.txtBStatus1B.ExcludeSearchColumns = CType(resources.GetObject("txtBStatus1B.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus1B.InfoText = ""
        Me.txtBStatus1B.IsButtonEnabled = True
        Me.txtBStatus1B.IsClosePopupIfNone = True
        Me.txtBStatus1B.IsLabelBold = False
        Me.txtBStatus1B.IsLabelVisible = True
        Me.txtBStatus1B.IsOpenPopupIfNone = True
        Me.txtBStatus1B.IsReadOnly = False
        Me.txtBStatus1B.IsResetTextOnValidate = True
        Me.txtBStatus1B.IsShowActiveBackColor = False
        Me.txtBStatus1B.IsShowAllIfNone = True
        Me.txtBStatus1B.IsShowAllIfOnlyOneLeft = False
        Me.txtBStatus1B.IsShowInfoTextTooltip = False
        Me.txtBStatus1B.IsShowListToolTips = True
        Me.txtBStatus1B.IsShowReadOnlyBackColor = True
        Me.txtBStatus1B.IsSorted = True
        Me.txtBStatus1B.Label = "BStatus 1"
        Me.txtBStatus1B.LabelWidth = 90
        Me.txtBStatus1B.ListTimerInterval = 200
        Me.txtBStatus1B.ListToolTipsDelay = 1000
        Me.txtBStatus1B.ListToolTipsPositionDelta_X = 10
        Me.txtBStatus1B.ListToolTipsPositionDelta_Y = 24
        Me.txtBStatus1B.Location = New System.Drawing.Point(11, 10)
        Me.txtBStatus1B.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus1B.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus1B.Name = "txtBStatus1B"
        Me.txtBStatus1B.OnlySearchColumns = CType(resources.GetObject("txtBStatus1B.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus1B.OwnerForm = Nothing
        Me.txtBStatus1B.PopupMinimumWidth = 300
        Me.txtBStatus1B.SearchInText = True
        Me.txtBStatus1B.SearchInValueMember = True
        Me.txtBStatus1B.SearchOnlyDisplayMember = False
        Me.txtBStatus1B.SelectOnFocus = True
        Me.txtBStatus1B.Size = New System.Drawing.Size(311, 21)
        Me.txtBStatus1B.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBStatus1B.SortedColumn = ""
        Me.txtBStatus1B.TabIndex = 5
        Me.txtBStatus1B.TagExt = Nothing
        Me.txtBStatus1B.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus1B.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus1B.TextBorderColor = Nothing
        Me.txtBStatus1B.TextColor = System.Drawing.Color.Black
        Me.txtBStatus1B.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus1B.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus1B.Ticks = CType(0, Long)
        Me.txtBStatus1B.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBStatus1B.Value = ""
        Me.txtBStatus1B.ValueMember = ""
        Me.txtBStatus1B.VisibleColumns = CType(resources.GetObject("txtBStatus1B.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus1B.WatermarkText = ""
        '
        'txtBrutstatusB
        '
        Me.txtBrutstatusB.AccessibleName = "Brutstatus"
        Me.txtBrutstatusB.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBrutstatusB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBrutstatusB.ButtonTabStop = False
        Me.txtBrutstatusB.ButtonToolTip = ""
        Me.txtBrutstatusB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBrutstatusB.DataFilter = ""
        Me.txtBrutstatusB.DataTable = Nothing
        Me.txtBrutstatusB.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBrutstatusB.DisplayMember = ""
        Me.txtBrutstatusB.ExcludeSearchColumns = CType(resources.GetObject("txtBrutstatusB.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBrutstatusB.InfoText = ""
        Me.txtBrutstatusB.IsButtonEnabled = True
        Me.txtBrutstatusB.IsClosePopupIfNone = True
        Me.txtBrutstatusB.IsLabelBold = False
        Me.txtBrutstatusB.IsLabelVisible = True
        Me.txtBrutstatusB.IsOpenPopupIfNone = True
        Me.txtBrutstatusB.IsReadOnly = False
        Me.txtBrutstatusB.IsResetTextOnValidate = True
        Me.txtBrutstatusB.IsShowActiveBackColor = False
        Me.txtBrutstatusB.IsShowAllIfNone = True
        Me.txtBrutstatusB.IsShowAllIfOnlyOneLeft = False
        Me.txtBrutstatusB.IsShowInfoTextTooltip = False
        Me.txtBrutstatusB.IsShowListToolTips = True
        Me.txtBrutstatusB.IsShowReadOnlyBackColor = True
        Me.txtBrutstatusB.IsSorted = True
        Me.txtBrutstatusB.Label = "Brutstatus"
        Me.txtBrutstatusB.LabelWidth = 90
        Me.txtBrutstatusB.ListTimerInterval = 200
        Me.txtBrutstatusB.ListToolTipsDelay = 1000
        Me.txtBrutstatusB.ListToolTipsPositionDelta_X = 10
        Me.txtBrutstatusB.ListToolTipsPositionDelta_Y = 24
        Me.txtBrutstatusB.Location = New System.Drawing.Point(11, 34)
        Me.txtBrutstatusB.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBrutstatusB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBrutstatusB.Name = "txtBrutstatusB"
        Me.txtBrutstatusB.OnlySearchColumns = CType(resources.GetObject("txtBrutstatusB.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBrutstatusB.OwnerForm = Nothing
        Me.txtBrutstatusB.PopupMinimumWidth = 300
        Me.txtBrutstatusB.SearchInText = True
        Me.txtBrutstatusB.SearchInValueMember = True
        Me.txtBrutstatusB.SearchOnlyDisplayMember = False
        Me.txtBrutstatusB.SelectOnFocus = True
        Me.txtBrutstatusB.Size = New System.Drawing.Size(311, 21)
        Me.txtBrutstatusB.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBrutstatusB.SortedColumn = ""
        Me.txtBrutstatusB.TabIndex = 6
        Me.txtBrutstatusB.TagExt = Nothing
        Me.txtBrutstatusB.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBrutstatusB.TextBackColor = System.Drawing.Color.White
        Me.txtBrutstatusB.TextBorderColor = Nothing
        Me.txtBrutstatusB.TextColor = System.Drawing.Color.Black
        Me.txtBrutstatusB.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBrutstatusB.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBrutstatusB.Ticks = CType(0, Long)
        Me.txtBrutstatusB.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBrutstatusB.Value = ""
        Me.txtBrutstatusB.ValueMember = ""
        Me.txtBrutstatusB.VisibleColumns = CType(resources.GetObject("txtBrutstatusB.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBrutstatusB.WatermarkText = ""
        '
        'txtBStatus3B
        '
        Me.txtBStatus3B.AccessibleName = "BStatus 3"
        Me.txtBStatus3B.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBStatus3B.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus3B.ButtonTabStop = False
        Me.txtBStatus3B.ButtonToolTip = ""
        Me.txtBStatus3B.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus3B.DataFilter = ""
        Me.txtBStatus3B.DataTable = Nothing
        Me.txtBStatus3B.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBStatus3B.DisplayMember = ""
        Me.txtBStatus3B.ExcludeSearchColumns = CType(resources.GetObject("txtBStatus3B.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus3B.InfoText = ""
        Me.txtBStatus3B.IsButtonEnabled = True
        Me.txtBStatus3B.IsClosePopupIfNone = True
        Me.txtBStatus3B.IsLabelBold = False
        Me.txtBStatus3B.IsLabelVisible = True
        Me.txtBStatus3B.IsOpenPopupIfNone = True
        Me.txtBStatus3B.IsReadOnly = False
        Me.txtBStatus3B.IsResetTextOnValidate = True
        Me.txtBStatus3B.IsShowActiveBackColor = False
        Me.txtBStatus3B.IsShowAllIfNone = True
        Me.txtBStatus3B.IsShowAllIfOnlyOneLeft = False
        Me.txtBStatus3B.IsShowInfoTextTooltip = False
        Me.txtBStatus3B.IsShowListToolTips = True
        Me.txtBStatus3B.IsShowReadOnlyBackColor = True
        Me.txtBStatus3B.IsSorted = True
        Me.txtBStatus3B.Label = "BStatus 3"
        Me.txtBStatus3B.LabelWidth = 90
        Me.txtBStatus3B.ListTimerInterval = 200
        Me.txtBStatus3B.ListToolTipsDelay = 1000
        Me.txtBStatus3B.ListToolTipsPositionDelta_X = 10
        Me.txtBStatus3B.ListToolTipsPositionDelta_Y = 24
        Me.txtBStatus3B.Location = New System.Drawing.Point(11, 57)
        Me.txtBStatus3B.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus3B.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus3B.Name = "txtBStatus3B"
        Me.txtBStatus3B.OnlySearchColumns = CType(resources.GetObject("txtBStatus3B.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus3B.OwnerForm = Nothing
        Me.txtBStatus3B.PopupMinimumWidth = 300
        Me.txtBStatus3B.SearchInText = True
        Me.txtBStatus3B.SearchInValueMember = True
        Me.txtBStatus3B.SearchOnlyDisplayMember = False
        Me.txtBStatus3B.SelectOnFocus = True
        Me.txtBStatus3B.Size = New System.Drawing.Size(311, 21)
        Me.txtBStatus3B.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBStatus3B.SortedColumn = ""
        Me.txtBStatus3B.TabIndex = 7
        Me.txtBStatus3B.TagExt = Nothing
        Me.txtBStatus3B.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus3B.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus3B.TextBorderColor = Nothing
        Me.txtBStatus3B.TextColor = System.Drawing.Color.Black
        Me.txtBStatus3B.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus3B.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus3B.Ticks = CType(0, Long)
        Me.txtBStatus3B.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBStatus3B.Value = ""
        Me.txtBStatus3B.ValueMember = ""
        Me.txtBStatus3B.VisibleColumns = CType(resources.GetObject("txtBStatus3B.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus3B.WatermarkText = ""
        '
        'txtBStatus4B
        '
        Me.txtBStatus4B.AccessibleName = "BStatus 4"
        Me.txtBStatus4B.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBStatus4B.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus4B.ButtonTabStop = False
        Me.txtBStatus4B.ButtonToolTip = ""
        Me.txtBStatus4B.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus4B.DataFilter = ""
        Me.txtBStatus4B.DataTable = Nothing
        Me.txtBStatus4B.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBStatus4B.DisplayMember = ""
        Me.txtBStatus4B.ExcludeSearchColumns = CType(resources.GetObject("txtBStatus4B.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus4B.InfoText = ""
        Me.txtBStatus4B.IsButtonEnabled = True
        Me.txtBStatus4B.IsClosePopupIfNone = True
        Me.txtBStatus4B.IsLabelBold = False
        Me.txtBStatus4B.IsLabelVisible = True
        Me.txtBStatus4B.IsOpenPopupIfNone = True
        Me.txtBStatus4B.IsReadOnly = False
        Me.txtBStatus4B.IsResetTextOnValidate = True
        Me.txtBStatus4B.IsShowActiveBackColor = False
        Me.txtBStatus4B.IsShowAllIfNone = True
        Me.txtBStatus4B.IsShowAllIfOnlyOneLeft = False
        Me.txtBStatus4B.IsShowInfoTextTooltip = False
        Me.txtBStatus4B.IsShowListToolTips = True
        Me.txtBStatus4B.IsShowReadOnlyBackColor = True
        Me.txtBStatus4B.IsSorted = True
        Me.txtBStatus4B.Label = "BStatus 4"
        Me.txtBStatus4B.LabelWidth = 90
        Me.txtBStatus4B.ListTimerInterval = 200
        Me.txtBStatus4B.ListToolTipsDelay = 1000
        Me.txtBStatus4B.ListToolTipsPositionDelta_X = 10
        Me.txtBStatus4B.ListToolTipsPositionDelta_Y = 24
        Me.txtBStatus4B.Location = New System.Drawing.Point(11, 80)
        Me.txtBStatus4B.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus4B.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus4B.Name = "txtBStatus4B"
        Me.txtBStatus4B.OnlySearchColumns = CType(resources.GetObject("txtBStatus4B.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus4B.OwnerForm = Nothing
        Me.txtBStatus4B.PopupMinimumWidth = 300
        Me.txtBStatus4B.SearchInText = True
        Me.txtBStatus4B.SearchInValueMember = True
        Me.txtBStatus4B.SearchOnlyDisplayMember = False
        Me.txtBStatus4B.SelectOnFocus = True
        Me.txtBStatus4B.Size = New System.Drawing.Size(311, 21)
        Me.txtBStatus4B.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBStatus4B.SortedColumn = ""
        Me.txtBStatus4B.TabIndex = 8
        Me.txtBStatus4B.TagExt = Nothing
        Me.txtBStatus4B.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus4B.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus4B.TextBorderColor = Nothing
        Me.txtBStatus4B.TextColor = System.Drawing.Color.Black
        Me.txtBStatus4B.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus4B.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus4B.Ticks = CType(0, Long)
        Me.txtBStatus4B.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBStatus4B.Value = ""
        Me.txtBStatus4B.ValueMember = ""
        Me.txtBStatus4B.VisibleColumns = CType(resources.GetObject("txtBStatus4B.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBStatus4B.WatermarkText = ""
        '
        'txtQualitaetB
        '
        Me.txtQualitaetB.AccessibleName = "Qualität"
        Me.txtQualitaetB.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQualitaetB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaetB.ButtonTabStop = False
        Me.txtQualitaetB.ButtonToolTip = ""
        Me.txtQualitaetB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaetB.DataFilter = ""
        Me.txtQualitaetB.DataTable = Nothing
        Me.txtQualitaetB.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtQualitaetB.DisplayMember = ""
        Me.txtQualitaetB.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaetB.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaetB.InfoText = ""
        Me.txtQualitaetB.IsButtonEnabled = True
        Me.txtQualitaetB.IsClosePopupIfNone = True
        Me.txtQualitaetB.IsLabelBold = False
        Me.txtQualitaetB.IsLabelVisible = True
        Me.txtQualitaetB.IsOpenPopupIfNone = True
        Me.txtQualitaetB.IsReadOnly = False
        Me.txtQualitaetB.IsResetTextOnValidate = True
        Me.txtQualitaetB.IsShowActiveBackColor = False
        Me.txtQualitaetB.IsShowAllIfNone = True

    End Sub
End Class
End Namespace
