Partial Public Class frmEditOrt
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

	'HINWEIS: Die folgende Prozedur ist für den Windows Form Designer erforderlich
	'Sie kann mit dem Windows Form Designer modifiziert werden.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditOrt))
		Me.txtQualitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtQualitaet.SortedColumn = ""
		Me.txtQualitaet.TabIndex = 12
		Me.txtQualitaet.TagExt = Nothing
		Me.txtQualitaet.TextActiveBackColor = System.Drawing.Color.White
		Me.txtQualitaet.TextBackColor = System.Drawing.Color.White
		Me.txtQualitaet.TextBorderColor = Nothing
		Me.txtQualitaet.TextColor = System.Drawing.Color.Black
		Me.txtQualitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtQualitaet.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtQualitaet.Ticks = CType(0, Long)
		Me.txtQualitaet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
		Me.txtQualitaet.Value = ""
		Me.txtQualitaet.ValueMember = ""
		Me.txtQualitaet.VisibleColumns = CType(resources.GetObject("txtQualitaet.VisibleColumns"), System.Collections.Generic.List(Of String))
		Me.txtQualitaet.WatermarkText = ""
		'
		'txtBiotop
		'
		Me.txtBiotop.AccessibleName = "Biotop"
		Me.txtBiotop.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtBiotop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtBiotop.ButtonTabStop = False
		Me.txtBiotop.ButtonToolTip = ""
		Me.txtBiotop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.tlpGrundDaten.SetColumnSpan(Me.txtBiotop, 2)
		Me.txtBiotop.DataFilter = ""
		Me.txtBiotop.DataTable = Nothing
		Me.txtBiotop.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
		Me.txtBiotop.DisplayMember = ""
		Me.txtBiotop.ExcludeSearchColumns = CType(resources.GetObject("txtBiotop.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtBiotop.InfoText = ""
		Me.txtBiotop.IsButtonEnabled = True
		Me.txtBiotop.IsClosePopupIfNone = True
		Me.txtBiotop.IsLabelBold = False
		Me.txtBiotop.IsLabelVisible = False
		Me.txtBiotop.IsOpenPopupIfNone = True
		Me.txtBiotop.IsReadOnly = False
		Me.txtBiotop.IsResetTextOnValidate = True
		Me.txtBiotop.IsShowActiveBackColor = False
		Me.txtBiotop.IsShowAllIfNone = True
		Me.txtBiotop.IsShowAllIfOnlyOneLeft = False
		Me.txtBiotop.IsShowInfoTextTooltip = False
		Me.txtBiotop.IsShowListToolTips = True
		Me.txtBiotop.IsShowReadOnlyBackColor = True
		Me.txtBiotop.IsSorted = True
		Me.txtBiotop.Label = "Biotop"
		Me.txtBiotop.LabelWidth = 140
		Me.txtBiotop.ListTimerInterval = 400
		Me.txtBiotop.ListToolTipsDelay = cRibbon_Group_Bearbeiten
		Me.txtBiotop.ListToolTipsPositionDelta_X = 10
		Me.txtBiotop.ListToolTipsPositionDelta_Y = 24
		Me.txtBiotop.Location = New System.Drawing.Point(204, 220)
		Me.txtBiotop.Margin = New System.Windows.Forms.Padding(1)
		Me.txtBiotop.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtBiotop.Name = "txtBiotop"
		Me.txtBiotop.OnlySearchColumns = CType(resources.GetObject("txtBiotop.OnlySearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtBiotop.OwnerForm = Nothing
		Me.txtBiotop.PopupMinimumWidth = 300
		Me.txtBiotop.SearchInText = True
		Me.txtBiotop.SearchInValueMember = True
		Me.txtBiotop.SearchOnlyDisplayMember = False
		Me.txtBiotop.SelectOnFocus = True
		Me.txtBiotop.Size = New System.Drawing.Size(530, 21)
		Me.txtBiotop.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtBiotop.SortedColumn = ""
		Me.txtBiotop.TabIndex = 11
		Me.txtBiotop.TagExt = Nothing
		Me.txtBiotop.TextActiveBackColor = System.Drawing.Color.White
		Me.txtBiotop.TextBackColor = System.Drawing.Color.White
		Me.txtBiotop.TextBorderColor = Nothing
		Me.txtBiotop.TextColor = System.Drawing.Color.Black
		Me.txtBiotop.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtBiotop.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtBiotop.Ticks = CType(0, Long)
		Me.txtBiotop.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
		Me.txtBiotop.Value = ""
		Me.txtBiotop.ValueMember = ""
		Me.txtBiotop.VisibleColumns = CType(resources.GetObject("txtBiotop.VisibleColumns"), System.Collections.Generic.List(Of String))
		Me.txtBiotop.WatermarkText = ""
		'
		'txtRegion
		'
		Me.txtRegion.AccessibleName = "Region"
		Me.txtRegion.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRegion.ButtonTabStop = False
		Me.txtRegion.ButtonToolTip = ""
		Me.txtRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtRegion.DataFilter = ""
		Me.txtRegion.DataTable = Nothing
		Me.txtRegion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
		Me.txtRegion.DisplayMember = ""
		Me.txtRegion.ExcludeSearchColumns = CType(resources.GetObject("txtRegion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtRegion.InfoText = ""
		Me.txtRegion.IsButtonEnabled = True
		Me.txtRegion.IsClosePopupIfNone = True
		Me.txtRegion.IsLabelBold = False
		Me.txtRegion.IsLabelVisible = False
		Me.txtRegion.IsOpenPopupIfNone = True
		Me.txtRegion.IsReadOnly = False
		Me.txtRegion.IsResetTextOnValidate = True
		Me.txtRegion.IsShowActiveBackColor = False
		Me.txtRegion.IsShowAllIfNone = True
		Me.txtRegion.IsShowAllIfOnlyOneLeft = False
		Me.txtRegion.IsShowInfoTextTooltip = False
		Me.txtRegion.IsShowListToolTips = True
		Me.txtRegion.IsShowReadOnlyBackColor = True
		Me.txtRegion.IsSorted = True
		Me.txtRegion.Label = "Region"
		Me.txtRegion.LabelWidth = 140
		Me.txtRegion.ListTimerInterval = 400
		Me.txtRegion.ListToolTipsDelay = cRibbon_Group_Bearbeiten
		Me.txtRegion.ListToolTipsPositionDelta_X = 10
		Me.txtRegion.ListToolTipsPositionDelta_Y = 24
		Me.txtRegion.Location = New System.Drawing.Point(204, 172)
		Me.txtRegion.Margin = New System.Windows.Forms.Padding(1)
		Me.txtRegion.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtRegion.Name = "txtRegion"
		Me.txtRegion.OnlySearchColumns = CType(resources.GetObject("txtRegion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtRegion.OwnerForm = Nothing
		Me.txtRegion.PopupMinimumWidth = 300
		Me.txtRegion.SearchInText = True
		Me.txtRegion.SearchInValueMember = True
		Me.txtRegion.SearchOnlyDisplayMember = False
		Me.txtRegion.SelectOnFocus = True
		Me.txtRegion.Size = New System.Drawing.Size(264, 21)
		Me.txtRegion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtRegion.SortedColumn = ""
		Me.txtRegion.TabIndex = 8
		Me.txtRegion.TagExt = Nothing
		Me.txtRegion.TextActiveBackColor = System.Drawing.Color.White
		Me.txtRegion.TextBackColor = System.Drawing.Color.White
		Me.txtRegion.TextBorderColor = Nothing
		Me.txtRegion.TextColor = System.Drawing.Color.Black
		Me.txtRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtRegion.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtRegion.Ticks = CType(0, Long)
		Me.txtRegion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
		Me.txtRegion.Value = ""
		Me.txtRegion.ValueMember = ""
		Me.txtRegion.VisibleColumns = CType(resources.GetObject("txtRegion.VisibleColumns"), System.Collections.Generic.List(Of String))
		Me.txtRegion.WatermarkText = ""
		'
		'txtToleranz
		'
		Me.txtToleranz.AccessibleName = "Toleranz"
		Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtToleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtToleranz.ButtonTabStop = False
		Me.txtToleranz.ButtonToolTip = ""
		Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.tlpGrundDaten.SetColumnSpan(Me.txtToleranz, 2)
		Me.txtToleranz.DataFilter = ""
		Me.txtToleranz.DataTable = Nothing
		Me.txtToleranz.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
		Me.txtToleranz.DisplayMember = ""
		Me.txtToleranz.ExcludeSearchColumns = CType(resources.GetObject("txtToleranz.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtToleranz.InfoText = ""
		Me.txtToleranz.IsButtonEnabled = True
		Me.txtToleranz.IsClosePopupIfNone = True
		Me.txtToleranz.IsLabelBold = False
		Me.txtToleranz.IsLabelVisible = False
		Me.txtToleranz.IsOpenPopupIfNone = True
		Me.txtToleranz.IsReadOnly = False
		Me.txtToleranz.IsResetTextOnValidate = True
		Me.txtToleranz.IsShowActiveBackColor = False
		Me.txtToleranz.IsShowAllIfNone = True
		Me.txtToleranz.IsShowAllIfOnlyOneLeft = False
		Me.txtToleranz.IsShowInfoTextTooltip = False
		Me.txtToleranz.IsShowListToolTips = True
		Me.txtToleranz.IsShowReadOnlyBackColor = True
		Me.txtToleranz.IsSorted = True
		Me.txtToleranz.Label = "Toleranz"
		Me.txtToleranz.LabelWidth = 140
		Me.txtToleranz.ListTimerInterval = 400
		Me.txtToleranz.ListToolTipsDelay = cRibbon_Group_Bearbeiten
		Me.txtToleranz.ListToolTipsPositionDelta_X = 10
		Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
		Me.txtToleranz.Location = New System.Drawing.Point(204, 148)
		Me.txtToleranz.Margin = New System.Windows.Forms.Padding(1)
		Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtToleranz.Name = "txtToleranz"
		Me.txtToleranz.OnlySearchColumns = CType(resources.GetObject("txtToleranz.OnlySearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtToleranz.OwnerForm = Nothing
		Me.txtToleranz.PopupMinimumWidth = 300
		Me.txtToleranz.SearchInText = True
		Me.txtToleranz.SearchInValueMember = True
		Me.txtToleranz.SearchOnlyDisplayMember = False
		Me.txtToleranz.SelectOnFocus = True
		Me.txtToleranz.Size = New System.Drawing.Size(530, 21)
		Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtToleranz.SortedColumn = ""
		Me.txtToleranz.TabIndex = 7
		Me.txtToleranz.TagExt = Nothing
		Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
		Me.txtToleranz.TextBackColor = System.Drawing.Color.White
		Me.txtToleranz.TextBorderColor = Nothing
		Me.txtToleranz.TextColor = System.Drawing.Color.Black
		Me.txtToleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtToleranz.Ticks = CType(0, Long)
		Me.txtToleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
		Me.txtToleranz.Value = ""
		Me.txtToleranz.ValueMember = ""
		Me.txtToleranz.VisibleColumns = CType(resources.GetObject("txtToleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
		Me.txtToleranz.WatermarkText = ""
		'
		'txtNummer
		'
		Me.txtNummer.AccessibleName = "Nummer"
		Me.txtNummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtNummer.AllowedChars = ""
		Me.txtNummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtNummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtNummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtNummer.BackGroundColor = System.Drawing.Color.Empty
		Me.txtNummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtNummer.ButtonImageUser = Nothing
		Me.txtNummer.ButtonTabStop = False
		Me.txtNummer.ButtonToolTip = ""
		Me.txtNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtNummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.tlpGrundDaten.SetColumnSpan(Me.txtNummer, 2)
		Me.txtNummer.ContextMenuInt = Nothing
		Me.txtNummer.DisplayMember = ""
		Me.txtNummer.DisplayText = ""
		Me.txtNummer.DropDownWidth = 80
		Me.txtNummer.EingabeToolTip = ""
		Me.txtNummer.Einheit = "Label1"
		Me.txtNummer.EinheitWidth = 30
		Me.txtNummer.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtNummer.FileDialog_FilterIndex = 1
		Me.txtNummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtNummer.FileDialog_ShowNewFolderButton = True
		Me.txtNummer.ForeColor = System.Drawing.Color.Coral
		Me.txtNummer.IsButtonEnabled = True
		Me.txtNummer.IsButtonVisible = False
		Me.txtNummer.IsCheckForDistinctValues = True
		Me.txtNummer.IsCheckForListItems = False
		Me.txtNummer.IsDisableEvents = False
		Me.txtNummer.IsEinheitVisible = False
		Me.txtNummer.IsLabelBold = False
		Me.txtNummer.IsLabelVisible = False
		Me.txtNummer.IsMultiLine = False
		Me.txtNummer.IsReadOnly = False
		Me.txtNummer.IsShowActiveBackColor = False
		Me.txtNummer.IsShowReadOnlyBackColor = True
		Me.txtNummer.IsSorted = True
		Me.txtNummer.IsUseAdjustWidthComboBox = True
		Me.txtNummer.Label = "Nummer"
		Me.txtNummer.LabelWidth = 140
		Me.txtNummer.Location = New System.Drawing.Point(204, 52)
		Me.txtNummer.Margin = New System.Windows.Forms.Padding(1)
		Me.txtNummer.MaxLength = 32767
		Me.txtNummer.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtNummer.Name = "txtNummer"
		Me.txtNummer.OLEDBConnection = Nothing
		Me.txtNummer.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtNummer.SelectOnFocus = True
		Me.txtNummer.SelectSQL = ""
		Me.txtNummer.Size = New System.Drawing.Size(530, 21)
		Me.txtNummer.TabIndex = 2
		Me.txtNummer.TagExt = Nothing
		Me.txtNummer.TextActiveBackColor = System.Drawing.Color.White
		Me.txtNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtNummer.TextBackColor = System.Drawing.Color.White
		Me.txtNummer.TextBorderColor = Nothing
		Me.txtNummer.TextColor = System.Drawing.Color.Black
		Me.txtNummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtNummer.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtNummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtNummer.Value = ""
		Me.txtNummer.ValueMember = ""
		'
		'txtSynonyme
		'
		Me.txtSynonyme.AccessibleName = "Synonyme"
		Me.txtSynonyme.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtSynonyme.AllowedChars = ""
		Me.txtSynonyme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSynonyme.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtSynonyme.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtSynonyme.BackGroundColor = System.Drawing.Color.Empty
		Me.txtSynonyme.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtSynonyme.ButtonImageUser = Nothing
		Me.txtSynonyme.ButtonTabStop = False
		Me.txtSynonyme.ButtonToolTip = ""
		Me.txtSynonyme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtSynonyme.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.tlpGrundDaten.SetColumnSpan(Me.txtSynonyme, 2)
		Me.txtSynonyme.ContextMenuInt = Nothing
		Me.txtSynonyme.DisplayMember = ""
		Me.txtSynonyme.DisplayText = ""
		Me.txtSynonyme.DropDownWidth = 80
		Me.txtSynonyme.EingabeToolTip = ""
		Me.txtSynonyme.Einheit = "Label1"
		Me.txtSynonyme.EinheitWidth = 30
		Me.txtSynonyme.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtSynonyme.FileDialog_FilterIndex = 1
		Me.txtSynonyme.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtSynonyme.FileDialog_ShowNewFolderButton = True
		Me.txtSynonyme.ForeColor = System.Drawing.Color.Coral
		Me.txtSynonyme.IsButtonEnabled = True
		Me.txtSynonyme.IsButtonVisible = False
		Me.txtSynonyme.IsCheckForDistinctValues = True
		Me.txtSynonyme.IsCheckForListItems = False
		Me.txtSynonyme.IsDisableEvents = False
		Me.txtSynonyme.IsEinheitVisible = False
		Me.txtSynonyme.IsLabelBold = False
		Me.txtSynonyme.IsLabelVisible = False
		Me.txtSynonyme.IsMultiLine = False
		Me.txtSynonyme.IsReadOnly = False
		Me.txtSynonyme.IsShowActiveBackColor = False
		Me.txtSynonyme.IsShowReadOnlyBackColor = True
		Me.txtSynonyme.IsSorted = True
		Me.txtSynonyme.IsUseAdjustWidthComboBox = True
		Me.txtSynonyme.Label = "Synonyme"
		Me.txtSynonyme.LabelWidth = 140
		Me.txtSynonyme.Location = New System.Drawing.Point(204, 28)
		Me.txtSynonyme.Margin = New System.Windows.Forms.Padding(1)
		Me.txtSynonyme.MaxLength = 32767
		Me.txtSynonyme.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtSynonyme.Name = "txtSynonyme"
		Me.txtSynonyme.OLEDBConnection = Nothing
		Me.txtSynonyme.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtSynonyme.SelectOnFocus = True
		Me.txtSynonyme.SelectSQL = ""
		Me.txtSynonyme.Size = New System.Drawing.Size(530, 21)
		Me.txtSynonyme.TabIndex = 1
		Me.txtSynonyme.TagExt = Nothing
		Me.txtSynonyme.TextActiveBackColor = System.Drawing.Color.White
		Me.txtSynonyme.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtSynonyme.TextBackColor = System.Drawing.Color.White
		Me.txtSynonyme.TextBorderColor = Nothing
		Me.txtSynonyme.TextColor = System.Drawing.Color.Black
		Me.txtSynonyme.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtSynonyme.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtSynonyme.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtSynonyme.Value = ""
		Me.txtSynonyme.ValueMember = ""
		'
		'txtX
		'
		Me.txtX.AccessibleName = "Rechtswert / Hochwert"
		Me.txtX.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtX.AllowedChars = ""
		Me.txtX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtX.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtX.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtX.BackGroundColor = System.Drawing.Color.Empty
		Me.txtX.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtX.ButtonImageUser = Nothing
		Me.txtX.ButtonTabStop = False
		Me.txtX.ButtonToolTip = ""
		Me.txtX.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtX.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.txtX.ContextMenuInt = Nothing
		Me.txtX.DisplayMember = ""
		Me.txtX.DisplayText = ""
		Me.txtX.DropDownWidth = 80
		Me.txtX.EingabeToolTip = ""
		Me.txtX.Einheit = "Label1"
		Me.txtX.EinheitWidth = 30
		Me.txtX.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtX.FileDialog_FilterIndex = 1
		Me.txtX.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtX.FileDialog_ShowNewFolderButton = True
		Me.txtX.ForeColor = System.Drawing.Color.Coral
		Me.txtX.IsButtonEnabled = True
		Me.txtX.IsButtonVisible = False
		Me.txtX.IsCheckForDistinctValues = True
		Me.txtX.IsCheckForListItems = False
		Me.txtX.IsDisableEvents = False
		Me.txtX.IsEinheitVisible = False
		Me.txtX.IsLabelBold = False
		Me.txtX.IsLabelVisible = False
		Me.txtX.IsMultiLine = False
		Me.txtX.IsReadOnly = True
		Me.txtX.IsShowActiveBackColor = False
		Me.txtX.IsShowReadOnlyBackColor = True
		Me.txtX.IsSorted = True
		Me.txtX.IsUseAdjustWidthComboBox = True
		Me.txtX.Label = "Rechtswert / Hochwert"
		Me.txtX.LabelWidth = 120
		Me.txtX.Location = New System.Drawing.Point(204, 76)
		Me.txtX.Margin = New System.Windows.Forms.Padding(1)
		Me.txtX.MaxLength = 32767
		Me.txtX.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtX.Name = "txtX"
		Me.txtX.OLEDBConnection = Nothing
		Me.txtX.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtX.SelectOnFocus = True
		Me.txtX.SelectSQL = ""
		Me.txtX.Size = New System.Drawing.Size(264, 21)
		Me.txtX.TabIndex = 3
		Me.txtX.TagExt = Nothing
		Me.txtX.TextActiveBackColor = System.Drawing.Color.White
		Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtX.TextBackColor = System.Drawing.Color.White
		Me.txtX.TextBorderColor = Nothing
		Me.txtX.TextColor = System.Drawing.Color.Black
		Me.txtX.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtX.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtX.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtX.Value = ""
		Me.txtX.ValueMember = ""
		'
		'txtLAEA
		'
		Me.txtLAEA.AccessibleName = "Raster / Höhe"
		Me.txtLAEA.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtLAEA.AllowedChars = ""
		Me.txtLAEA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtLAEA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtLAEA.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtLAEA.BackGroundColor = System.Drawing.Color.Empty
		Me.txtLAEA.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtLAEA.ButtonImageUser = Nothing
		Me.txtLAEA.ButtonTabStop = False
		Me.txtLAEA.ButtonToolTip = ""
		Me.txtLAEA.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtLAEA.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.tlpGrundDaten.SetColumnSpan(Me.txtLAEA, 2)
		Me.txtLAEA.ContextMenuInt = Nothing
		Me.txtLAEA.DisplayMember = ""
		Me.txtLAEA.DisplayText = ""
		Me.txtLAEA.DropDownWidth = 80
		Me.txtLAEA.EingabeToolTip = ""
		Me.txtLAEA.Einheit = "Label1"
		Me.txtLAEA.EinheitWidth = 30
		Me.txtLAEA.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtLAEA.FileDialog_FilterIndex = 1
		Me.txtLAEA.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtLAEA.FileDialog_ShowNewFolderButton = True
		Me.txtLAEA.ForeColor = System.Drawing.Color.Coral
		Me.txtLAEA.IsButtonEnabled = True
		Me.txtLAEA.IsButtonVisible = False
		Me.txtLAEA.IsCheckForDistinctValues = True
		Me.txtLAEA.IsCheckForListItems = False
		Me.txtLAEA.IsDisableEvents = False
		Me.txtLAEA.IsEinheitVisible = False
		Me.txtLAEA.IsLabelBold = False
		Me.txtLAEA.IsLabelVisible = False
		Me.txtLAEA.IsMultiLine = False
		Me.txtLAEA.IsReadOnly = True
		Me.txtLAEA.IsShowActiveBackColor = False
		Me.txtLAEA.IsShowReadOnlyBackColor = True
		Me.txtLAEA.IsSorted = True
		Me.txtLAEA.IsUseAdjustWidthComboBox = True
		Me.txtLAEA.Label = "Raster / Höhe"
		Me.txtLAEA.LabelWidth = 120
		Me.txtLAEA.Location = New System.Drawing.Point(204, 124)
		Me.txtLAEA.Margin = New System.Windows.Forms.Padding(1)
		Me.txtLAEA.MaxLength = 32767
		Me.txtLAEA.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtLAEA.Name = "txtLAEA"
		Me.txtLAEA.OLEDBConnection = Nothing
		Me.txtLAEA.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtLAEA.SelectOnFocus = True
		Me.txtLAEA.SelectSQL = ""
		Me.txtLAEA.Size = New System.Drawing.Size(530, 21)
		Me.txtLAEA.TabIndex = 6
		Me.txtLAEA.TagExt = Nothing
		Me.txtLAEA.TextActiveBackColor = System.Drawing.Color.White
		Me.txtLAEA.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLAEA.TextBackColor = System.Drawing.Color.White
		Me.txtLAEA.TextBorderColor = Nothing
		Me.txtLAEA.TextColor = System.Drawing.Color.Black
		Me.txtLAEA.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtLAEA.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtLAEA.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtLAEA.Value = ""
		Me.txtLAEA.ValueMember = ""
		'
		'txtOrtsbezeichnung
		'
		Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
		Me.txtOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtOrtsbezeichnung.AllowedChars = ""
		Me.txtOrtsbezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtOrtsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtOrtsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtOrtsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
		Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtOrtsbezeichnung.ButtonImageUser = Nothing
		Me.txtOrtsbezeichnung.ButtonTabStop = False
		Me.txtOrtsbezeichnung.ButtonToolTip = ""
		Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.tlpGrundDaten.SetColumnSpan(Me.txtOrtsbezeichnung, 2)
		Me.txtOrtsbezeichnung.ContextMenuInt = Nothing
		Me.txtOrtsbezeichnung.DisplayMember = ""
		Me.txtOrtsbezeichnung.DisplayText = ""
		Me.txtOrtsbezeichnung.DropDownWidth = 80
		Me.txtOrtsbezeichnung.EingabeToolTip = ""
		Me.txtOrtsbezeichnung.Einheit = "Label1"
		Me.txtOrtsbezeichnung.EinheitWidth = 30
		Me.txtOrtsbezeichnung.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtOrtsbezeichnung.FileDialog_FilterIndex = 1
		Me.txtOrtsbezeichnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtOrtsbezeichnung.FileDialog_ShowNewFolderButton = True
		Me.txtOrtsbezeichnung.ForeColor = System.Drawing.Color.Coral
		Me.txtOrtsbezeichnung.IsButtonEnabled = True
		Me.txtOrtsbezeichnung.IsButtonVisible = False
		Me.txtOrtsbezeichnung.IsCheckForDistinctValues = True
		Me.txtOrtsbezeichnung.IsCheckForListItems = False
		Me.txtOrtsbezeichnung.IsDisableEvents = False
		Me.txtOrtsbezeichnung.IsEinheitVisible = False
		Me.txtOrtsbezeichnung.IsLabelBold = False
		Me.txtOrtsbezeichnung.IsLabelVisible = False
		Me.txtOrtsbezeichnung.IsMultiLine = False
		Me.txtOrtsbezeichnung.IsReadOnly = False
		Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
		Me.txtOrtsbezeichnung.IsShowReadOnlyBackColor = True
		Me.txtOrtsbezeichnung.IsSorted = True
		Me.txtOrtsbezeichnung.IsUseAdjustWidthComboBox = True
		Me.txtOrtsbezeichnung.Label = "Ortsbezeichnung"
		Me.txtOrtsbezeichnung.LabelWidth = 140
		Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(204, 4)
		Me.txtOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(1)
		Me.txtOrtsbezeichnung.MaxLength = 32767
		Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
		Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
		Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtOrtsbezeichnung.SelectOnFocus = True
		Me.txtOrtsbezeichnung.SelectSQL = ""
		Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(530, 21)
		Me.txtOrtsbezeichnung.TabIndex = 0
		Me.txtOrtsbezeichnung.TagExt = Nothing
		Me.txtOrtsbezeichnung.TextActiveBackColor = System.Drawing.Color.White
		Me.txtOrtsbezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtOrtsbezeichnung.TextBackColor = System.Drawing.Color.White
		Me.txtOrtsbezeichnung.TextBorderColor = Nothing
		Me.txtOrtsbezeichnung.TextColor = System.Drawing.Color.Black
		Me.txtOrtsbezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtOrtsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtOrtsbezeichnung.Value = ""
		Me.txtOrtsbezeichnung.ValueMember = ""
		'
		'txtHoehe
		'
		Me.txtHoehe.AccessibleName = "MTB / Quadrant"
		Me.txtHoehe.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtHoehe.AllowedChars = "0123456789-"
		Me.txtHoehe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtHoehe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtHoehe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtHoehe.BackGroundColor = System.Drawing.Color.Empty
		Me.txtHoehe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtHoehe.ButtonImageUser = Nothing
		Me.txtHoehe.ButtonTabStop = False
		Me.txtHoehe.ButtonToolTip = "Höhe neu berechnen"
		Me.txtHoehe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtHoehe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.tlpGrundDaten.SetColumnSpan(Me.txtHoehe, 2)
		Me.txtHoehe.ContextMenuInt = Nothing
		Me.txtHoehe.DisplayMember = ""
		Me.txtHoehe.DisplayText = ""
		Me.txtHoehe.DropDownWidth = 80
		Me.txtHoehe.EingabeToolTip = ""
		Me.txtHoehe.Einheit = "m"
		Me.txtHoehe.EinheitWidth = 20
		Me.txtHoehe.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtHoehe.FileDialog_FilterIndex = 1
		Me.txtHoehe.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtHoehe.FileDialog_ShowNewFolderButton = True
		Me.txtHoehe.ForeColor = System.Drawing.Color.Coral
		Me.txtHoehe.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.txtHoehe.IsButtonEnabled = True
		Me.txtHoehe.IsButtonVisible = True
		Me.txtHoehe.IsCheckForDistinctValues = True
		Me.txtHoehe.IsCheckForListItems = False
		Me.txtHoehe.IsDisableEvents = False
		Me.txtHoehe.IsEinheitVisible = True
		Me.txtHoehe.IsLabelBold = False
		Me.txtHoehe.IsLabelVisible = False
		Me.txtHoehe.IsMultiLine = False
		Me.txtHoehe.IsReadOnly = False
		Me.txtHoehe.IsShowActiveBackColor = False
		Me.txtHoehe.IsShowReadOnlyBackColor = True
		Me.txtHoehe.IsSorted = True
		Me.txtHoehe.IsUseAdjustWidthComboBox = True
		Me.txtHoehe.Label = "MTB / Quadrant"
		Me.txtHoehe.LabelWidth = 120
		Me.txtHoehe.Location = New System.Drawing.Point(204, 196)
		Me.txtHoehe.Margin = New System.Windows.Forms.Padding(1)
		Me.txtHoehe.MaxLength = 32767
		Me.txtHoehe.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtHoehe.Name = "txtHoehe"
		Me.txtHoehe.OLEDBConnection = Nothing
		Me.txtHoehe.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtHoehe.SelectOnFocus = True
		Me.txtHoehe.SelectSQL = ""
		Me.txtHoehe.Size = New System.Drawing.Size(530, 21)
		Me.txtHoehe.TabIndex = 10
		Me.txtHoehe.TagExt = Nothing
		Me.txtHoehe.TextActiveBackColor = System.Drawing.Color.White
		Me.txtHoehe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtHoehe.TextBackColor = System.Drawing.Color.White
		Me.txtHoehe.TextBorderColor = Nothing
		Me.txtHoehe.TextColor = System.Drawing.Color.Black
		Me.txtHoehe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtHoehe.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtHoehe.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtHoehe.Value = ""
		Me.txtHoehe.ValueMember = ""
		'
		'txtY
		'
		Me.txtY.AccessibleName = "Rechtswert / Hochwert"
		Me.txtY.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtY.AllowedChars = ""
		Me.txtY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtY.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtY.BackGroundColor = System.Drawing.Color.Empty
		Me.txtY.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtY.ButtonImageUser = Nothing
		Me.txtY.ButtonTabStop = False
		Me.txtY.ButtonToolTip = ""
		Me.txtY.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtY.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.txtY.ContextMenuInt = Nothing
		Me.txtY.DisplayMember = ""
		Me.txtY.DisplayText = ""
		Me.txtY.DropDownWidth = 80
		Me.txtY.EingabeToolTip = ""
		Me.txtY.Einheit = "Label1"
		Me.txtY.EinheitWidth = 30
		Me.txtY.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtY.FileDialog_FilterIndex = 1
		Me.txtY.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtY.FileDialog_ShowNewFolderButton = True
		Me.txtY.ForeColor = System.Drawing.Color.Coral
		Me.txtY.IsButtonEnabled = True
		Me.txtY.IsButtonVisible = False
		Me.txtY.IsCheckForDistinctValues = True
		Me.txtY.IsCheckForListItems = False
		Me.txtY.IsDisableEvents = False
		Me.txtY.IsEinheitVisible = False
		Me.txtY.IsLabelBold = False
		Me.txtY.IsLabelVisible = False
		Me.txtY.IsMultiLine = False
		Me.txtY.IsReadOnly = True
		Me.txtY.IsShowActiveBackColor = False
		Me.txtY.IsShowReadOnlyBackColor = True
		Me.txtY.IsSorted = True
		Me.txtY.IsUseAdjustWidthComboBox = True
		Me.txtY.Label = "Rechtswert / Hochwert"
		Me.txtY.LabelWidth = 120
		Me.txtY.Location = New System.Drawing.Point(470, 76)
		Me.txtY.Margin = New System.Windows.Forms.Padding(1)
		Me.txtY.MaxLength = 32767
		Me.txtY.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtY.Name = "txtY"
		Me.txtY.OLEDBConnection = Nothing
		Me.txtY.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtY.SelectOnFocus = True
		Me.txtY.SelectSQL = ""
		Me.txtY.Size = New System.Drawing.Size(264, 21)
		Me.txtY.TabIndex = 4
		Me.txtY.TagExt = Nothing
		Me.txtY.TextActiveBackColor = System.Drawing.Color.White
		Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtY.TextBackColor = System.Drawing.Color.White
		Me.txtY.TextBorderColor = Nothing
		Me.txtY.TextColor = System.Drawing.Color.Black
		Me.txtY.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtY.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtY.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtY.Value = ""
		Me.txtY.ValueMember = ""
		'
		'txtMTB
		'
		Me.txtMTB.AccessibleName = "MTB / Quadrant"
		Me.txtMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtMTB.AllowedChars = ""
		Me.txtMTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtMTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtMTB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtMTB.BackGroundColor = System.Drawing.Color.Empty
		Me.txtMTB.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtMTB.ButtonImageUser = Nothing
		Me.txtMTB.ButtonTabStop = False
		Me.txtMTB.ButtonToolTip = ""
		Me.txtMTB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtMTB.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
		Me.tlpGrundDaten.SetColumnSpan(Me.txtMTB, 2)
		Me.txtMTB.ContextMenuInt = Nothing
		Me.txtMTB.DisplayMember = ""
		Me.txtMTB.DisplayText = ""
		Me.txtMTB.DropDownWidth = 80
		Me.txtMTB.EingabeToolTip = ""
		Me.txtMTB.Einheit = "Label1"
		Me.txtMTB.EinheitWidth = 30
		Me.txtMTB.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtMTB.FileDialog_FilterIndex = 1
		Me.txtMTB.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtMTB.FileDialog_ShowNewFolderButton = True
		Me.txtMTB.ForeColor = System.Drawing.Color.Coral
		Me.txtMTB.IsButtonEnabled = True
		Me.txtMTB.IsButtonVisible = False
		Me.txtMTB.IsCheckForDistinctValues = True
		Me.txtMTB.IsCheckForListItems = False
		Me.txtMTB.IsDisableEvents = False
		Me.txtMTB.IsEinheitVisible = False
		Me.txtMTB.IsLabelBold = False
		Me.txtMTB.IsLabelVisible = False
		Me.txtMTB.IsMultiLine = False
		Me.txtMTB.IsReadOnly = True
		Me.txtMTB.IsShowActiveBackColor = False
		Me.txtMTB.IsShowReadOnlyBackColor = True
		Me.txtMTB.IsSorted = True
		Me.txtMTB.IsUseAdjustWidthComboBox = True
		Me.txtMTB.Label = "MTB / Quadrant"
		Me.txtMTB.LabelWidth = 120
		Me.txtMTB.Location = New System.Drawing.Point(204, 100)
		Me.txtMTB.Margin = New System.Windows.Forms.Padding(1)
		Me.txtMTB.MaxLength = 32767
		Me.txtMTB.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtMTB.Name = "txtMTB"
		Me.txtMTB.OLEDBConnection = Nothing
		Me.txtMTB.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtMTB.SelectOnFocus = True
		Me.txtMTB.SelectSQL = ""
		Me.txtMTB.Size = New System.Drawing.Size(530, 21)
		Me.txtMTB.TabIndex = 5
		Me.txtMTB.TagExt = Nothing
		Me.txtMTB.TextActiveBackColor = System.Drawing.Color.White
		Me.txtMTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtMTB.TextBackColor = System.Drawing.Color.White
		Me.txtMTB.TextBorderColor = Nothing
		Me.txtMTB.TextColor = System.Drawing.Color.Black
		Me.txtMTB.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtMTB.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtMTB.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtMTB.Value = ""
		Me.txtMTB.ValueMember = ""
		'
		'HeaderGrundDaten
		'
		Me.HeaderGrundDaten.AllowButtonSpecToolTips = True
		Me.HeaderGrundDaten.Dock = System.Windows.Forms.DockStyle.Top
		Me.HeaderGrundDaten.Location = New System.Drawing.Point(0, 0)
		Me.HeaderGrundDaten.Name = "HeaderGrundDaten"
		Me.HeaderGrundDaten.Size = New System.Drawing.Size(748, 31)
		Me.HeaderGrundDaten.TabIndex = 16
		Me.HeaderGrundDaten.Values.Description = ""
		Me.HeaderGrundDaten.Values.Heading = "Grunddaten"
		Me.HeaderGrundDaten.Values.Image = Nothing
		'
		'panHabitatDaten
		'
		Me.panHabitatDaten.AutoScroll = True
		Me.panHabitatDaten.AutoScrollMinSize = New System.Drawing.Size(0, 480)
		Me.panHabitatDaten.Controls.Add(Me.panHabitatDatenItems)
		Me.panHabitatDaten.Controls.Add(Me.HeaderHabitatDaten)
		Me.panHabitatDaten.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panHabitatDaten.Location = New System.Drawing.Point(0, 0)
		Me.panHabitatDaten.Name = "panHabitatDaten"
		Me.panHabitatDaten.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
		Me.panHabitatDaten.Size = New System.Drawing.Size(748, 545)
		Me.panHabitatDaten.TabIndex = 31
		Me.panHabitatDaten.Visible = False
		'
		'panHabitatDatenItems
		'
		Me.panHabitatDatenItems.Controls.Add(Me.tlpHabitatDaten)
		Me.panHabitatDatenItems.Dock = System.Windows.Forms.DockStyle.Fill
		Me.panHabitatDatenItems.Location = New System.Drawing.Point(0, 31)
		Me.panHabitatDatenItems.Name = "panHabitatDatenItems"
		Me.panHabitatDatenItems.Padding = New System.Windows.Forms.Padding(5)
		Me.panHabitatDatenItems.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
		Me.panHabitatDatenItems.Size = New System.Drawing.Size(748, 514)
		Me.panHabitatDatenItems.TabIndex = 40
		'
		'tlpHabitatDaten
		'
		Me.tlpHabitatDaten.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tlpHabitatDaten.ColumnCount = 2
		Me.tlpHabitatDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
		Me.tlpHabitatDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpHabitatDaten.Controls.Add(Me.txtVerteilungDerArt, 1, 12)
		Me.tlpHabitatDaten.Controls.Add(Me.txtBeeintraechtigung, 1, 16)
		Me.tlpHabitatDaten.Controls.Add(Me.txtGefaehrdungSonstige, 1, 17)
		Me.tlpHabitatDaten.Controls.Add(Me.txtLagebeschreibung, 1, 15)
		Me.tlpHabitatDaten.Controls.Add(Me.lblGefaehrdungSonstige, 0, 17)
		Me.tlpHabitatDaten.Controls.Add(Me.lblGefaehrdung, 0, 16)
		Me.tlpHabitatDaten.Controls.Add(Me.lblLagebeschreibung, 0, 15)
		Me.tlpHabitatDaten.Controls.Add(Me.txtAusgangsgestein, 1, 8)
		Me.tlpHabitatDaten.Controls.Add(Me.txtInklination, 1, 14)
		Me.tlpHabitatDaten.Controls.Add(Me.txtNutzungBemerkung, 1, 11)
		Me.tlpHabitatDaten.Controls.Add(Me.txtNutzung, 1, 9)
		Me.tlpHabitatDaten.Controls.Add(Me.txtPflanzengesellschaftSonstige, 1, 5)
		Me.tlpHabitatDaten.Controls.Add(Me.txtDatum, 1, 3)
		Me.tlpHabitatDaten.Controls.Add(Me.txtArt, 1, 1)
		Me.tlpHabitatDaten.Controls.Add(Me.txtHerkunftsbezeichnung, 1, 0)
		Me.tlpHabitatDaten.Controls.Add(Me.lblBearbeiter, 0, 2)
		Me.tlpHabitatDaten.Controls.Add(Me.KryptonLabel2, 0, 1)
		Me.tlpHabitatDaten.Controls.Add(Me.txtBearbeiter, 1, 2)
		Me.tlpHabitatDaten.Controls.Add(Me.lblInklination, 0, 14)
		Me.tlpHabitatDaten.Controls.Add(Me.lblExposition, 0, 13)
		Me.tlpHabitatDaten.Controls.Add(Me.lblVerteilungDerArt, 0, 12)
		Me.tlpHabitatDaten.Controls.Add(Me.lblNutzungBemerkung, 0, 11)
		Me.tlpHabitatDaten.Controls.Add(Me.lblNutzungIntensitaet, 0, 10)
		Me.tlpHabitatDaten.Controls.Add(Me.lblNutzung, 0, 9)
		Me.tlpHabitatDaten.Controls.Add(Me.lblAusgangsgestein, 0, 8)
		Me.tlpHabitatDaten.Controls.Add(Me.lblLichtverhaeltnisse, 0, 7)
		Me.tlpHabitatDaten.Controls.Add(Me.lblWasserhaushalt, 0, 6)
		Me.tlpHabitatDaten.Controls.Add(Me.lblPflanzengesellschaftSonstige, 0, 5)
		Me.tlpHabitatDaten.Controls.Add(Me.lblPflanzengesellschaft, 0, 4)
		Me.tlpHabitatDaten.Controls.Add(Me.lblDatum, 0, 3)
		Me.tlpHabitatDaten.Controls.Add(Me.lblHerkunft, 0, 0)
		Me.tlpHabitatDaten.Controls.Add(Me.txtExposition, 1, 13)
		Me.tlpHabitatDaten.Controls.Add(Me.txtNutzungIntensitaet, 1, 10)
		Me.tlpHabitatDaten.Controls.Add(Me.txtLichtverhaeltnisse, 1, 7)
		Me.tlpHabitatDaten.Controls.Add(Me.txtPflanzengesellschaft, 1, 4)
		Me.tlpHabitatDaten.Controls.Add(Me.txtWasserhaushalt, 1, 6)
		Me.tlpHabitatDaten.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tlpHabitatDaten.Location = New System.Drawing.Point(5, 5)
		Me.tlpHabitatDaten.Name = "tlpHabitatDaten"
		Me.tlpHabitatDaten.Padding = New System.Windows.Forms.Padding(3)
		Me.tlpHabitatDaten.RowCount = 19
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.tlpHabitatDaten.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpHabitatDaten.Size = New System.Drawing.Size(738, 504)
		Me.tlpHabitatDaten.TabIndex = 12
		'
		'txtVerteilungDerArt
		'
		Me.txtVerteilungDerArt.AccessibleName = "Status"
		Me.txtVerteilungDerArt.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtVerteilungDerArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
								   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtVerteilungDerArt.ButtonTabStop = False
		Me.txtVerteilungDerArt.ButtonToolTip = "Verteilung der Art auswählen..."
		Me.txtVerteilungDerArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtVerteilungDerArt.DataFilter = ""
		Me.txtVerteilungDerArt.DataTable = Nothing
		Me.txtVerteilungDerArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
		Me.txtVerteilungDerArt.DisplayMember = ""
		Me.txtVerteilungDerArt.ExcludeSearchColumns = CType(resources.GetObject("txtVerteilungDerArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtVerteilungDerArt.InfoText = ""
		Me.txtVerteilungDerArt.IsButtonEnabled = True
		Me.txtVerteilungDerArt.IsClosePopupIfNone = True
		Me.txtVerteilungDerArt.IsLabelBold = False
		Me.txtVerteilungDerArt.IsLabelVisible = False
		Me.txtVerteilungDerArt.IsOpenPopupIfNone = True
		Me.txtVerteilungDerArt.IsReadOnly = False
		Me.txtVerteilungDerArt.IsResetTextOnValidate = True
		Me.txtVerteilungDerArt.IsShowActiveBackColor = False
		Me.txtVerteilungDerArt.IsShowAllIfNone = True
		Me.txtVerteilungDerArt.IsShowAllIfOnlyOneLeft = True
		Me.txtVerteilungDerArt.IsShowInfoTextTooltip = False
		Me.txtVerteilungDerArt.IsShowListToolTips = True
		Me.txtVerteilungDerArt.IsShowReadOnlyBackColor = True
		Me.txtVerteilungDerArt.IsSorted = True
		Me.txtVerteilungDerArt.Label = "Status"
		Me.txtVerteilungDerArt.LabelWidth = 140
		Me.txtVerteilungDerArt.ListTimerInterval = 400
		Me.txtVerteilungDerArt.ListToolTipsDelay = cRibbon_Group_Bearbeiten
		Me.txtVerteilungDerArt.ListToolTipsPositionDelta_X = 10
		Me.txtVerteilungDerArt.ListToolTipsPositionDelta_Y = 24
		Me.txtVerteilungDerArt.Location = New System.Drawing.Point(204, 292)
		Me.txtVerteilungDerArt.Margin = New System.Windows.Forms.Padding(1)
		Me.txtVerteilungDerArt.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtVerteilungDerArt.Name = "txtVerteilungDerArt"
		Me.txtVerteilungDerArt.OnlySearchColumns = CType(resources.GetObject("txtVerteilungDerArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtVerteilungDerArt.OwnerForm = Me
		Me.txtVerteilungDerArt.PopupMinimumWidth = 300
		Me.txtVerteilungDerArt.SearchInText = True
		Me.txtVerteilungDerArt.SearchInValueMember = True
		Me.txtVerteilungDerArt.SearchOnlyDisplayMember = False
		Me.txtVerteilungDerArt.SelectOnFocus = True
		Me.txtVerteilungDerArt.Size = New System.Drawing.Size(530, 21)
		Me.txtVerteilungDerArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtVerteilungDerArt.SortedColumn = ""
		Me.txtVerteilungDerArt.TabIndex = 12
		Me.txtVerteilungDerArt.TagExt = Nothing
		Me.txtVerteilungDerArt.TextActiveBackColor = System.Drawing.Color.White
		Me.txtVerteilungDerArt.TextBackColor = System.Drawing.Color.White
		Me.txtVerteilungDerArt.TextBorderColor = Nothing
		Me.txtVerteilungDerArt.TextColor = System.Drawing.Color.Black
		Me.txtVerteilungDerArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtVerteilungDerArt.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtVerteilungDerArt.Ticks = CType(0, Long)
		Me.txtVerteilungDerArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
		Me.txtVerteilungDerArt.Value = ""
		Me.txtVerteilungDerArt.ValueMember = ""
		Me.txtVerteilungDerArt.VisibleColumns = CType(resources.GetObject("txtVerteilungDerArt.VisibleColumns"), System.Collections.Generic.List(Of String))
		Me.txtVerteilungDerArt.WatermarkText = ""
		'
		'txtBeeintraechtigung
		'
		Me.txtBeeintraechtigung.AccessibleName = "Biberrevierdetail"
		Me.txtBeeintraechtigung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
	End Sub
End Class
