Partial Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Beobachtung))
        Me.txtEinheit.IsOpenPopupIfNone = True
        Me.txtEinheit.IsReadOnly = False
        Me.txtEinheit.IsResetTextOnValidate = True
        Me.txtEinheit.IsShowActiveBackColor = False
        Me.txtEinheit.IsShowAllIfNone = True
        Me.txtEinheit.IsShowAllIfOnlyOneLeft = False
        Me.txtEinheit.IsShowInfoTextTooltip = False
        Me.txtEinheit.IsShowListToolTips = True
        Me.txtEinheit.IsShowReadOnlyBackColor = True
        Me.txtEinheit.IsSorted = True
        Me.txtEinheit.Label = "Beobachter"
        Me.txtEinheit.LabelWidth = 80
        Me.txtEinheit.ListTimerInterval = 200
        Me.txtEinheit.ListToolTipsDelay = 1000
        Me.txtEinheit.ListToolTipsPositionDelta_X = 10
        Me.txtEinheit.ListToolTipsPositionDelta_Y = 24
        Me.txtEinheit.Location = New System.Drawing.Point(138, 120)
        Me.txtEinheit.Margin = New System.Windows.Forms.Padding(0)
        Me.txtEinheit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.OnlySearchColumns = CType(resources.GetObject("txtEinheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.OwnerForm = Nothing
        Me.txtEinheit.PopupMinimumWidth = 300
        Me.txtEinheit.SearchInText = True
        Me.txtEinheit.SearchInValueMember = True
        Me.txtEinheit.SearchOnlyDisplayMember = False
        Me.txtEinheit.SelectOnFocus = True
        Me.txtEinheit.Size = New System.Drawing.Size(179, 24)
        Me.txtEinheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEinheit.SortedColumn = ""
        Me.txtEinheit.TabIndex = 14
        Me.txtEinheit.TagExt = Nothing
        Me.txtEinheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBorderColor = Nothing
        Me.txtEinheit.TextColor = System.Drawing.Color.Black
        Me.txtEinheit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEinheit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEinheit.Ticks = CType(0, Long)
        Me.txtEinheit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtEinheit.Value = ""
        Me.txtEinheit.ValueMember = ""
        Me.txtEinheit.VisibleColumns = CType(resources.GetObject("txtEinheit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.WatermarkText = ""
        '
        'lblEinheit
        '
        Me.lblEinheit.Location = New System.Drawing.Point(3, 120)
        Me.lblEinheit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblEinheit.Name = "lblEinheit"
        Me.lblEinheit.Size = New System.Drawing.Size(104, 20)
        Me.lblEinheit.TabIndex = 24
        Me.lblEinheit.Values.Text = "Einheit/Nachweis"
        '
        'txtDetails
        '
        Me.txtDetails.AccessibleName = "Label1"
        Me.txtDetails.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDetails.AllowedChars = ""
        Me.txtDetails.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDetails.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDetails.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDetails.ButtonImageUser = Nothing
        Me.txtDetails.ButtonTabStop = False
        Me.txtDetails.ButtonToolTip = ""
        Me.txtDetails.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDetails.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpArt.SetColumnSpan(Me.txtDetails, 2)
        Me.txtDetails.ContextMenuInt = Nothing
        Me.txtDetails.DisplayMember = ""
        Me.txtDetails.DisplayText = ""
        Me.txtDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetails.DropDownWidth = 80
        Me.txtDetails.EingabeToolTip = ""
        Me.txtDetails.Einheit = "Label1"
        Me.txtDetails.EinheitWidth = 30
        Me.txtDetails.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDetails.FileDialog_FilterIndex = 1
        Me.txtDetails.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDetails.FileDialog_ShowNewFolderButton = True
        Me.txtDetails.ForeColor = System.Drawing.Color.Coral
        Me.txtDetails.IsButtonEnabled = True
        Me.txtDetails.IsButtonVisible = False
        Me.txtDetails.IsCheckForDistinctValues = True
        Me.txtDetails.IsCheckForListItems = False
        Me.txtDetails.IsDisableEvents = False
        Me.txtDetails.IsEinheitVisible = False
        Me.txtDetails.IsLabelBold = False
        Me.txtDetails.IsLabelVisible = False
        Me.txtDetails.IsMultiLine = False
        Me.txtDetails.IsReadOnly = False
        Me.txtDetails.IsShowActiveBackColor = False
        Me.txtDetails.IsShowReadOnlyBackColor = True
        Me.txtDetails.IsSorted = True
        Me.txtDetails.IsUseAdjustWidthComboBox = True
        Me.txtDetails.Label = "Label1"
        Me.txtDetails.LabelWidth = 120
        Me.txtDetails.Location = New System.Drawing.Point(138, 168)
        Me.txtDetails.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDetails.MaxLength = 32767
        Me.txtDetails.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.OLEDBConnection = Nothing
        Me.txtDetails.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDetails.SelectOnFocus = True
        Me.txtDetails.SelectSQL = ""
        Me.txtDetails.Size = New System.Drawing.Size(358, 21)
        Me.txtDetails.TabIndex = 18
        Me.txtDetails.TagExt = Nothing
        Me.txtDetails.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDetails.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDetails.TextBackColor = System.Drawing.Color.White
        Me.txtDetails.TextBorderColor = Nothing
        Me.txtDetails.TextColor = System.Drawing.Color.Black
        Me.txtDetails.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDetails.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDetails.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDetails.Value = ""
        Me.txtDetails.ValueMember = ""
        '
        'txtAnzahlWeiblich
        '
        Me.txtAnzahlWeiblich.AccessibleName = "Label1"
        Me.txtAnzahlWeiblich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlWeiblich.AllowedChars = "0123456789"
        Me.txtAnzahlWeiblich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlWeiblich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlWeiblich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlWeiblich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlWeiblich.ButtonImageUser = Nothing
        Me.txtAnzahlWeiblich.ButtonTabStop = False
        Me.txtAnzahlWeiblich.ButtonToolTip = ""
        Me.txtAnzahlWeiblich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlWeiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahlWeiblich.ContextMenuInt = Nothing
        Me.txtAnzahlWeiblich.DisplayMember = ""
        Me.txtAnzahlWeiblich.DisplayText = ""
        Me.txtAnzahlWeiblich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahlWeiblich.DropDownWidth = 80
        Me.txtAnzahlWeiblich.EingabeToolTip = ""
        Me.txtAnzahlWeiblich.Einheit = "Label1"
        Me.txtAnzahlWeiblich.EinheitWidth = 30
        Me.txtAnzahlWeiblich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlWeiblich.FileDialog_FilterIndex = 1
        Me.txtAnzahlWeiblich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlWeiblich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlWeiblich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlWeiblich.IsButtonEnabled = True
        Me.txtAnzahlWeiblich.IsButtonVisible = False
        Me.txtAnzahlWeiblich.IsCheckForDistinctValues = True
        Me.txtAnzahlWeiblich.IsCheckForListItems = False
        Me.txtAnzahlWeiblich.IsDisableEvents = False
        Me.txtAnzahlWeiblich.IsEinheitVisible = False
        Me.txtAnzahlWeiblich.IsLabelBold = False
        Me.txtAnzahlWeiblich.IsLabelVisible = False
        Me.txtAnzahlWeiblich.IsMultiLine = False
        Me.txtAnzahlWeiblich.IsReadOnly = False
        Me.txtAnzahlWeiblich.IsShowActiveBackColor = False
        Me.txtAnzahlWeiblich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlWeiblich.IsSorted = True
        Me.txtAnzahlWeiblich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlWeiblich.Label = "Label1"
        Me.txtAnzahlWeiblich.LabelWidth = 120
        Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(320, 144)
        Me.txtAnzahlWeiblich.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtAnzahlWeiblich.MaxLength = 32767
        Me.txtAnzahlWeiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        Me.txtAnzahlWeiblich.OLEDBConnection = Nothing
        Me.txtAnzahlWeiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlWeiblich.SelectOnFocus = True
        Me.txtAnzahlWeiblich.SelectSQL = ""
        Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(176, 21)
        Me.txtAnzahlWeiblich.TabIndex = 17
        Me.txtAnzahlWeiblich.TagExt = Nothing
        Me.txtAnzahlWeiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlWeiblich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextBorderColor = Nothing
        Me.txtAnzahlWeiblich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlWeiblich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlWeiblich.Value = ""
        Me.txtAnzahlWeiblich.ValueMember = ""
        '
        'txtAnzahlMaennlich
        '
        Me.txtAnzahlMaennlich.AccessibleName = "Label1"
        Me.txtAnzahlMaennlich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaennlich.AllowedChars = "0123456789"
        Me.txtAnzahlMaennlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaennlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaennlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaennlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaennlich.ButtonImageUser = Nothing
        Me.txtAnzahlMaennlich.ButtonTabStop = False
        Me.txtAnzahlMaennlich.ButtonToolTip = ""
        Me.txtAnzahlMaennlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahlMaennlich.ContextMenuInt = Nothing
        Me.txtAnzahlMaennlich.DisplayMember = ""
        Me.txtAnzahlMaennlich.DisplayText = ""
        Me.txtAnzahlMaennlich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahlMaennlich.DropDownWidth = 80
        Me.txtAnzahlMaennlich.EingabeToolTip = ""
        Me.txtAnzahlMaennlich.Einheit = "Label1"
        Me.txtAnzahlMaennlich.EinheitWidth = 30
        Me.txtAnzahlMaennlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaennlich.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaennlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaennlich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaennlich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaennlich.IsButtonEnabled = True
        Me.txtAnzahlMaennlich.IsButtonVisible = False
        Me.txtAnzahlMaennlich.IsCheckForDistinctValues = True
        Me.txtAnzahlMaennlich.IsCheckForListItems = False
        Me.txtAnzahlMaennlich.IsDisableEvents = False
        Me.txtAnzahlMaennlich.IsEinheitVisible = False
        Me.txtAnzahlMaennlich.IsLabelBold = False
        Me.txtAnzahlMaennlich.IsLabelVisible = False
        Me.txtAnzahlMaennlich.IsMultiLine = False
        Me.txtAnzahlMaennlich.IsReadOnly = False
        Me.txtAnzahlMaennlich.IsShowActiveBackColor = False
        Me.txtAnzahlMaennlich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaennlich.IsSorted = True
        Me.txtAnzahlMaennlich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaennlich.Label = "Label1"
        Me.txtAnzahlMaennlich.LabelWidth = 120
        Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(138, 144)
        Me.txtAnzahlMaennlich.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAnzahlMaennlich.MaxLength = 32767
        Me.txtAnzahlMaennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        Me.txtAnzahlMaennlich.OLEDBConnection = Nothing
        Me.txtAnzahlMaennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaennlich.SelectOnFocus = True
        Me.txtAnzahlMaennlich.SelectSQL = ""
        Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(179, 21)
        Me.txtAnzahlMaennlich.TabIndex = 16
        Me.txtAnzahlMaennlich.TagExt = Nothing
        Me.txtAnzahlMaennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaennlich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextBorderColor = Nothing
        Me.txtAnzahlMaennlich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaennlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaennlich.Value = ""
        Me.txtAnzahlMaennlich.ValueMember = ""
        '
        'txtArtExtended
        '
        Me.txtArtExtended.AccessibleName = "Beobachter"
        Me.txtArtExtended.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtArtExtended.ButtonTabStop = False
        Me.txtArtExtended.ButtonToolTip = ""
        Me.txtArtExtended.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtExtended.DataFilter = ""
        Me.txtArtExtended.DataTable = Nothing
        Me.txtArtExtended.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArtExtended.DisplayMember = ""
        Me.txtArtExtended.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtArtExtended.ExcludeSearchColumns = CType(resources.GetObject("txtArtExtended.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtExtended.InfoText = ""
        Me.txtArtExtended.IsButtonEnabled = True
        Me.txtArtExtended.IsClosePopupIfNone = True
        Me.txtArtExtended.IsLabelBold = False
        Me.txtArtExtended.IsLabelVisible = False
        Me.txtArtExtended.IsOpenPopupIfNone = True
        Me.txtArtExtended.IsReadOnly = False
        Me.txtArtExtended.IsResetTextOnValidate = True
        Me.txtArtExtended.IsShowActiveBackColor = False
        Me.txtArtExtended.IsShowAllIfNone = True
        Me.txtArtExtended.IsShowAllIfOnlyOneLeft = True
        Me.txtArtExtended.IsShowInfoTextTooltip = False
        Me.txtArtExtended.IsShowListToolTips = True
        Me.txtArtExtended.IsShowReadOnlyBackColor = True
        Me.txtArtExtended.IsSorted = True
        Me.txtArtExtended.Label = "Beobachter"
        Me.txtArtExtended.LabelWidth = 80
        Me.txtArtExtended.ListTimerInterval = 200
        Me.txtArtExtended.ListToolTipsDelay = 1000
        Me.txtArtExtended.ListToolTipsPositionDelta_X = 10
        Me.txtArtExtended.ListToolTipsPositionDelta_Y = 24
        Me.txtArtExtended.Location = New System.Drawing.Point(320, 0)
        Me.txtArtExtended.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtArtExtended.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtExtended.Name = "txtArtExtended"
        Me.txtArtExtended.OnlySearchColumns = CType(resources.GetObject("txtArtExtended.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtExtended.OwnerForm = Nothing
        Me.txtArtExtended.PopupMinimumWidth = 300
        Me.txtArtExtended.SearchInText = True
        Me.txtArtExtended.SearchInValueMember = True
        Me.txtArtExtended.SearchOnlyDisplayMember = False
        Me.txtArtExtended.SelectOnFocus = True
        Me.txtArtExtended.Size = New System.Drawing.Size(176, 24)
        Me.txtArtExtended.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArtExtended.SortedColumn = ""
        Me.txtArtExtended.TabIndex = 1
        Me.txtArtExtended.TagExt = Nothing
        Me.txtArtExtended.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtExtended.TextBackColor = System.Drawing.Color.White
        Me.txtArtExtended.TextBorderColor = Nothing
        Me.txtArtExtended.TextColor = System.Drawing.Color.Black
        Me.txtArtExtended.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtExtended.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtExtended.Ticks = CType(0, Long)
        Me.txtArtExtended.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtArtExtended.Value = ""
        Me.txtArtExtended.ValueMember = ""
        Me.txtArtExtended.VisibleColumns = CType(resources.GetObject("txtArtExtended.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtExtended.WatermarkText = ""
        '
        'chkAllochthonie
        '
        Me.chkAllochthonie.Location = New System.Drawing.Point(3, 192)
        Me.chkAllochthonie.Margin = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.chkAllochthonie.Name = "chkAllochthonie"
        Me.chkAllochthonie.Size = New System.Drawing.Size(134, 20)
        Me.chkAllochthonie.TabIndex = 7
        Me.chkAllochthonie.Values.Text = "Angesalbt/ausgesetzt"
        '
        'lblDetails
        '
        Me.lblDetails.Location = New System.Drawing.Point(3, 168)
        Me.lblDetails.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(108, 20)
        Me.lblDetails.TabIndex = 23
        Me.lblDetails.Values.Text = "Details zur Anzahl"
        '
        'lblAnzahlMaennlichWeiblich
        '
        Me.lblAnzahlMaennlichWeiblich.Location = New System.Drawing.Point(3, 144)
        Me.lblAnzahlMaennlichWeiblich.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahlMaennlichWeiblich.Name = "lblAnzahlMaennlichWeiblich"
        Me.lblAnzahlMaennlichWeiblich.Size = New System.Drawing.Size(118, 20)
        Me.lblAnzahlMaennlichWeiblich.TabIndex = 20
        Me.lblAnzahlMaennlichWeiblich.Values.Text = "Anzahl männl/weibl"
        '
        'txtGenauigkeitAnzahl
        '
        Me.txtGenauigkeitAnzahl.AccessibleName = "Genauigkeit"
        Me.txtGenauigkeitAnzahl.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtGenauigkeitAnzahl.ButtonTabStop = False
        Me.txtGenauigkeitAnzahl.ButtonToolTip = "Genauigkeit suchen..."
        Me.txtGenauigkeitAnzahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGenauigkeitAnzahl.DataFilter = ""
        Me.txtGenauigkeitAnzahl.DataTable = Nothing
        Me.txtGenauigkeitAnzahl.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtGenauigkeitAnzahl.DisplayMember = ""
        Me.txtGenauigkeitAnzahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGenauigkeitAnzahl.ExcludeSearchColumns = CType(resources.GetObject("txtGenauigkeitAnzahl.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitAnzahl.InfoText = ""
        Me.txtGenauigkeitAnzahl.IsButtonEnabled = True
        Me.txtGenauigkeitAnzahl.IsClosePopupIfNone = True
        Me.txtGenauigkeitAnzahl.IsLabelBold = False
        Me.txtGenauigkeitAnzahl.IsLabelVisible = False
        Me.txtGenauigkeitAnzahl.IsOpenPopupIfNone = True
        Me.txtGenauigkeitAnzahl.IsReadOnly = False
        Me.txtGenauigkeitAnzahl.IsResetTextOnValidate = True
        Me.txtGenauigkeitAnzahl.IsShowActiveBackColor = False
        Me.txtGenauigkeitAnzahl.IsShowAllIfNone = True
        Me.txtGenauigkeitAnzahl.IsShowAllIfOnlyOneLeft = False
        Me.txtGenauigkeitAnzahl.IsShowInfoTextTooltip = False
        Me.txtGenauigkeitAnzahl.IsShowListToolTips = True
        Me.txtGenauigkeitAnzahl.IsShowReadOnlyBackColor = True
        Me.txtGenauigkeitAnzahl.IsSorted = True
        Me.txtGenauigkeitAnzahl.Label = "Genauigkeit"
        Me.txtGenauigkeitAnzahl.LabelWidth = 80
        Me.txtGenauigkeitAnzahl.ListTimerInterval = 200
        Me.txtGenauigkeitAnzahl.ListToolTipsDelay = 1000
        Me.txtGenauigkeitAnzahl.ListToolTipsPositionDelta_X = 10
        Me.txtGenauigkeitAnzahl.ListToolTipsPositionDelta_Y = 24
        Me.txtGenauigkeitAnzahl.Location = New System.Drawing.Point(138, 96)
        Me.txtGenauigkeitAnzahl.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGenauigkeitAnzahl.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenauigkeitAnzahl.Name = "txtGenauigkeitAnzahl"
        Me.txtGenauigkeitAnzahl.OnlySearchColumns = CType(resources.GetObject("txtGenauigkeitAnzahl.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitAnzahl.OwnerForm = Nothing
        Me.txtGenauigkeitAnzahl.PopupMinimumWidth = 300
        Me.txtGenauigkeitAnzahl.SearchInText = True
        Me.txtGenauigkeitAnzahl.SearchInValueMember = True
        Me.txtGenauigkeitAnzahl.SearchOnlyDisplayMember = False
        Me.txtGenauigkeitAnzahl.SelectOnFocus = True
        Me.txtGenauigkeitAnzahl.Size = New System.Drawing.Size(179, 24)
        Me.txtGenauigkeitAnzahl.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGenauigkeitAnzahl.SortedColumn = ""
        Me.txtGenauigkeitAnzahl.TabIndex = 12
        Me.txtGenauigkeitAnzahl.TagExt = Nothing
        Me.txtGenauigkeitAnzahl.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitAnzahl.TextBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitAnzahl.TextBorderColor = Nothing
        Me.txtGenauigkeitAnzahl.TextColor = System.Drawing.Color.Black
        Me.txtGenauigkeitAnzahl.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGenauigkeitAnzahl.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGenauigkeitAnzahl.Ticks = CType(0, Long)
        Me.txtGenauigkeitAnzahl.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtGenauigkeitAnzahl.Value = ""
        Me.txtGenauigkeitAnzahl.ValueMember = ""
        Me.txtGenauigkeitAnzahl.VisibleColumns = CType(resources.GetObject("txtGenauigkeitAnzahl.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitAnzahl.WatermarkText = ""
        '
        'lblAnzahlEinheit
        '
        Me.lblAnzahlEinheit.Location = New System.Drawing.Point(3, 96)
        Me.lblAnzahlEinheit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahlEinheit.Name = "lblAnzahlEinheit"
        Me.lblAnzahlEinheit.Size = New System.Drawing.Size(117, 20)
        Me.lblAnzahlEinheit.TabIndex = 18
        Me.lblAnzahlEinheit.Values.Text = "Genauigkeit/Anzahl"
        '
        'txtArt
        '
        Me.txtArt.AccessibleName = "Beobachter"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtArt.BackColor = System.Drawing.Color.White
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Art suchen..."
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArt.DisplayMember = ""
        Me.txtArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = False
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowInfoTextTooltip = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Beobachter"
        Me.txtArt.LabelWidth = 80
        Me.txtArt.ListTimerInterval = 200
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(138, 0)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(0)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(179, 24)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 0
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'txtQuartier
        '
        Me.txtQuartier.AccessibleName = "Beobachter"
        Me.txtQuartier.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQuartier.ButtonTabStop = False
        Me.txtQuartier.ButtonToolTip = "Quartier suchen..."
        Me.txtQuartier.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQuartier.DataFilter = ""
        Me.txtQuartier.DataTable = Nothing
        Me.txtQuartier.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQuartier.DisplayMember = ""
        Me.txtQuartier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuartier.ExcludeSearchColumns = CType(resources.GetObject("txtQuartier.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.InfoText = ""
        Me.txtQuartier.IsButtonEnabled = True
        Me.txtQuartier.IsClosePopupIfNone = True
        Me.txtQuartier.IsLabelBold = False
        Me.txtQuartier.IsLabelVisible = False
        Me.txtQuartier.IsOpenPopupIfNone = True
        Me.txtQuartier.IsReadOnly = False
        Me.txtQuartier.IsResetTextOnValidate = True
        Me.txtQuartier.IsShowActiveBackColor = False
        Me.txtQuartier.IsShowAllIfNone = True
        Me.txtQuartier.IsShowAllIfOnlyOneLeft = False
        Me.txtQuartier.IsShowInfoTextTooltip = False
        Me.txtQuartier.IsShowListToolTips = True
        Me.txtQuartier.IsShowReadOnlyBackColor = True
        Me.txtQuartier.IsSorted = True
        Me.txtQuartier.Label = "Beobachter"
        Me.txtQuartier.LabelWidth = 80
        Me.txtQuartier.ListTimerInterval = 200
        Me.txtQuartier.ListToolTipsDelay = 1000
        Me.txtQuartier.ListToolTipsPositionDelta_X = 10
        Me.txtQuartier.ListToolTipsPositionDelta_Y = 24
        Me.txtQuartier.Location = New System.Drawing.Point(320, 72)
        Me.txtQuartier.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtQuartier.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQuartier.Name = "txtQuartier"
        Me.txtQuartier.OnlySearchColumns = CType(resources.GetObject("txtQuartier.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.OwnerForm = Nothing
        Me.txtQuartier.PopupMinimumWidth = 300
        Me.txtQuartier.SearchInText = True
        Me.txtQuartier.SearchInValueMember = True
        Me.txtQuartier.SearchOnlyDisplayMember = False
        Me.txtQuartier.SelectOnFocus = True
        Me.txtQuartier.Size = New System.Drawing.Size(176, 24)
        Me.txtQuartier.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuartier.SortedColumn = ""
        Me.txtQuartier.TabIndex = 6
        Me.txtQuartier.TagExt = Nothing
        Me.txtQuartier.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQuartier.TextBackColor = System.Drawing.Color.White
        Me.txtQuartier.TextBorderColor = Nothing
        Me.txtQuartier.TextColor = System.Drawing.Color.Black
        Me.txtQuartier.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQuartier.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQuartier.Ticks = CType(0, Long)
        Me.txtQuartier.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtQuartier.Value = ""
        Me.txtQuartier.ValueMember = ""
        Me.txtQuartier.VisibleColumns = CType(resources.GetObject("txtQuartier.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.WatermarkText = ""
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleName = "Beobachter"
        Me.txtQualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQualitaet.ButtonTabStop = False
        Me.txtQualitaet.ButtonToolTip = "Qualität suchen..."
        Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaet.DataFilter = ""
        Me.txtQualitaet.DataTable = Nothing
        Me.txtQualitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQualitaet.DisplayMember = ""
        Me.txtQualitaet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQualitaet.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.InfoText = ""
        Me.txtQualitaet.IsButtonEnabled = True
        Me.txtQualitaet.IsClosePopupIfNone = True
        Me.txtQualitaet.IsLabelBold = False
        Me.txtQualitaet.IsLabelVisible = False
        Me.txtQualitaet.IsOpenPopupIfNone = True
        Me.txtQualitaet.IsReadOnly = False
        Me.txtQualitaet.IsResetTextOnValidate = True
        Me.txtQualitaet.IsShowActiveBackColor = False
        Me.txtQualitaet.IsShowAllIfNone = True
        Me.txtQualitaet.IsShowAllIfOnlyOneLeft = False
        Me.txtQualitaet.IsShowInfoTextTooltip = False
        Me.txtQualitaet.IsShowListToolTips = True
        Me.txtQualitaet.IsShowReadOnlyBackColor = True
        Me.txtQualitaet.IsSorted = True
        Me.txtQualitaet.Label = "Beobachter"
        Me.txtQualitaet.LabelWidth = 80
        Me.txtQualitaet.ListTimerInterval = 200
        Me.txtQualitaet.ListToolTipsDelay = 1000
        Me.txtQualitaet.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaet.Location = New System.Drawing.Point(320, 48)
        Me.txtQualitaet.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.OnlySearchColumns = CType(resources.GetObject("txtQualitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.OwnerForm = Nothing
        Me.txtQualitaet.PopupMinimumWidth = 300
        Me.txtQualitaet.SearchInText = True
        Me.txtQualitaet.SearchInValueMember = True
        Me.txtQualitaet.SearchOnlyDisplayMember = False
        Me.txtQualitaet.SelectOnFocus = True
        Me.txtQualitaet.Size = New System.Drawing.Size(176, 24)
        Me.txtQualitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQualitaet.SortedColumn = ""
        Me.txtQualitaet.TabIndex = 4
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
        'lblArt
        '
        Me.lblArt.Location = New System.Drawing.Point(3, 0)
        Me.lblArt.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblArt.Name = "lblArt"
        Me.lblArt.Size = New System.Drawing.Size(27, 20)
        Me.lblArt.TabIndex = 7
        Me.lblArt.Values.Text = "Art"
        '
        'lblReproduktionQuartier
        '
        Me.lblReproduktionQuartier.Location = New System.Drawing.Point(3, 72)
        Me.lblReproduktionQuartier.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblReproduktionQuartier.Name = "lblReproduktionQuartier"
        Me.lblReproduktionQuartier.Size = New System.Drawing.Size(135, 20)
        Me.lblReproduktionQuartier.TabIndex = 6
        Me.lblReproduktionQuartier.Values.Text = "Reproduktion/Quartier"
        '
        'lblVerhaltenQualitaet
        '
        Me.lblVerhaltenQualitaet.Location = New System.Drawing.Point(3, 48)
        Me.lblVerhaltenQualitaet.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblVerhaltenQualitaet.Name = "lblVerhaltenQualitaet"
        Me.lblVerhaltenQualitaet.Size = New System.Drawing.Size(111, 20)
        Me.lblVerhaltenQualitaet.TabIndex = 5
        Me.lblVerhaltenQualitaet.Values.Text = "Verhalten/Qualität"
        '
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleName = "Herkunft"
        Me.txtReproduktion.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtReproduktion.ButtonTabStop = False
        Me.txtReproduktion.ButtonToolTip = "Reproduktionsstatus suchen..."
        Me.txtReproduktion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReproduktion.DataFilter = ""
        Me.txtReproduktion.DataTable = Nothing
        Me.txtReproduktion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtReproduktion.DisplayMember = ""
        Me.txtReproduktion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtReproduktion.ExcludeSearchColumns = CType(resources.GetObject("txtReproduktion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.InfoText = ""
        Me.txtReproduktion.IsButtonEnabled = True
        Me.txtReproduktion.IsClosePopupIfNone = True
        Me.txtReproduktion.IsLabelBold = False
        Me.txtReproduktion.IsLabelVisible = False
        Me.txtReproduktion.IsOpenPopupIfNone = True
        Me.txtReproduktion.IsReadOnly = False
        Me.txtReproduktion.IsResetTextOnValidate = True
        Me.txtReproduktion.IsShowActiveBackColor = False
        Me.txtReproduktion.IsShowAllIfNone = True
        Me.txtReproduktion.IsShowAllIfOnlyOneLeft = False
        Me.txtReproduktion.IsShowInfoTextTooltip = False
        Me.txtReproduktion.IsShowListToolTips = True
        Me.txtReproduktion.IsShowReadOnlyBackColor = True
        Me.txtReproduktion.IsSorted = True
        Me.txtReproduktion.Label = "Herkunft"
        Me.txtReproduktion.LabelWidth = 80
        Me.txtReproduktion.ListTimerInterval = 200
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(138, 72)
        Me.txtReproduktion.Margin = New System.Windows.Forms.Padding(0)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Nothing
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(179, 24)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 5
        Me.txtReproduktion.TagExt = Nothing
        Me.txtReproduktion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBorderColor = Nothing
        Me.txtReproduktion.TextColor = System.Drawing.Color.Black
        Me.txtReproduktion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReproduktion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReproduktion.Ticks = CType(0, Long)
        Me.txtReproduktion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtReproduktion.Value = ""
        Me.txtReproduktion.ValueMember = ""
        Me.txtReproduktion.VisibleColumns = CType(resources.GetObject("txtReproduktion.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.WatermarkText = ""
        '
        'txtVerhalten
        '
        Me.txtVerhalten.AccessibleName = "Quelle"
        Me.txtVerhalten.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerhalten.ButtonTabStop = False
        Me.txtVerhalten.ButtonToolTip = "Verhalten suchen..."
        Me.txtVerhalten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerhalten.DataFilter = ""
        Me.txtVerhalten.DataTable = Nothing
        Me.txtVerhalten.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerhalten.DisplayMember = ""
        Me.txtVerhalten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerhalten.ExcludeSearchColumns = CType(resources.GetObject("txtVerhalten.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.InfoText = ""
        Me.txtVerhalten.IsButtonEnabled = True
        Me.txtVerhalten.IsClosePopupIfNone = True
        Me.txtVerhalten.IsLabelBold = False
        Me.txtVerhalten.IsLabelVisible = False
        Me.txtVerhalten.IsOpenPopupIfNone = True
        Me.txtVerhalten.IsReadOnly = False
        Me.txtVerhalten.IsResetTextOnValidate = True
        Me.txtVerhalten.IsShowActiveBackColor = False
        Me.txtVerhalten.IsShowAllIfNone = True
        Me.txtVerhalten.IsShowAllIfOnlyOneLeft = False
        Me.txtVerhalten.IsShowInfoTextTooltip = False
        Me.txtVerhalten.IsShowListToolTips = True
        Me.txtVerhalten.IsShowReadOnlyBackColor = True
        Me.txtVerhalten.IsSorted = True
        Me.txtVerhalten.Label = "Quelle"
        Me.txtVerhalten.LabelWidth = 80
        Me.txtVerhalten.ListTimerInterval = 200
        Me.txtVerhalten.ListToolTipsDelay = 1000
        Me.txtVerhalten.ListToolTipsPositionDelta_X = 10
        Me.txtVerhalten.ListToolTipsPositionDelta_Y = 24
        Me.txtVerhalten.Location = New System.Drawing.Point(138, 48)
        Me.txtVerhalten.Margin = New System.Windows.Forms.Padding(0)
        Me.txtVerhalten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.OnlySearchColumns = CType(resources.GetObject("txtVerhalten.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.OwnerForm = Nothing
        Me.txtVerhalten.PopupMinimumWidth = 300
        Me.txtVerhalten.SearchInText = True
        Me.txtVerhalten.SearchInValueMember = True
        Me.txtVerhalten.SearchOnlyDisplayMember = False
        Me.txtVerhalten.SelectOnFocus = True
        Me.txtVerhalten.Size = New System.Drawing.Size(179, 24)
        Me.txtVerhalten.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerhalten.SortedColumn = ""
        Me.txtVerhalten.TabIndex = 3
        Me.txtVerhalten.TagExt = Nothing
        Me.txtVerhalten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerhalten.TextBackColor = System.Drawing.Color.White
        Me.txtVerhalten.TextBorderColor = Nothing
        Me.txtVerhalten.TextColor = System.Drawing.Color.Black
        Me.txtVerhalten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerhalten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerhalten.Ticks = CType(0, Long)
        Me.txtVerhalten.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtVerhalten.Value = ""
        Me.txtVerhalten.ValueMember = ""
        Me.txtVerhalten.VisibleColumns = CType(resources.GetObject("txtVerhalten.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.WatermarkText = ""
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleName = "Beobachter"
        Me.txtNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweistyp.ButtonTabStop = False
        Me.txtNachweistyp.ButtonToolTip = "Nachweistyp suchen..."
        Me.txtNachweistyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNachweistyp.DataFilter = ""
        Me.txtNachweistyp.DataTable = Nothing
        Me.txtNachweistyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtNachweistyp.DisplayMember = ""
        Me.txtNachweistyp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNachweistyp.ExcludeSearchColumns = CType(resources.GetObject("txtNachweistyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.InfoText = ""
        Me.txtNachweistyp.IsButtonEnabled = True
        Me.txtNachweistyp.IsClosePopupIfNone = True
        Me.txtNachweistyp.IsLabelBold = False
        Me.txtNachweistyp.IsLabelVisible = False
        Me.txtNachweistyp.IsOpenPopupIfNone = True
        Me.txtNachweistyp.IsReadOnly = False
        Me.txtNachweistyp.IsResetTextOnValidate = True
        Me.txtNachweistyp.IsShowActiveBackColor = False
        Me.txtNachweistyp.IsShowAllIfNone = True
        Me.txtNachweistyp.IsShowAllIfOnlyOneLeft = False
        Me.txtNachweistyp.IsShowInfoTextTooltip = False
        Me.txtNachweistyp.IsShowListToolTips = True
        Me.txtNachweistyp.IsShowReadOnlyBackColor = True
        Me.txtNachweistyp.IsSorted = True
        Me.txtNachweistyp.Label = "Beobachter"
        Me.txtNachweistyp.LabelWidth = 80
        Me.txtNachweistyp.ListTimerInterval = 200
        Me.txtNachweistyp.ListToolTipsDelay = 1000
        Me.txtNachweistyp.ListToolTipsPositionDelta_X = 10
        Me.txtNachweistyp.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweistyp.Location = New System.Drawing.Point(138, 24)
        Me.txtNachweistyp.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNachweistyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.OnlySearchColumns = CType(resources.GetObject("txtNachweistyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.OwnerForm = Nothing
        Me.txtNachweistyp.PopupMinimumWidth = 300
        Me.txtNachweistyp.SearchInText = True
        Me.txtNachweistyp.SearchInValueMember = True
        Me.txtNachweistyp.SearchOnlyDisplayMember = False
        Me.txtNachweistyp.SelectOnFocus = True
        Me.txtNachweistyp.Size = New System.Drawing.Size(179, 24)
        Me.txtNachweistyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweistyp.SortedColumn = ""
        Me.txtNachweistyp.TabIndex = 2
        Me.txtNachweistyp.TagExt = Nothing
        Me.txtNachweistyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBorderColor = Nothing
        Me.txtNachweistyp.TextColor = System.Drawing.Color.Black
        Me.txtNachweistyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachweistyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachweistyp.Ticks = CType(0, Long)
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtNachweistyp.Value = ""
        Me.txtNachweistyp.ValueMember = ""
        Me.txtNachweistyp.VisibleColumns = CType(resources.GetObject("txtNachweistyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.WatermarkText = ""
        '
        'lblNachweistyp
        '
        Me.lblNachweistyp.Location = New System.Drawing.Point(3, 24)
        Me.lblNachweistyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNachweistyp.Name = "lblNachweistyp"
        Me.lblNachweistyp.Size = New System.Drawing.Size(111, 20)
        Me.lblNachweistyp.TabIndex = 4
        Me.lblNachweistyp.Values.Text = "Nachweistyp/Alter"
        '
        'Anzahl
        '
        Me.Anzahl.AnzahlMax = Nothing
        Me.Anzahl.AnzahlMin = Nothing
        Me.Anzahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Anzahl.ID_GenauigkeitAnzahl = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
        Me.Anzahl.IsButtonEnabled = True
        Me.Anzahl.IsReadOnly = False
        Me.Anzahl.IsShowActiveField = False
        Me.Anzahl.Location = New System.Drawing.Point(320, 96)
        Me.Anzahl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Anzahl.Name = "Anzahl"
        Me.Anzahl.Size = New System.Drawing.Size(176, 24)
        Me.Anzahl.TabIndex = 13
        Me.Anzahl.TextActiveBackColor = System.Drawing.Color.Empty
        Me.Anzahl.TextBackColor = System.Drawing.Color.Empty
        Me.Anzahl.TextBorderColor = Nothing
        '
        'HeaderOrt
        '
        Me.HeaderOrt.AllowButtonSpecToolTips = True
        Me.HeaderOrt.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdOrtRasterAssistent, Me.cmdOrtCoordsCode, Me.cmdOrtSearch, Me.cmdOrtShowMap, Me.cmdOrtMenu})
        Me.HeaderOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderOrt.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrt.HeaderVisibleSecondary = False
        Me.HeaderOrt.Location = New System.Drawing.Point(3, 3)
        Me.HeaderOrt.Name = "HeaderOrt"
        '
        'HeaderOrt.Panel
        '
        Me.HeaderOrt.Panel.Controls.Add(Me.tlpOrt)
        Me.HeaderOrt.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderOrt.Size = New System.Drawing.Size(517, 339)
        Me.HeaderOrt.TabIndex = 2
        Me.HeaderOrt.ValuesPrimary.Heading = "Ort"
        Me.HeaderOrt.ValuesPrimary.Image = Nothing
        '
        'cmdOrtRasterAssistent
        '
        Me.cmdOrtRasterAssistent.Image = CType(resources.GetObject("cmdOrtRasterAssistent.Image"), System.Drawing.Image)
        Me.cmdOrtRasterAssistent.ToolTipBody = "Raster- und Koordinatenassistent öffnen"
        Me.cmdOrtRasterAssistent.UniqueName = "4DC717E8213A463416A426657154DDB5"
        '
        'cmdOrtCoordsCode
        '
        Me.cmdOrtCoordsCode.ToolTipTitle = "Koordinaten aus Code übernehmen"
        Me.cmdOrtCoordsCode.UniqueName = "5274066da3aa4bb0b1bb66285d0f155f"
        '
        'cmdOrtSearch
        '
        Me.cmdOrtSearch.Image = CType(resources.GetObject("cmdOrtSearch.Image"), System.Drawing.Image)
        Me.cmdOrtSearch.ToolTipBody = "Ort suchen"
        Me.cmdOrtSearch.UniqueName = "FA9F2BF30C104CF48D96DB5477452BF6"
        '
        'cmdOrtShowMap
        '
        Me.cmdOrtShowMap.Image = CType(resources.GetObject("cmdOrtShowMap.Image"), System.Drawing.Image)
        Me.cmdOrtShowMap.ToolTipBody = "Öffnet die Kartenanzeige"
        Me.cmdOrtShowMap.UniqueName = "360ECAB6D0F341964CA1CB5C8BA698E3"
        '
        'cmdOrtMenu
        '
        Me.cmdOrtMenu.Image = CType(resources.GetObject("cmdOrtMenu.Image"), System.Drawing.Image)
        Me.cmdOrtMenu.ToolTipBody = "Weitere Funktionen"
        Me.cmdOrtMenu.UniqueName = "72645054CC3944A0FBA13D94C6DCA859"
        '
        'tlpOrt
        '
        Me.tlpOrt.ColumnCount = 4
        Me.tlpOrt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpOrt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpOrt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpOrt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpOrt.Controls.Add(Me.txtSynonymeNummer, 1, 7)
        Me.tlpOrt.Controls.Add(Me.lblSynonymeNummer, 0, 7)
        Me.tlpOrt.Controls.Add(Me.txtShapeInfo, 3, 4)
        Me.tlpOrt.Controls.Add(Me.lblShapeInfo, 2, 4)
        Me.tlpOrt.Controls.Add(Me.txtLAEA, 1, 2)
        Me.tlpOrt.Controls.Add(Me.txtMTB, 1, 1)
        Me.tlpOrt.Controls.Add(Me.txtY, 3, 2)
        Me.tlpOrt.Controls.Add(Me.txtX, 3, 1)
        Me.tlpOrt.Controls.Add(Me.txtOrtsbezeichnung, 1, 0)
        Me.tlpOrt.Controls.Add(Me.txtHoehe, 1, 5)
        Me.tlpOrt.Controls.Add(Me.lblHoehe, 0, 5)
        Me.tlpOrt.Controls.Add(Me.lblBiotop, 0, 6)
        Me.tlpOrt.Controls.Add(Me.txtBiotop, 1, 6)
        Me.tlpOrt.Controls.Add(Me.txtToleranz, 1, 3)
        Me.tlpOrt.Controls.Add(Me.lblX, 2, 1)
        Me.tlpOrt.Controls.Add(Me.lblY, 2, 2)
        Me.tlpOrt.Controls.Add(Me.lblOrtsbezeichnung, 0, 0)
        Me.tlpOrt.Controls.Add(Me.lblToleranz, 0, 3)
        Me.tlpOrt.Controls.Add(Me.lblLAEA, 0, 2)
        Me.tlpOrt.Controls.Add(Me.txtRegion, 3, 3)
        Me.tlpOrt.Controls.Add(Me.lblMTB, 0, 1)
        Me.tlpOrt.Controls.Add(Me.lblRegion, 2, 3)
        Me.tlpOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOrt.Location = New System.Drawing.Point(10, 10)
        Me.tlpOrt.Name = "tlpOrt"
        Me.tlpOrt.RowCount = 8
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
    End Sub

End Class
