Namespace BirdBase
Partial Class ctlBirdBaseFilter
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBirdBaseFilter))
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdSetFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingserie = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtZentrale = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtZentralenTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSonderkennzeichen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSonderkennzeichenInhalt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSonderkennzeichenArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkSearchAliasRingnummern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkExpandRingnummern = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtFundtyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFundzustand = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtFundursache = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAdministrativeEinheit = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReferenzort = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtErrorCode = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtFundTypDetail = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.panButton = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblTreffer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdSetFilter2 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.panNummern = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panSonderkennzeichen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderSonderkennzeichen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderStammdaten = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panOptionen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderOptionen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.PanelDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDaten.SuspendLayout()
        CType(Me.panButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panButton.SuspendLayout()
        CType(Me.panNummern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panNummern.SuspendLayout()
        CType(Me.panSonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSonderkennzeichen.SuspendLayout()
        CType(Me.panStammdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panStammdaten.SuspendLayout()
        CType(Me.panOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOptionen.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdSetFilter, Me.cmdClearFilter})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(428, 22)
        Me.HeaderMain.TabIndex = 0
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Nummern"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdSetFilter
        '
        Me.cmdSetFilter.ToolTipTitle = "Filter setzen und Liste anzeigen"
        Me.cmdSetFilter.UniqueName = "5150CA4061B24E5BEB9E8AD82663C2C7"
        '
        'cmdClearFilter
        '
        Me.cmdClearFilter.ToolTipTitle = "Alle Filtereinstellungen löschen"
        Me.cmdClearFilter.UniqueName = "BBBE9EB311494C1B04AEC516B951B3E3"
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AllowedChars = ""
        Me.txtAktenzeichen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAktenzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAktenzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAktenzeichen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAktenzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAktenzeichen.ButtonTabStop = False
        Me.txtAktenzeichen.ButtonToolTip = ""
        Me.txtAktenzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAktenzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtAktenzeichen.ContextMenuInt = Nothing
        Me.txtAktenzeichen.DisplayMember = ""
        Me.txtAktenzeichen.DisplayText = ""
        Me.txtAktenzeichen.DropDownWidth = 80
        Me.txtAktenzeichen.EingabeToolTip = ""
        Me.txtAktenzeichen.Einheit = "Label1"
        Me.txtAktenzeichen.EinheitWidth = 30
        Me.txtAktenzeichen.ForeColor = System.Drawing.Color.Coral
        Me.txtAktenzeichen.IsButtonEnabled = True
        Me.txtAktenzeichen.IsButtonVisible = False
        Me.txtAktenzeichen.IsCheckForDistinctValues = True
        Me.txtAktenzeichen.IsCheckForListItems = False
        Me.txtAktenzeichen.IsDisableEvents = False
        Me.txtAktenzeichen.IsEinheitVisible = False
        Me.txtAktenzeichen.IsLabelBold = False
        Me.txtAktenzeichen.IsLabelVisible = True
        Me.txtAktenzeichen.IsMultiLine = False
        Me.txtAktenzeichen.IsReadOnly = False
        Me.txtAktenzeichen.IsShowActiveBackColor = False
        Me.txtAktenzeichen.IsShowReadOnlyBackColor = True
        Me.txtAktenzeichen.IsSorted = True
        Me.txtAktenzeichen.IsUseAdjustWidthComboBox = True
        Me.txtAktenzeichen.Label = "Aktenzeichen"
        Me.txtAktenzeichen.LabelWidth = 140
        Me.txtAktenzeichen.Location = New System.Drawing.Point(10, 114)
        Me.txtAktenzeichen.MaxLength = 0
        Me.txtAktenzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.OLEDBConnection = Nothing
        Me.txtAktenzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAktenzeichen.SelectOnFocus = True
        Me.txtAktenzeichen.SelectSQL = ""
        Me.txtAktenzeichen.Size = New System.Drawing.Size(405, 21)
        Me.txtAktenzeichen.TabIndex = 4
        Me.txtAktenzeichen.TagExt = Nothing
        Me.txtAktenzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAktenzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAktenzeichen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAktenzeichen.TextColor = System.Drawing.Color.Black
        Me.txtAktenzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAktenzeichen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAktenzeichen.Value = ""
        Me.txtAktenzeichen.ValueMember = ""
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AllowedChars = ""
        Me.txtRingnummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummer.ButtonTabStop = False
        Me.txtRingnummer.ButtonToolTip = ""
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtRingnummer.ContextMenuInt = Nothing
        Me.txtRingnummer.DisplayMember = ""
        Me.txtRingnummer.DisplayText = ""
        Me.txtRingnummer.DropDownWidth = 80
        Me.txtRingnummer.EingabeToolTip = ""
        Me.txtRingnummer.Einheit = "Label1"
        Me.txtRingnummer.EinheitWidth = 30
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
        Me.txtRingnummer.IsReadOnly = False
        Me.txtRingnummer.IsShowActiveBackColor = False
        Me.txtRingnummer.IsShowReadOnlyBackColor = True
        Me.txtRingnummer.IsSorted = True
        Me.txtRingnummer.IsUseAdjustWidthComboBox = True
        Me.txtRingnummer.Label = "Ringnummer"
        Me.txtRingnummer.LabelWidth = 140
        Me.txtRingnummer.Location = New System.Drawing.Point(10, 87)
        Me.txtRingnummer.MaxLength = 20
        Me.txtRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.OLEDBConnection = Nothing
        Me.txtRingnummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.SelectSQL = ""
        Me.txtRingnummer.Size = New System.Drawing.Size(405, 21)
        Me.txtRingnummer.TabIndex = 3
        Me.txtRingnummer.TagExt = Nothing
        Me.txtRingnummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummer.TextColor = System.Drawing.Color.Black
        Me.txtRingnummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRingnummer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummer.Value = ""
        Me.txtRingnummer.ValueMember = ""
        '
        'txtRingserie
        '
        Me.txtRingserie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingserie.ButtonTabStop = False
        Me.txtRingserie.ButtonToolTip = "Ringserie suchen..."
        Me.txtRingserie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingserie.DataFilter = ""
        Me.txtRingserie.DataTable = Nothing
        Me.txtRingserie.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtRingserie.DisplayMember = ""
        Me.txtRingserie.ExcludeSearchColumns = CType(resources.GetObject("txtRingserie.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.InfoText = ""
        Me.txtRingserie.IsButtonEnabled = True
        Me.txtRingserie.IsClosePopupIfNone = True
        Me.txtRingserie.IsLabelBold = False
        Me.txtRingserie.IsLabelVisible = True
        Me.txtRingserie.IsOpenPopupIfNone = True
        Me.txtRingserie.IsReadOnly = False
        Me.txtRingserie.IsResetTextOnValidate = True
        Me.txtRingserie.IsShowActiveBackColor = False
        Me.txtRingserie.IsShowAllIfNone = True
        Me.txtRingserie.IsShowAllIfOnlyOneLeft = False
        Me.txtRingserie.IsShowInfoTextTooltip = False
        Me.txtRingserie.IsShowListToolTips = True
        Me.txtRingserie.IsShowReadOnlyBackColor = True
        Me.txtRingserie.IsSorted = True
        Me.txtRingserie.Label = "Ringserie"
        Me.txtRingserie.LabelWidth = 140
        Me.txtRingserie.ListTimerInterval = 200
        Me.txtRingserie.ListToolTipsDelay = 1000
        Me.txtRingserie.ListToolTipsPositionDelta_X = 10
        Me.txtRingserie.ListToolTipsPositionDelta_Y = 24
        Me.txtRingserie.Location = New System.Drawing.Point(10, 60)
        Me.txtRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.OnlySearchColumns = CType(resources.GetObject("txtRingserie.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.OwnerForm = Nothing
        Me.txtRingserie.PopupMinimumWidth = 300
        Me.txtRingserie.SearchInText = True
        Me.txtRingserie.SearchInValueMember = True
        Me.txtRingserie.SearchOnlyDisplayMember = False
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.Size = New System.Drawing.Size(405, 21)
        Me.txtRingserie.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingserie.SortedColumn = ""
        Me.txtRingserie.TabIndex = 2
        Me.txtRingserie.TagExt = Nothing
        Me.txtRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextColor = System.Drawing.Color.Black
        Me.txtRingserie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRingserie.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRingserie.Ticks = CType(0, Long)
        Me.txtRingserie.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtRingserie.Value = ""
        Me.txtRingserie.ValueMember = ""
        Me.txtRingserie.VisibleColumns = CType(resources.GetObject("txtRingserie.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.WatermarkText = ""
        '
        'txtZentrale
        '
        Me.txtZentrale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZentrale.ButtonTabStop = False
        Me.txtZentrale.ButtonToolTip = "Zentrale suchen..."
        Me.txtZentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZentrale.DataFilter = ""
        Me.txtZentrale.DataTable = Nothing
        Me.txtZentrale.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtZentrale.DisplayMember = ""
        Me.txtZentrale.ExcludeSearchColumns = CType(resources.GetObject("txtZentrale.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.InfoText = ""
        Me.txtZentrale.IsButtonEnabled = True
        Me.txtZentrale.IsClosePopupIfNone = True
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsOpenPopupIfNone = True
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsResetTextOnValidate = True
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsShowAllIfNone = True
        Me.txtZentrale.IsShowAllIfOnlyOneLeft = False
        Me.txtZentrale.IsShowInfoTextTooltip = False
        Me.txtZentrale.IsShowListToolTips = True
        Me.txtZentrale.IsShowReadOnlyBackColor = True
        Me.txtZentrale.IsSorted = True
        Me.txtZentrale.Label = "Zentrale"
        Me.txtZentrale.LabelWidth = 140
        Me.txtZentrale.ListTimerInterval = 200
        Me.txtZentrale.ListToolTipsDelay = 1000
        Me.txtZentrale.ListToolTipsPositionDelta_X = 10
        Me.txtZentrale.ListToolTipsPositionDelta_Y = 24
        Me.txtZentrale.Location = New System.Drawing.Point(10, 33)
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.OnlySearchColumns = CType(resources.GetObject("txtZentrale.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.OwnerForm = Nothing
        Me.txtZentrale.PopupMinimumWidth = 300
        Me.txtZentrale.SearchInText = True
        Me.txtZentrale.SearchInValueMember = True
        Me.txtZentrale.SearchOnlyDisplayMember = False
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.Size = New System.Drawing.Size(405, 21)
        Me.txtZentrale.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZentrale.SortedColumn = ""
        Me.txtZentrale.TabIndex = 1
        Me.txtZentrale.TagExt = Nothing
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextColor = System.Drawing.Color.Black
        Me.txtZentrale.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtZentrale.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtZentrale.Ticks = CType(0, Long)
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtZentrale.Value = ""
        Me.txtZentrale.ValueMember = ""
        Me.txtZentrale.VisibleColumns = CType(resources.GetObject("txtZentrale.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.WatermarkText = ""
        '
        'txtZentralenTyp
        '
        Me.txtZentralenTyp.AllowedChars = ""
        Me.txtZentralenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZentralenTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZentralenTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZentralenTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZentralenTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZentralenTyp.ButtonTabStop = False
        Me.txtZentralenTyp.ButtonToolTip = ""
        Me.txtZentralenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZentralenTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtZentralenTyp.ContextMenuInt = Nothing
        Me.txtZentralenTyp.DisplayMember = ""
        Me.txtZentralenTyp.DisplayText = ""
        Me.txtZentralenTyp.DropDownWidth = 80
        Me.txtZentralenTyp.EingabeToolTip = ""
        Me.txtZentralenTyp.Einheit = "Label1"
        Me.txtZentralenTyp.EinheitWidth = 30
        Me.txtZentralenTyp.ForeColor = System.Drawing.Color.Coral
        Me.txtZentralenTyp.IsButtonEnabled = True
        Me.txtZentralenTyp.IsButtonVisible = False
        Me.txtZentralenTyp.IsCheckForDistinctValues = True
        Me.txtZentralenTyp.IsCheckForListItems = False
        Me.txtZentralenTyp.IsDisableEvents = False
        Me.txtZentralenTyp.IsEinheitVisible = False
        Me.txtZentralenTyp.IsLabelBold = False
        Me.txtZentralenTyp.IsLabelVisible = True
        Me.txtZentralenTyp.IsMultiLine = False
        Me.txtZentralenTyp.IsReadOnly = False
        Me.txtZentralenTyp.IsShowActiveBackColor = False
        Me.txtZentralenTyp.IsShowReadOnlyBackColor = True
        Me.txtZentralenTyp.IsSorted = True
        Me.txtZentralenTyp.IsUseAdjustWidthComboBox = True
        Me.txtZentralenTyp.Label = "Zentralentyp"
        Me.txtZentralenTyp.LabelWidth = 140
        Me.txtZentralenTyp.Location = New System.Drawing.Point(10, 6)
        Me.txtZentralenTyp.MaxLength = 0
        Me.txtZentralenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentralenTyp.Name = "txtZentralenTyp"
        Me.txtZentralenTyp.OLEDBConnection = Nothing
        Me.txtZentralenTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZentralenTyp.SelectOnFocus = True
        Me.txtZentralenTyp.SelectSQL = ""
        Me.txtZentralenTyp.Size = New System.Drawing.Size(405, 21)
        Me.txtZentralenTyp.TabIndex = 0
        Me.txtZentralenTyp.TagExt = Nothing
        Me.txtZentralenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentralenTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZentralenTyp.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZentralenTyp.TextColor = System.Drawing.Color.Black
        Me.txtZentralenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtZentralenTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtZentralenTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtZentralenTyp.Value = ""
        Me.txtZentralenTyp.ValueMember = ""
        '
        'txtSonderkennzeichen
        '
        Me.txtSonderkennzeichen.AllowedChars = ""
        Me.txtSonderkennzeichen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSonderkennzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderkennzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSonderkennzeichen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSonderkennzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSonderkennzeichen.ButtonTabStop = False
        Me.txtSonderkennzeichen.ButtonToolTip = ""
        Me.txtSonderkennzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSonderkennzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtSonderkennzeichen.ContextMenuInt = Nothing
        Me.txtSonderkennzeichen.DisplayMember = ""
        Me.txtSonderkennzeichen.DisplayText = ""
        Me.txtSonderkennzeichen.DropDownWidth = 80
        Me.txtSonderkennzeichen.EingabeToolTip = ""
        Me.txtSonderkennzeichen.Einheit = "Label1"
        Me.txtSonderkennzeichen.EinheitWidth = 30
        Me.txtSonderkennzeichen.ForeColor = System.Drawing.Color.Coral
        Me.txtSonderkennzeichen.IsButtonEnabled = True
        Me.txtSonderkennzeichen.IsButtonVisible = False
        Me.txtSonderkennzeichen.IsCheckForDistinctValues = True
        Me.txtSonderkennzeichen.IsCheckForListItems = False
        Me.txtSonderkennzeichen.IsDisableEvents = False
        Me.txtSonderkennzeichen.IsEinheitVisible = False
        Me.txtSonderkennzeichen.IsLabelBold = False
        Me.txtSonderkennzeichen.IsLabelVisible = True
        Me.txtSonderkennzeichen.IsMultiLine = False
        Me.txtSonderkennzeichen.IsReadOnly = False
        Me.txtSonderkennzeichen.IsShowActiveBackColor = False
        Me.txtSonderkennzeichen.IsShowReadOnlyBackColor = True
        Me.txtSonderkennzeichen.IsSorted = True
        Me.txtSonderkennzeichen.IsUseAdjustWidthComboBox = True
        Me.txtSonderkennzeichen.Label = "Kennzeichnung"
        Me.txtSonderkennzeichen.LabelWidth = 140
        Me.txtSonderkennzeichen.Location = New System.Drawing.Point(10, 80)
        Me.txtSonderkennzeichen.MaxLength = 0
        Me.txtSonderkennzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSonderkennzeichen.Name = "txtSonderkennzeichen"
        Me.txtSonderkennzeichen.OLEDBConnection = Nothing
        Me.txtSonderkennzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSonderkennzeichen.SelectOnFocus = True
        Me.txtSonderkennzeichen.SelectSQL = ""
        Me.txtSonderkennzeichen.Size = New System.Drawing.Size(405, 21)
        Me.txtSonderkennzeichen.TabIndex = 2
        Me.txtSonderkennzeichen.TagExt = Nothing
        Me.txtSonderkennzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSonderkennzeichen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSonderkennzeichen.TextColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSonderkennzeichen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSonderkennzeichen.Value = ""
        Me.txtSonderkennzeichen.ValueMember = ""
        '
        'txtSonderkennzeichenInhalt
        '
        Me.txtSonderkennzeichenInhalt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSonderkennzeichenInhalt.ButtonTabStop = False
        Me.txtSonderkennzeichenInhalt.ButtonToolTip = "Inhalt (Sonderkennzeichen) suchen..."
        Me.txtSonderkennzeichenInhalt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSonderkennzeichenInhalt.DataFilter = ""
        Me.txtSonderkennzeichenInhalt.DataTable = Nothing
        Me.txtSonderkennzeichenInhalt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtSonderkennzeichenInhalt.DisplayMember = ""
        Me.txtSonderkennzeichenInhalt.ExcludeSearchColumns = CType(resources.GetObject("txtSonderkennzeichenInhalt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSonderkennzeichenInhalt.InfoText = ""
        Me.txtSonderkennzeichenInhalt.IsButtonEnabled = True
        Me.txtSonderkennzeichenInhalt.IsClosePopupIfNone = True
        Me.txtSonderkennzeichenInhalt.IsLabelBold = False
        Me.txtSonderkennzeichenInhalt.IsLabelVisible = True
        Me.txtSonderkennzeichenInhalt.IsOpenPopupIfNone = True
        Me.txtSonderkennzeichenInhalt.IsReadOnly = False
        Me.txtSonderkennzeichenInhalt.IsResetTextOnValidate = True
        Me.txtSonderkennzeichenInhalt.IsShowActiveBackColor = False
        Me.txtSonderkennzeichenInhalt.IsShowAllIfNone = True
        Me.txtSonderkennzeichenInhalt.IsShowAllIfOnlyOneLeft = False
        Me.txtSonderkennzeichenInhalt.IsShowInfoTextTooltip = False
        Me.txtSonderkennzeichenInhalt.IsShowListToolTips = True
        Me.txtSonderkennzeichenInhalt.IsShowReadOnlyBackColor = True
        Me.txtSonderkennzeichenInhalt.IsSorted = True
        Me.txtSonderkennzeichenInhalt.Label = "Inhalt (Sonderkennz.)"
        Me.txtSonderkennzeichenInhalt.LabelWidth = 140
        Me.txtSonderkennzeichenInhalt.ListTimerInterval = 200
        Me.txtSonderkennzeichenInhalt.ListToolTipsDelay = 1000
        Me.txtSonderkennzeichenInhalt.ListToolTipsPositionDelta_X = 10
        Me.txtSonderkennzeichenInhalt.ListToolTipsPositionDelta_Y = 24
        Me.txtSonderkennzeichenInhalt.Location = New System.Drawing.Point(10, 53)
        Me.txtSonderkennzeichenInhalt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSonderkennzeichenInhalt.Name = "txtSonderkennzeichenInhalt"
        Me.txtSonderkennzeichenInhalt.OnlySearchColumns = CType(resources.GetObject("txtSonderkennzeichenInhalt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSonderkennzeichenInhalt.OwnerForm = Nothing
        Me.txtSonderkennzeichenInhalt.PopupMinimumWidth = 300
        Me.txtSonderkennzeichenInhalt.SearchInText = True
        Me.txtSonderkennzeichenInhalt.SearchInValueMember = True
        Me.txtSonderkennzeichenInhalt.SearchOnlyDisplayMember = False
        Me.txtSonderkennzeichenInhalt.SelectOnFocus = True
        Me.txtSonderkennzeichenInhalt.Size = New System.Drawing.Size(405, 21)
        Me.txtSonderkennzeichenInhalt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSonderkennzeichenInhalt.SortedColumn = ""
        Me.txtSonderkennzeichenInhalt.TabIndex = 1
        Me.txtSonderkennzeichenInhalt.TagExt = Nothing
        Me.txtSonderkennzeichenInhalt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenInhalt.TextBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenInhalt.TextColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenInhalt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSonderkennzeichenInhalt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenInhalt.Ticks = CType(0, Long)
        Me.txtSonderkennzeichenInhalt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtSonderkennzeichenInhalt.Value = ""
        Me.txtSonderkennzeichenInhalt.ValueMember = ""
        Me.txtSonderkennzeichenInhalt.VisibleColumns = CType(resources.GetObject("txtSonderkennzeichenInhalt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSonderkennzeichenInhalt.WatermarkText = ""
        '
        'txtSonderkennzeichenArt
        '
        Me.txtSonderkennzeichenArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSonderkennzeichenArt.ButtonTabStop = False
        Me.txtSonderkennzeichenArt.ButtonToolTip = "Art (Sonderkennzeichen) suchen..."
        Me.txtSonderkennzeichenArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSonderkennzeichenArt.DataFilter = ""
        Me.txtSonderkennzeichenArt.DataTable = Nothing
        Me.txtSonderkennzeichenArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtSonderkennzeichenArt.DisplayMember = ""
        Me.txtSonderkennzeichenArt.ExcludeSearchColumns = CType(resources.GetObject("txtSonderkennzeichenArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSonderkennzeichenArt.InfoText = ""
        Me.txtSonderkennzeichenArt.IsButtonEnabled = True
        Me.txtSonderkennzeichenArt.IsClosePopupIfNone = True
        Me.txtSonderkennzeichenArt.IsLabelBold = False
        Me.txtSonderkennzeichenArt.IsLabelVisible = True
        Me.txtSonderkennzeichenArt.IsOpenPopupIfNone = True
        Me.txtSonderkennzeichenArt.IsReadOnly = False
        Me.txtSonderkennzeichenArt.IsResetTextOnValidate = True
        Me.txtSonderkennzeichenArt.IsShowActiveBackColor = False
        Me.txtSonderkennzeichenArt.IsShowAllIfNone = True
        Me.txtSonderkennzeichenArt.IsShowAllIfOnlyOneLeft = False
        Me.txtSonderkennzeichenArt.IsShowInfoTextTooltip = False
        Me.txtSonderkennzeichenArt.IsShowListToolTips = True
        Me.txtSonderkennzeichenArt.IsShowReadOnlyBackColor = True
        Me.txtSonderkennzeichenArt.IsSorted = True
        Me.txtSonderkennzeichenArt.Label = "Art (Sonderkennz.)"
        Me.txtSonderkennzeichenArt.LabelWidth = 140
        Me.txtSonderkennzeichenArt.ListTimerInterval = 200
        Me.txtSonderkennzeichenArt.ListToolTipsDelay = 1000
        Me.txtSonderkennzeichenArt.ListToolTipsPositionDelta_X = 10
        Me.txtSonderkennzeichenArt.ListToolTipsPositionDelta_Y = 24
        Me.txtSonderkennzeichenArt.Location = New System.Drawing.Point(10, 26)
        Me.txtSonderkennzeichenArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSonderkennzeichenArt.Name = "txtSonderkennzeichenArt"
        Me.txtSonderkennzeichenArt.OnlySearchColumns = CType(resources.GetObject("txtSonderkennzeichenArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSonderkennzeichenArt.OwnerForm = Nothing
        Me.txtSonderkennzeichenArt.PopupMinimumWidth = 300
        Me.txtSonderkennzeichenArt.SearchInText = True
        Me.txtSonderkennzeichenArt.SearchInValueMember = True
        Me.txtSonderkennzeichenArt.SearchOnlyDisplayMember = False
        Me.txtSonderkennzeichenArt.SelectOnFocus = True
        Me.txtSonderkennzeichenArt.Size = New System.Drawing.Size(405, 21)
        Me.txtSonderkennzeichenArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSonderkennzeichenArt.SortedColumn = ""
        Me.txtSonderkennzeichenArt.TabIndex = 0
        Me.txtSonderkennzeichenArt.TagExt = Nothing
        Me.txtSonderkennzeichenArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenArt.TextBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenArt.TextColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSonderkennzeichenArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenArt.Ticks = CType(0, Long)
        Me.txtSonderkennzeichenArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtSonderkennzeichenArt.Value = ""
        Me.txtSonderkennzeichenArt.ValueMember = ""
        Me.txtSonderkennzeichenArt.VisibleColumns = CType(resources.GetObject("txtSonderkennzeichenArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSonderkennzeichenArt.WatermarkText = ""
        '
        'PanelDaten
        '
        Me.PanelDaten.Controls.Add(Me.panOptionen)
        Me.PanelDaten.Controls.Add(Me.panStammdaten)
        Me.PanelDaten.Controls.Add(Me.panSonderkennzeichen)
        Me.PanelDaten.Controls.Add(Me.panNummern)
        Me.PanelDaten.Controls.Add(Me.panButton)
        Me.PanelDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDaten.Location = New System.Drawing.Point(0, 22)
        Me.PanelDaten.Name = "PanelDaten"
        Me.PanelDaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderSecondary
        Me.PanelDaten.Size = New System.Drawing.Size(428, 733)
        Me.PanelDaten.TabIndex = 16
        '
        'chkSearchAliasRingnummern
        '
        Me.chkSearchAliasRingnummern.Location = New System.Drawing.Point(17, 54)
        Me.chkSearchAliasRingnummern.Name = "chkSearchAliasRingnummern"
        Me.chkSearchAliasRingnummern.Size = New System.Drawing.Size(272, 20)
        Me.chkSearchAliasRingnummern.TabIndex = 1
        Me.chkSearchAliasRingnummern.Values.Text = "Auch in Um- und Zusatzringnummern suchen"
        '
        'chkExpandRingnummern
        '
        Me.chkExpandRingnummern.Location = New System.Drawing.Point(17, 28)
        Me.chkExpandRingnummern.Name = "chkExpandRingnummern"
        Me.chkExpandRingnummern.Size = New System.Drawing.Size(344, 20)
        Me.chkExpandRingnummern.TabIndex = 0
        Me.chkExpandRingnummern.Values.Text = "Suchergebnis auf alle gefundenen Ringnummern erweitern"
        '
        'txtFundtyp
        '
        Me.txtFundtyp.AllowedChars = ""
        Me.txtFundtyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundtyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFundtyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFundtyp.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFundtyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFundtyp.ButtonTabStop = False
        Me.txtFundtyp.ButtonToolTip = ""
        Me.txtFundtyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundtyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtFundtyp.ContextMenuInt = Nothing
        Me.txtFundtyp.DisplayMember = ""
        Me.txtFundtyp.DisplayText = ""
        Me.txtFundtyp.DropDownWidth = 80
        Me.txtFundtyp.EingabeToolTip = ""
        Me.txtFundtyp.Einheit = "Label1"
        Me.txtFundtyp.EinheitWidth = 30
        Me.txtFundtyp.ForeColor = System.Drawing.Color.Coral
        Me.txtFundtyp.IsButtonEnabled = True
        Me.txtFundtyp.IsButtonVisible = False
        Me.txtFundtyp.IsCheckForDistinctValues = True
        Me.txtFundtyp.IsCheckForListItems = False
        Me.txtFundtyp.IsDisableEvents = False
        Me.txtFundtyp.IsEinheitVisible = False
        Me.txtFundtyp.IsLabelBold = False
        Me.txtFundtyp.IsLabelVisible = True
        Me.txtFundtyp.IsMultiLine = False
        Me.txtFundtyp.IsReadOnly = False
        Me.txtFundtyp.IsShowActiveBackColor = False
        Me.txtFundtyp.IsShowReadOnlyBackColor = True
        Me.txtFundtyp.IsSorted = True
        Me.txtFundtyp.IsUseAdjustWidthComboBox = True
        Me.txtFundtyp.Label = "Fundtyp (Grob)"
        Me.txtFundtyp.LabelWidth = 140
        Me.txtFundtyp.Location = New System.Drawing.Point(10, 26)
        Me.txtFundtyp.MaxLength = 0
        Me.txtFundtyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundtyp.Name = "txtFundtyp"
        Me.txtFundtyp.OLEDBConnection = Nothing
        Me.txtFundtyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFundtyp.SelectOnFocus = True
        Me.txtFundtyp.SelectSQL = ""
        Me.txtFundtyp.Size = New System.Drawing.Size(405, 21)
        Me.txtFundtyp.TabIndex = 0
        Me.txtFundtyp.TagExt = Nothing
        Me.txtFundtyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundtyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFundtyp.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFundtyp.TextColor = System.Drawing.Color.Black
        Me.txtFundtyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundtyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFundtyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtFundtyp.Value = ""
        Me.txtFundtyp.ValueMember = ""
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AllowedChars = ""
        Me.txtOrtsbezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrtsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrtsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrtsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOrtsbezeichnung.ButtonTabStop = False
        Me.txtOrtsbezeichnung.ButtonToolTip = ""
        Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtOrtsbezeichnung.ContextMenuInt = Nothing
        Me.txtOrtsbezeichnung.DisplayMember = ""
        Me.txtOrtsbezeichnung.DisplayText = ""
        Me.txtOrtsbezeichnung.DropDownWidth = 80
        Me.txtOrtsbezeichnung.EingabeToolTip = ""
        Me.txtOrtsbezeichnung.Einheit = "Label1"
        Me.txtOrtsbezeichnung.EinheitWidth = 30
        Me.txtOrtsbezeichnung.ForeColor = System.Drawing.Color.Coral
        Me.txtOrtsbezeichnung.IsButtonEnabled = True
        Me.txtOrtsbezeichnung.IsButtonVisible = False
        Me.txtOrtsbezeichnung.IsCheckForDistinctValues = True
        Me.txtOrtsbezeichnung.IsCheckForListItems = False
        Me.txtOrtsbezeichnung.IsDisableEvents = False
        Me.txtOrtsbezeichnung.IsEinheitVisible = False
        Me.txtOrtsbezeichnung.IsLabelBold = False
        Me.txtOrtsbezeichnung.IsLabelVisible = True
        Me.txtOrtsbezeichnung.IsMultiLine = False
        Me.txtOrtsbezeichnung.IsReadOnly = False
        Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
        Me.txtOrtsbezeichnung.IsShowReadOnlyBackColor = True
        Me.txtOrtsbezeichnung.IsSorted = True
        Me.txtOrtsbezeichnung.IsUseAdjustWidthComboBox = True
        Me.txtOrtsbezeichnung.Label = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.LabelWidth = 140
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(10, 296)
        Me.txtOrtsbezeichnung.MaxLength = 0
        Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
        Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.SelectSQL = ""
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(405, 21)
        Me.txtOrtsbezeichnung.TabIndex = 10
        Me.txtOrtsbezeichnung.TagExt = Nothing
        Me.txtOrtsbezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrtsbezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOrtsbezeichnung.TextBackColor = System.Drawing.Color.White
        Me.txtOrtsbezeichnung.TextColor = System.Drawing.Color.Black
        Me.txtOrtsbezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOrtsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOrtsbezeichnung.Value = ""
        Me.txtOrtsbezeichnung.ValueMember = ""
        '
        'txtFundzustand
        '
        Me.txtFundzustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundzustand.ButtonTabStop = False
        Me.txtFundzustand.ButtonToolTip = "Fundzustand suchen..."
        Me.txtFundzustand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundzustand.DataFilter = ""
        Me.txtFundzustand.DataTable = Nothing
        Me.txtFundzustand.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtFundzustand.DisplayMember = ""
        Me.txtFundzustand.ExcludeSearchColumns = CType(resources.GetObject("txtFundzustand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundzustand.InfoText = ""
        Me.txtFundzustand.IsButtonEnabled = True
        Me.txtFundzustand.IsClosePopupIfNone = True
        Me.txtFundzustand.IsLabelBold = False
        Me.txtFundzustand.IsLabelVisible = True
        Me.txtFundzustand.IsOpenPopupIfNone = True
        Me.txtFundzustand.IsReadOnly = False
        Me.txtFundzustand.IsResetTextOnValidate = True
        Me.txtFundzustand.IsShowActiveBackColor = False
        Me.txtFundzustand.IsShowAllIfNone = True
        Me.txtFundzustand.IsShowAllIfOnlyOneLeft = False
        Me.txtFundzustand.IsShowInfoTextTooltip = False
        Me.txtFundzustand.IsShowListToolTips = True
        Me.txtFundzustand.IsShowReadOnlyBackColor = True
        Me.txtFundzustand.IsSorted = True
        Me.txtFundzustand.Label = "Fundzustand"
        Me.txtFundzustand.LabelWidth = 140
        Me.txtFundzustand.ListTimerInterval = 200
        Me.txtFundzustand.ListToolTipsDelay = 1000
        Me.txtFundzustand.ListToolTipsPositionDelta_X = 10
        Me.txtFundzustand.ListToolTipsPositionDelta_Y = 24
        Me.txtFundzustand.Location = New System.Drawing.Point(10, 215)
        Me.txtFundzustand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundzustand.Name = "txtFundzustand"
        Me.txtFundzustand.OnlySearchColumns = CType(resources.GetObject("txtFundzustand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundzustand.OwnerForm = Nothing
        Me.txtFundzustand.PopupMinimumWidth = 300
        Me.txtFundzustand.SearchInText = True
        Me.txtFundzustand.SearchInValueMember = True
        Me.txtFundzustand.SearchOnlyDisplayMember = False
        Me.txtFundzustand.SelectOnFocus = True
        Me.txtFundzustand.Size = New System.Drawing.Size(405, 21)
        Me.txtFundzustand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundzustand.SortedColumn = ""
        Me.txtFundzustand.TabIndex = 7
        Me.txtFundzustand.TagExt = Nothing
        Me.txtFundzustand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundzustand.TextBackColor = System.Drawing.Color.White
        Me.txtFundzustand.TextColor = System.Drawing.Color.Black
        Me.txtFundzustand.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundzustand.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundzustand.Ticks = CType(0, Long)
        Me.txtFundzustand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtFundzustand.Value = ""
        Me.txtFundzustand.ValueMember = ""
        Me.txtFundzustand.VisibleColumns = CType(resources.GetObject("txtFundzustand.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundzustand.WatermarkText = ""
        '
        'txtFundursache
        '
        Me.txtFundursache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundursache.ButtonTabStop = False
        Me.txtFundursache.ButtonToolTip = "Fundursache suchen..."
        Me.txtFundursache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundursache.DataFilter = ""
        Me.txtFundursache.DataTable = Nothing
        Me.txtFundursache.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtFundursache.DisplayMember = ""
        Me.txtFundursache.ExcludeSearchColumns = CType(resources.GetObject("txtFundursache.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundursache.InfoText = ""
        Me.txtFundursache.IsButtonEnabled = True
        Me.txtFundursache.IsClosePopupIfNone = True
        Me.txtFundursache.IsLabelBold = False
        Me.txtFundursache.IsLabelVisible = True
        Me.txtFundursache.IsOpenPopupIfNone = True
        Me.txtFundursache.IsReadOnly = False
        Me.txtFundursache.IsResetTextOnValidate = True
        Me.txtFundursache.IsShowActiveBackColor = False
        Me.txtFundursache.IsShowAllIfNone = True
        Me.txtFundursache.IsShowAllIfOnlyOneLeft = False
        Me.txtFundursache.IsShowInfoTextTooltip = False
        Me.txtFundursache.IsShowListToolTips = True
        Me.txtFundursache.IsShowReadOnlyBackColor = True
        Me.txtFundursache.IsSorted = True
        Me.txtFundursache.Label = "Fundursache"
        Me.txtFundursache.LabelWidth = 140
        Me.txtFundursache.ListTimerInterval = 200
        Me.txtFundursache.ListToolTipsDelay = 1000
        Me.txtFundursache.ListToolTipsPositionDelta_X = 10
        Me.txtFundursache.ListToolTipsPositionDelta_Y = 24
        Me.txtFundursache.Location = New System.Drawing.Point(10, 188)
        Me.txtFundursache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundursache.Name = "txtFundursache"
        Me.txtFundursache.OnlySearchColumns = CType(resources.GetObject("txtFundursache.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundursache.OwnerForm = Nothing
        Me.txtFundursache.PopupMinimumWidth = 300
        Me.txtFundursache.SearchInText = True
        Me.txtFundursache.SearchInValueMember = True
        Me.txtFundursache.SearchOnlyDisplayMember = False
        Me.txtFundursache.SelectOnFocus = True
        Me.txtFundursache.Size = New System.Drawing.Size(405, 21)
        Me.txtFundursache.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundursache.SortedColumn = ""
        Me.txtFundursache.TabIndex = 6
        Me.txtFundursache.TagExt = Nothing
        Me.txtFundursache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundursache.TextBackColor = System.Drawing.Color.White
        Me.txtFundursache.TextColor = System.Drawing.Color.Black
        Me.txtFundursache.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundursache.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundursache.Ticks = CType(0, Long)
        Me.txtFundursache.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtFundursache.Value = ""
        Me.txtFundursache.ValueMember = ""
        Me.txtFundursache.VisibleColumns = CType(resources.GetObject("txtFundursache.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundursache.WatermarkText = ""
        '
        'txtAdministrativeEinheit
        '
        Me.txtAdministrativeEinheit.AllowedChars = ""
        Me.txtAdministrativeEinheit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdministrativeEinheit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdministrativeEinheit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdministrativeEinheit.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdministrativeEinheit.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdministrativeEinheit.ButtonTabStop = False
        Me.txtAdministrativeEinheit.ButtonToolTip = "Räumliche Einheit suchen..."
        Me.txtAdministrativeEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdministrativeEinheit.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtAdministrativeEinheit.ContextMenuInt = Nothing
        Me.txtAdministrativeEinheit.DisplayMember = ""
        Me.txtAdministrativeEinheit.DisplayText = ""
        Me.txtAdministrativeEinheit.DropDownWidth = 80
        Me.txtAdministrativeEinheit.EingabeToolTip = ""
        Me.txtAdministrativeEinheit.Einheit = "Label1"
        Me.txtAdministrativeEinheit.EinheitWidth = 30
        Me.txtAdministrativeEinheit.ForeColor = System.Drawing.Color.Coral
        Me.txtAdministrativeEinheit.IsButtonEnabled = True
        Me.txtAdministrativeEinheit.IsButtonVisible = True
        Me.txtAdministrativeEinheit.IsCheckForDistinctValues = True
        Me.txtAdministrativeEinheit.IsCheckForListItems = False
        Me.txtAdministrativeEinheit.IsDisableEvents = False
        Me.txtAdministrativeEinheit.IsEinheitVisible = False
        Me.txtAdministrativeEinheit.IsLabelBold = False
        Me.txtAdministrativeEinheit.IsLabelVisible = True
        Me.txtAdministrativeEinheit.IsMultiLine = False
        Me.txtAdministrativeEinheit.IsReadOnly = True
        Me.txtAdministrativeEinheit.IsShowActiveBackColor = False
        Me.txtAdministrativeEinheit.IsShowReadOnlyBackColor = True
        Me.txtAdministrativeEinheit.IsSorted = True
        Me.txtAdministrativeEinheit.IsUseAdjustWidthComboBox = True
        Me.txtAdministrativeEinheit.Label = "Räumliche Einheit"
        Me.txtAdministrativeEinheit.LabelWidth = 140
        Me.txtAdministrativeEinheit.Location = New System.Drawing.Point(10, 323)
        Me.txtAdministrativeEinheit.MaxLength = 0
        Me.txtAdministrativeEinheit.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtAdministrativeEinheit.Name = "txtAdministrativeEinheit"
        Me.txtAdministrativeEinheit.OLEDBConnection = Nothing
        Me.txtAdministrativeEinheit.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdministrativeEinheit.SelectOnFocus = True
        Me.txtAdministrativeEinheit.SelectSQL = ""
        Me.txtAdministrativeEinheit.Size = New System.Drawing.Size(405, 21)
        Me.txtAdministrativeEinheit.TabIndex = 11
        Me.txtAdministrativeEinheit.TagExt = Nothing
        Me.txtAdministrativeEinheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdministrativeEinheit.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdministrativeEinheit.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAdministrativeEinheit.TextColor = System.Drawing.Color.Black
        Me.txtAdministrativeEinheit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdministrativeEinheit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAdministrativeEinheit.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdministrativeEinheit.Value = ""
        Me.txtAdministrativeEinheit.ValueMember = ""
        '
        'txtReferenzort
        '
        Me.txtReferenzort.AllowedChars = ""
        Me.txtReferenzort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReferenzort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReferenzort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtReferenzort.BackGroundColor = System.Drawing.Color.Empty
        Me.txtReferenzort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtReferenzort.ButtonTabStop = False
        Me.txtReferenzort.ButtonToolTip = "Ort suchen..."
        Me.txtReferenzort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReferenzort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtReferenzort.ContextMenuInt = Nothing
        Me.txtReferenzort.DisplayMember = ""
        Me.txtReferenzort.DisplayText = ""
        Me.txtReferenzort.DropDownWidth = 80
        Me.txtReferenzort.EingabeToolTip = ""
        Me.txtReferenzort.Einheit = "Label1"
        Me.txtReferenzort.EinheitWidth = 30
        Me.txtReferenzort.ForeColor = System.Drawing.Color.Coral
        Me.txtReferenzort.IsButtonEnabled = True
        Me.txtReferenzort.IsButtonVisible = True
        Me.txtReferenzort.IsCheckForDistinctValues = True
        Me.txtReferenzort.IsCheckForListItems = False
        Me.txtReferenzort.IsDisableEvents = False
        Me.txtReferenzort.IsEinheitVisible = False
        Me.txtReferenzort.IsLabelBold = False
        Me.txtReferenzort.IsLabelVisible = True
        Me.txtReferenzort.IsMultiLine = False
        Me.txtReferenzort.IsReadOnly = True
        Me.txtReferenzort.IsShowActiveBackColor = False
        Me.txtReferenzort.IsShowReadOnlyBackColor = True
        Me.txtReferenzort.IsSorted = True
        Me.txtReferenzort.IsUseAdjustWidthComboBox = True
        Me.txtReferenzort.Label = "Ort"
        Me.txtReferenzort.LabelWidth = 140
        Me.txtReferenzort.Location = New System.Drawing.Point(10, 269)
        Me.txtReferenzort.MaxLength = 0
        Me.txtReferenzort.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtReferenzort.Name = "txtReferenzort"
        Me.txtReferenzort.OLEDBConnection = Nothing
        Me.txtReferenzort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtReferenzort.SelectOnFocus = True
        Me.txtReferenzort.SelectSQL = ""
        Me.txtReferenzort.Size = New System.Drawing.Size(405, 21)
        Me.txtReferenzort.TabIndex = 9
        Me.txtReferenzort.TagExt = Nothing
        Me.txtReferenzort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReferenzort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReferenzort.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtReferenzort.TextColor = System.Drawing.Color.Black
        Me.txtReferenzort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReferenzort.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReferenzort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtReferenzort.Value = ""
        Me.txtReferenzort.ValueMember = ""
        '
        'txtErrorCode
        '
        Me.txtErrorCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErrorCode.ButtonTabStop = False
        Me.txtErrorCode.ButtonToolTip = "Fehlercode suchen..."
        Me.txtErrorCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtErrorCode.DataFilter = ""
        Me.txtErrorCode.DataTable = Nothing
        Me.txtErrorCode.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtErrorCode.DisplayMember = ""
        Me.txtErrorCode.ExcludeSearchColumns = CType(resources.GetObject("txtErrorCode.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtErrorCode.InfoText = ""
        Me.txtErrorCode.IsButtonEnabled = True
        Me.txtErrorCode.IsClosePopupIfNone = True
        Me.txtErrorCode.IsLabelBold = False
        Me.txtErrorCode.IsLabelVisible = True
        Me.txtErrorCode.IsOpenPopupIfNone = True
        Me.txtErrorCode.IsReadOnly = False
        Me.txtErrorCode.IsResetTextOnValidate = True
        Me.txtErrorCode.IsShowActiveBackColor = False
        Me.txtErrorCode.IsShowAllIfNone = True
        Me.txtErrorCode.IsShowAllIfOnlyOneLeft = False
        Me.txtErrorCode.IsShowInfoTextTooltip = False
        Me.txtErrorCode.IsShowListToolTips = True
        Me.txtErrorCode.IsShowReadOnlyBackColor = True
        Me.txtErrorCode.IsSorted = True
        Me.txtErrorCode.Label = "Fehlercode"
        Me.txtErrorCode.LabelWidth = 140
        Me.txtErrorCode.ListTimerInterval = 200
        Me.txtErrorCode.ListToolTipsDelay = 1000
        Me.txtErrorCode.ListToolTipsPositionDelta_X = 10
        Me.txtErrorCode.ListToolTipsPositionDelta_Y = 24
        Me.txtErrorCode.Location = New System.Drawing.Point(10, 242)
        Me.txtErrorCode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErrorCode.Name = "txtErrorCode"
        Me.txtErrorCode.OnlySearchColumns = CType(resources.GetObject("txtErrorCode.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtErrorCode.OwnerForm = Nothing
        Me.txtErrorCode.PopupMinimumWidth = 300
        Me.txtErrorCode.SearchInText = True
        Me.txtErrorCode.SearchInValueMember = True
        Me.txtErrorCode.SearchOnlyDisplayMember = False
        Me.txtErrorCode.SelectOnFocus = True
        Me.txtErrorCode.Size = New System.Drawing.Size(405, 21)
        Me.txtErrorCode.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtErrorCode.SortedColumn = ""
        Me.txtErrorCode.TabIndex = 8
        Me.txtErrorCode.TagExt = Nothing
        Me.txtErrorCode.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErrorCode.TextBackColor = System.Drawing.Color.White
        Me.txtErrorCode.TextColor = System.Drawing.Color.Black
        Me.txtErrorCode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtErrorCode.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtErrorCode.Ticks = CType(0, Long)
        Me.txtErrorCode.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtErrorCode.Value = ""
        Me.txtErrorCode.ValueMember = ""
        Me.txtErrorCode.VisibleColumns = CType(resources.GetObject("txtErrorCode.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtErrorCode.WatermarkText = ""
        '
        'txtFundTypDetail
        '
        Me.txtFundTypDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundTypDetail.ButtonTabStop = False
        Me.txtFundTypDetail.ButtonToolTip = "Fundtyp suchen ..."
        Me.txtFundTypDetail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundTypDetail.DataFilter = ""
        Me.txtFundTypDetail.DataTable = Nothing
        Me.txtFundTypDetail.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtFundTypDetail.DisplayMember = ""
        Me.txtFundTypDetail.ExcludeSearchColumns = CType(resources.GetObject("txtFundTypDetail.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundTypDetail.InfoText = ""
        Me.txtFundTypDetail.IsButtonEnabled = True
        Me.txtFundTypDetail.IsClosePopupIfNone = True
        Me.txtFundTypDetail.IsLabelBold = False
        Me.txtFundTypDetail.IsLabelVisible = True
        Me.txtFundTypDetail.IsOpenPopupIfNone = True
        Me.txtFundTypDetail.IsReadOnly = False
        Me.txtFundTypDetail.IsResetTextOnValidate = True
        Me.txtFundTypDetail.IsShowActiveBackColor = False
        Me.txtFundTypDetail.IsShowAllIfNone = True
        Me.txtFundTypDetail.IsShowAllIfOnlyOneLeft = False
        Me.txtFundTypDetail.IsShowInfoTextTooltip = False
        Me.txtFundTypDetail.IsShowListToolTips = True
        Me.txtFundTypDetail.IsShowReadOnlyBackColor = True
        Me.txtFundTypDetail.IsSorted = True
        Me.txtFundTypDetail.Label = "Fundtyp (Detail)"
        Me.txtFundTypDetail.LabelWidth = 140
        Me.txtFundTypDetail.ListTimerInterval = 200
        Me.txtFundTypDetail.ListToolTipsDelay = 1000
        Me.txtFundTypDetail.ListToolTipsPositionDelta_X = 10
        Me.txtFundTypDetail.ListToolTipsPositionDelta_Y = 24
        Me.txtFundTypDetail.Location = New System.Drawing.Point(10, 53)
        Me.txtFundTypDetail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundTypDetail.Name = "txtFundTypDetail"
        Me.txtFundTypDetail.OnlySearchColumns = CType(resources.GetObject("txtFundTypDetail.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundTypDetail.OwnerForm = Nothing
        Me.txtFundTypDetail.PopupMinimumWidth = 300
        Me.txtFundTypDetail.SearchInText = True
        Me.txtFundTypDetail.SearchInValueMember = True
        Me.txtFundTypDetail.SearchOnlyDisplayMember = False
        Me.txtFundTypDetail.SelectOnFocus = True
        Me.txtFundTypDetail.Size = New System.Drawing.Size(405, 21)
        Me.txtFundTypDetail.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundTypDetail.SortedColumn = ""
        Me.txtFundTypDetail.TabIndex = 1
        Me.txtFundTypDetail.TagExt = Nothing
        Me.txtFundTypDetail.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundTypDetail.TextBackColor = System.Drawing.Color.White
        Me.txtFundTypDetail.TextColor = System.Drawing.Color.Black
        Me.txtFundTypDetail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundTypDetail.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundTypDetail.Ticks = CType(0, Long)
        Me.txtFundTypDetail.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtFundTypDetail.Value = ""
        Me.txtFundTypDetail.ValueMember = ""
        Me.txtFundTypDetail.VisibleColumns = CType(resources.GetObject("txtFundTypDetail.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundTypDetail.WatermarkText = ""
        '
        'txtDatum
        '
        Me.txtDatum.AllowedChars = "0123456789.- "
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = ""
        Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtDatum.ContextMenuInt = Nothing
        Me.txtDatum.DisplayMember = ""
        Me.txtDatum.DisplayText = ""
        Me.txtDatum.DropDownWidth = 80
        Me.txtDatum.EingabeToolTip = ""
        Me.txtDatum.Einheit = "Label1"
        Me.txtDatum.EinheitWidth = 30
        Me.txtDatum.ForeColor = System.Drawing.Color.Coral
        Me.txtDatum.IsButtonEnabled = True
        Me.txtDatum.IsButtonVisible = False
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
        Me.txtDatum.Label = "Datum / -bereich / Jahr"
        Me.txtDatum.LabelWidth = 140
        Me.txtDatum.Location = New System.Drawing.Point(10, 161)
        Me.txtDatum.MaxLength = 21
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(405, 21)
        Me.txtDatum.TabIndex = 5
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'txtArt
        '
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Art suchen..."
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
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
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 140
        Me.txtArt.ListTimerInterval = 200
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(10, 134)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(405, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 4
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'txtHerkunft
        '
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Programm/Herkunft suchen..."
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
        Me.txtHerkunft.LabelWidth = 140
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(10, 107)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(405, 21)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 3
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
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
        'txtBeringer
        '
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = "Beringer/Finder suchen..."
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
        Me.txtBeringer.Label = "Beringer / Finder"
        Me.txtBeringer.LabelWidth = 140
        Me.txtBeringer.ListTimerInterval = 200
        Me.txtBeringer.ListToolTipsDelay = 1000
        Me.txtBeringer.ListToolTipsPositionDelta_X = 10
        Me.txtBeringer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringer.Location = New System.Drawing.Point(10, 80)
        Me.txtBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.OnlySearchColumns = CType(resources.GetObject("txtBeringer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.OwnerForm = Nothing
        Me.txtBeringer.PopupMinimumWidth = 300
        Me.txtBeringer.SearchInText = True
        Me.txtBeringer.SearchInValueMember = True
        Me.txtBeringer.SearchOnlyDisplayMember = False
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.Size = New System.Drawing.Size(405, 21)
        Me.txtBeringer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeringer.SortedColumn = ""
        Me.txtBeringer.TabIndex = 2
        Me.txtBeringer.TagExt = Nothing
        Me.txtBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBackColor = System.Drawing.Color.White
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
        'panButton
        '
        Me.panButton.Controls.Add(Me.lblTreffer)
        Me.panButton.Controls.Add(Me.cmdSetFilter2)
        Me.panButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panButton.Location = New System.Drawing.Point(0, 696)
        Me.panButton.Name = "panButton"
        Me.panButton.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderSecondary
        Me.panButton.Size = New System.Drawing.Size(428, 37)
        Me.panButton.TabIndex = 18
        '
        'lblTreffer
        '
        Me.lblTreffer.Location = New System.Drawing.Point(0, 8)
        Me.lblTreffer.Name = "lblTreffer"
        Me.lblTreffer.Size = New System.Drawing.Size(6, 2)
        Me.lblTreffer.TabIndex = 18
        Me.lblTreffer.Values.Text = ""
        '
        'cmdSetFilter2
        '
        Me.cmdSetFilter2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSetFilter2.Location = New System.Drawing.Point(295, 6)
        Me.cmdSetFilter2.Name = "cmdSetFilter2"
        Me.cmdSetFilter2.Size = New System.Drawing.Size(128, 25)
        Me.cmdSetFilter2.TabIndex = 17
        Me.cmdSetFilter2.Values.Text = "Filter setzen"
        '
        'panNummern
        '
        Me.panNummern.Controls.Add(Me.txtZentralenTyp)
        Me.panNummern.Controls.Add(Me.txtZentrale)
        Me.panNummern.Controls.Add(Me.txtRingnummer)
        Me.panNummern.Controls.Add(Me.txtRingserie)
        Me.panNummern.Controls.Add(Me.txtAktenzeichen)
        Me.panNummern.Dock = System.Windows.Forms.DockStyle.Top
        Me.panNummern.Location = New System.Drawing.Point(0, 0)
        Me.panNummern.Name = "panNummern"
        Me.panNummern.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderSecondary
        Me.panNummern.Size = New System.Drawing.Size(428, 146)
        Me.panNummern.TabIndex = 20
        '
        'panSonderkennzeichen
        '
        Me.panSonderkennzeichen.Controls.Add(Me.HeaderSonderkennzeichen)
        Me.panSonderkennzeichen.Controls.Add(Me.txtSonderkennzeichen)
        Me.panSonderkennzeichen.Controls.Add(Me.txtSonderkennzeichenInhalt)
        Me.panSonderkennzeichen.Controls.Add(Me.txtSonderkennzeichenArt)
        Me.panSonderkennzeichen.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSonderkennzeichen.Location = New System.Drawing.Point(0, 146)
        Me.panSonderkennzeichen.Name = "panSonderkennzeichen"
        Me.panSonderkennzeichen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderSecondary
        Me.panSonderkennzeichen.Size = New System.Drawing.Size(428, 114)
        Me.panSonderkennzeichen.TabIndex = 21
        '
        'HeaderSonderkennzeichen
        '
        Me.HeaderSonderkennzeichen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderSonderkennzeichen.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderSonderkennzeichen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderSonderkennzeichen.Name = "HeaderSonderkennzeichen"
        Me.HeaderSonderkennzeichen.Size = New System.Drawing.Size(428, 22)
        Me.HeaderSonderkennzeichen.TabIndex = 5
        Me.HeaderSonderkennzeichen.Values.Description = ""
        Me.HeaderSonderkennzeichen.Values.Heading = "Sonderkennzeichen"
        Me.HeaderSonderkennzeichen.Values.Image = Nothing
        '
        'panStammdaten
        '
        Me.panStammdaten.Controls.Add(Me.HeaderStammdaten)
        Me.panStammdaten.Controls.Add(Me.txtFundtyp)
        Me.panStammdaten.Controls.Add(Me.txtOrtsbezeichnung)
        Me.panStammdaten.Controls.Add(Me.txtFundzustand)
        Me.panStammdaten.Controls.Add(Me.txtBeringer)
        Me.panStammdaten.Controls.Add(Me.txtFundursache)
        Me.panStammdaten.Controls.Add(Me.txtHerkunft)
        Me.panStammdaten.Controls.Add(Me.txtAdministrativeEinheit)
        Me.panStammdaten.Controls.Add(Me.txtArt)
        Me.panStammdaten.Controls.Add(Me.txtReferenzort)
        Me.panStammdaten.Controls.Add(Me.txtDatum)
        Me.panStammdaten.Controls.Add(Me.txtErrorCode)
        Me.panStammdaten.Controls.Add(Me.txtFundTypDetail)
        Me.panStammdaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.panStammdaten.Location = New System.Drawing.Point(0, 260)
        Me.panStammdaten.Name = "panStammdaten"
        Me.panStammdaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderSecondary
        Me.panStammdaten.Size = New System.Drawing.Size(428, 356)
        Me.panStammdaten.TabIndex = 22
        '
        'HeaderStammdaten
        '
        Me.HeaderStammdaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderStammdaten.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderStammdaten.Location = New System.Drawing.Point(0, 0)
        Me.HeaderStammdaten.Name = "HeaderStammdaten"
        Me.HeaderStammdaten.Size = New System.Drawing.Size(428, 22)
        Me.HeaderStammdaten.TabIndex = 5
        Me.HeaderStammdaten.Values.Description = ""
        Me.HeaderStammdaten.Values.Heading = "Stammdaten"
        Me.HeaderStammdaten.Values.Image = Nothing
        '
        'panOptionen
        '
        Me.panOptionen.Controls.Add(Me.HeaderOptionen)
        Me.panOptionen.Controls.Add(Me.chkSearchAliasRingnummern)
        Me.panOptionen.Controls.Add(Me.chkExpandRingnummern)
        Me.panOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOptionen.Location = New System.Drawing.Point(0, 616)
        Me.panOptionen.Name = "panOptionen"
        Me.panOptionen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderSecondary
        Me.panOptionen.Size = New System.Drawing.Size(428, 80)
        Me.panOptionen.TabIndex = 23
        '
        'HeaderOptionen
        '
        Me.HeaderOptionen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderOptionen.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOptionen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderOptionen.Name = "HeaderOptionen"
        Me.HeaderOptionen.Size = New System.Drawing.Size(428, 22)
        Me.HeaderOptionen.TabIndex = 5
        Me.HeaderOptionen.Values.Description = ""
        Me.HeaderOptionen.Values.Heading = "Optionen"
        Me.HeaderOptionen.Values.Image = Nothing
        '
        'ctlBirdBaseFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 755)
        Me.Controls.Add(Me.PanelDaten)
        Me.Controls.Add(Me.HeaderMain)
        Me.Name = "ctlBirdBaseFilter"
        Me.Size = New System.Drawing.Size(428, 755)
        CType(Me.PanelDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDaten.ResumeLayout(False)
        CType(Me.panButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panButton.ResumeLayout(False)
        Me.panButton.PerformLayout()
        CType(Me.panNummern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panNummern.ResumeLayout(False)
        CType(Me.panSonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSonderkennzeichen.ResumeLayout(False)
        Me.panSonderkennzeichen.PerformLayout()
        CType(Me.panStammdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panStammdaten.ResumeLayout(False)
        Me.panStammdaten.PerformLayout()
        CType(Me.panOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOptionen.ResumeLayout(False)
        Me.panOptionen.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
