Namespace BirdBase
Partial Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: (Neu gestaltet mit) dem Designer ist für die Arbeit damit erforderlich.
    'Die Methode kann mit dem Designer geändert werden.  
    'Verwenden Sie nicht den Code-Editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRingausgabe))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
        Me.Tab_Ringausgabe = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelCenter = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSeparator = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.PanelLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroupZentrale = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdZentraleAnsicht = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdZentraleVerloren = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdZentraleClearFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingZentrale = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.KryptonPanelLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingserie = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.SimpleFilterBarZentrale = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.PanelRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroupBeringer = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdBeringerAnsicht = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeringerVerloren = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeringerClearFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingBeringer = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PropertyGridBeringer = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.SimpleFilterBarBeringer = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.PanelCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCenter.SuspendLayout()
        CType(Me.KryptonSeparator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeft.SuspendLayout()
        CType(Me.KryptonHeaderGroupZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroupZentrale.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroupZentrale.Panel.SuspendLayout()
        Me.KryptonHeaderGroupZentrale.SuspendLayout()
        CType(Me.GridGroupingZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanelLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelLeft.SuspendLayout()
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRight.SuspendLayout()
        CType(Me.KryptonHeaderGroupBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroupBeringer.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroupBeringer.Panel.SuspendLayout()
        Me.KryptonHeaderGroupBeringer.SuspendLayout()
        CType(Me.GridGroupingBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 115)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(970, 31)
        Me.Header.TabIndex = 19
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ringausgabe bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 606)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(970, 38)
        Me.FormFooter.TabIndex = 4
        '
        'KryptonRibbon
        '
        Me.KryptonRibbon.AllowMinimizedChange = False
        Me.KryptonRibbon.InDesignHelperMode = False
        Me.KryptonRibbon.Name = "KryptonRibbon"
        Me.KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Hidden
        Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.Tab_Ringausgabe})
        Me.KryptonRibbon.SelectedTab = Me.Tab_Ringausgabe
        Me.KryptonRibbon.ShowMinimizeButton = False
        Me.KryptonRibbon.Size = New System.Drawing.Size(970, 115)
        Me.KryptonRibbon.TabIndex = 22
        '
        'Tab_Ringausgabe
        '
        Me.Tab_Ringausgabe.Text = "Ringausgabe"
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel.ColumnCount = 3
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Controls.Add(Me.PanelCenter, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.PanelLeft, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.PanelRight, 2, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(970, 460)
        Me.TableLayoutPanel.TabIndex = 20
        '
        'PanelCenter
        '
        Me.PanelCenter.Controls.Add(Me.KryptonSeparator)
        Me.PanelCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCenter.Location = New System.Drawing.Point(482, 0)
        Me.PanelCenter.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCenter.Name = "PanelCenter"
        Me.PanelCenter.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelCenter.Size = New System.Drawing.Size(5, 460)
        Me.PanelCenter.TabIndex = 1
        '
        'KryptonSeparator
        '
        Me.KryptonSeparator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSeparator.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparator.Name = "KryptonSeparator"
        Me.KryptonSeparator.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.LowProfile
        Me.KryptonSeparator.Size = New System.Drawing.Size(5, 460)
        Me.KryptonSeparator.TabIndex = 0
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.KryptonHeaderGroupZentrale)
        Me.PanelLeft.Controls.Add(Me.KryptonPanelLeft)
        Me.PanelLeft.Controls.Add(Me.SimpleFilterBarZentrale)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelLeft.Size = New System.Drawing.Size(482, 460)
        Me.PanelLeft.TabIndex = 1
        '
        'KryptonHeaderGroupZentrale
        '
        Me.KryptonHeaderGroupZentrale.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroupZentrale.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdZentraleAnsicht, Me.cmdZentraleVerloren, Me.cmdZentraleClearFilter})
        Me.KryptonHeaderGroupZentrale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroupZentrale.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroupZentrale.Location = New System.Drawing.Point(0, 92)
        Me.KryptonHeaderGroupZentrale.Name = "KryptonHeaderGroupZentrale"
        '
        'KryptonHeaderGroupZentrale.Panel
        '
        Me.KryptonHeaderGroupZentrale.Panel.Controls.Add(Me.GridGroupingZentrale)
        Me.KryptonHeaderGroupZentrale.Size = New System.Drawing.Size(482, 273)
        Me.KryptonHeaderGroupZentrale.TabIndex = 27
        Me.KryptonHeaderGroupZentrale.ValuesPrimary.Heading = "Ringbestand Zentrale"
        Me.KryptonHeaderGroupZentrale.ValuesPrimary.Image = Nothing
        Me.KryptonHeaderGroupZentrale.ValuesSecondary.Heading = " "
        '
        'cmdZentraleAnsicht
        '
        Me.cmdZentraleAnsicht.Image = My.Resources.Resources.add
        Me.cmdZentraleAnsicht.ToolTipTitle = "Ringe als Ringbereiche anzeigen"
        Me.cmdZentraleAnsicht.UniqueName = "D949B3C34DF34245779BF10CCFD4F718"
        '
        'cmdZentraleVerloren
        '
        Me.cmdZentraleVerloren.Image = My.Resources.Resources.add
        Me.cmdZentraleVerloren.UniqueName = "D02B2EBC4D754219588F024CD9F2BAD2"
        '
        'cmdZentraleClearFilter
        '
        Me.cmdZentraleClearFilter.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdZentraleClearFilter.UniqueName = "ABE20586ABC443109493E34A2503727B"
        '
        'GridGroupingZentrale
        '
        Me.GridGroupingZentrale.AllColumns = CType(resources.GetObject("GridGroupingZentrale.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingZentrale.AllowDropDBFFiles = False
        Me.GridGroupingZentrale.AllowUserEditColumnPositions = True
        Me.GridGroupingZentrale.AllowUserResizeColumns = True
        Me.GridGroupingZentrale.AllowUserResizeRows = False
        Me.GridGroupingZentrale.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingZentrale.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingZentrale.AppTitle = ""
        Me.GridGroupingZentrale.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingZentrale.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingZentrale.ColumnCaptions = CType(resources.GetObject("GridGroupingZentrale.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingZentrale.ColumnMinWidth = 100
        Me.GridGroupingZentrale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingZentrale.ExcludeColumns = CType(resources.GetObject("GridGroupingZentrale.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingZentrale.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingZentrale.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingZentrale.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingZentrale.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingZentrale.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingZentrale.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingZentrale.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingZentrale.IsCanEditCell = False
        Me.GridGroupingZentrale.IsReadOnly = False
        Me.GridGroupingZentrale.IsSetColumnsCaptions = True
        Me.GridGroupingZentrale.IsSetColumnsPosition = True
        Me.GridGroupingZentrale.IsSetColumnsWidth = True
        Me.GridGroupingZentrale.IsSetVisibleColumns = True
        Me.GridGroupingZentrale.IsShowFilterBar = False
        Me.GridGroupingZentrale.IsToolTipVisible = True
        Me.GridGroupingZentrale.IsUseAlternatingRowColor = True
        Me.GridGroupingZentrale.IsUseAutoColumnWidths = False
        Me.GridGroupingZentrale.IsUseGridLines = False
        Me.GridGroupingZentrale.IsUseInternColumnRemove = False
        Me.GridGroupingZentrale.IsUseInternColumnSelection = False
        Me.GridGroupingZentrale.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingZentrale.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingZentrale.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingZentrale.MaxRowsFilterBar = 50000
        Me.GridGroupingZentrale.MultiSelect = True
        Me.GridGroupingZentrale.Name = "GridGroupingZentrale"
        Me.GridGroupingZentrale.RegistryName = ""
        Me.GridGroupingZentrale.RegistryType = ""
        Me.GridGroupingZentrale.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingZentrale.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
        Me.GridGroupingZentrale.Size = New System.Drawing.Size(480, 225)
        Me.GridGroupingZentrale.StandardColumns = CType(resources.GetObject("GridGroupingZentrale.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingZentrale.TabIndex = 0
        Me.GridGroupingZentrale.TabStop = False
        Me.GridGroupingZentrale.Text = "GridGroupingEx1"
        Me.GridGroupingZentrale.TopRowIndex = 2
        Me.GridGroupingZentrale.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingZentrale.VersionInfo = "1.0.5.973"
        Me.GridGroupingZentrale.WantTabKey = False
        '
        'KryptonPanelLeft
        '
        Me.KryptonPanelLeft.Controls.Add(Me.txtDatum)
        Me.KryptonPanelLeft.Controls.Add(Me.txtRingserie)
        Me.KryptonPanelLeft.Controls.Add(Me.txtBeringer)
        Me.KryptonPanelLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanelLeft.Name = "KryptonPanelLeft"
        Me.KryptonPanelLeft.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.KryptonPanelLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanelLeft.Size = New System.Drawing.Size(482, 92)
        Me.KryptonPanelLeft.TabIndex = 1
        '
        'txtDatum
        '
        Me.txtDatum.AllowedChars = "0123456789."
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.txtDatum.Label = "Ausgabedatum"
        Me.txtDatum.LabelWidth = 120
        Me.txtDatum.Location = New System.Drawing.Point(3, 62)
        Me.txtDatum.MaxLength = 10
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(473, 21)
        Me.txtDatum.TabIndex = 2
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.DatumUhrzeit
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'txtRingserie
        '
        Me.txtRingserie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingserie.ButtonTabStop = False
        Me.txtRingserie.ButtonToolTip = "Beobachter suchen..."
        Me.txtRingserie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingserie.DataFilter = ""
        Me.txtRingserie.DataTable = Nothing
        Me.txtRingserie.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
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
        Me.txtRingserie.LabelWidth = 120
        Me.txtRingserie.ListTimerInterval = 200
        Me.txtRingserie.ListToolTipsDelay = cRibbon_Group_Zentrale
        Me.txtRingserie.ListToolTipsPositionDelta_X = 10
        Me.txtRingserie.ListToolTipsPositionDelta_Y = 24
        Me.txtRingserie.Location = New System.Drawing.Point(3, 35)
        Me.txtRingserie.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.OnlySearchColumns = CType(resources.GetObject("txtRingserie.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingserie.OwnerForm = Nothing
        Me.txtRingserie.PopupMinimumWidth = 300
        Me.txtRingserie.SearchInText = True
        Me.txtRingserie.SearchInValueMember = True
        Me.txtRingserie.SearchOnlyDisplayMember = False
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.Size = New System.Drawing.Size(473, 21)
        Me.txtRingserie.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingserie.SortedColumn = ""
        Me.txtRingserie.TabIndex = 1
        Me.txtRingserie.TagExt = Nothing
        Me.txtRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextBackColor = System.Drawing.SystemColors.ControlLightLight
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
        'txtBeringer
        '
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = "Beobachter suchen..."
        Me.txtBeringer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringer.DataFilter = ""
        Me.txtBeringer.DataTable = Nothing
        Me.txtBeringer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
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
        Me.txtBeringer.Label = "Beringer"
        Me.txtBeringer.LabelWidth = 120
        Me.txtBeringer.ListTimerInterval = 200
        Me.txtBeringer.ListToolTipsDelay = cRibbon_Group_Zentrale
        Me.txtBeringer.ListToolTipsPositionDelta_X = 10
        Me.txtBeringer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringer.Location = New System.Drawing.Point(3, 8)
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
        Me.txtBeringer.Size = New System.Drawing.Size(473, 21)
        Me.txtBeringer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeringer.SortedColumn = ""
        Me.txtBeringer.TabIndex = 0
        Me.txtBeringer.TagExt = Nothing
        Me.txtBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtBeringer.TextColor = System.Drawing.Color.Black
        Me.txtBeringer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeringer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeringer.Ticks = CType(0, Long)
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBeringer.Value = ""
        Me.txtBeringer.ValueMember = ""
        Me.txtBeringer.VisibleColumns = CType(resources.GetObject("txtBeringer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.WatermarkText = ""
        '
        'SimpleFilterBarZentrale
        '
        Me.SimpleFilterBarZentrale.AllowChangeWildCardModus = True
        Me.SimpleFilterBarZentrale.AllowKlammern = False
        Me.SimpleFilterBarZentrale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBarZentrale.AutoStartSearch = False
        Me.SimpleFilterBarZentrale.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBarZentrale.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBarZentrale.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBarZentrale.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
        Me.SimpleFilterBarZentrale.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBarZentrale.ExcludeColumns = CType(resources.GetObject("SimpleFilterBarZentrale.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBarZentrale.FieldCaptions = CType(resources.GetObject("SimpleFilterBarZentrale.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBarZentrale.FilterText = ""
        Me.SimpleFilterBarZentrale.HeaderDescription = ""
        Me.SimpleFilterBarZentrale.HeaderIcon = CType(resources.GetObject("SimpleFilterBarZentrale.HeaderIcon"), System.Drawing.Image)
        Me.SimpleFilterBarZentrale.HeaderTitle = "In Liste suchen"
        Me.SimpleFilterBarZentrale.Image = Nothing
        Me.SimpleFilterBarZentrale.KeyFieldName = ""
        Me.SimpleFilterBarZentrale.Location = New System.Drawing.Point(0, 365)
        Me.SimpleFilterBarZentrale.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBarZentrale.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBarZentrale.MaxRows = 0
        Me.SimpleFilterBarZentrale.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBarZentrale.Name = "SimpleFilterBarZentrale"
        Me.SimpleFilterBarZentrale.NumericFields = CType(resources.GetObject("SimpleFilterBarZentrale.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBarZentrale.ReturnBindingSource = True
        Me.SimpleFilterBarZentrale.ShowFieldSelector = True
        Me.SimpleFilterBarZentrale.Size = New System.Drawing.Size(482, 95)
        Me.SimpleFilterBarZentrale.TabIndex = 2
        Me.SimpleFilterBarZentrale.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.KryptonHeaderGroupBeringer)
        Me.PanelRight.Controls.Add(Me.PropertyGridBeringer)
        Me.PanelRight.Controls.Add(Me.SimpleFilterBarBeringer)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(487, 0)
        Me.PanelRight.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelRight.Size = New System.Drawing.Size(483, 460)
        Me.PanelRight.TabIndex = 0
        '
        'KryptonHeaderGroupBeringer
        '
        Me.KryptonHeaderGroupBeringer.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroupBeringer.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdBeringerAnsicht, Me.cmdBeringerVerloren, Me.cmdBeringerClearFilter})
        Me.KryptonHeaderGroupBeringer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroupBeringer.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroupBeringer.Location = New System.Drawing.Point(0, 92)
        Me.KryptonHeaderGroupBeringer.Name = "KryptonHeaderGroupBeringer"
        '
        'KryptonHeaderGroupBeringer.Panel
        '
        Me.KryptonHeaderGroupBeringer.Panel.Controls.Add(Me.GridGroupingBeringer)
        Me.KryptonHeaderGroupBeringer.Size = New System.Drawing.Size(483, 273)
        Me.KryptonHeaderGroupBeringer.TabIndex = 27
        Me.KryptonHeaderGroupBeringer.ValuesPrimary.Heading = "Ringbestand Beringer"
        Me.KryptonHeaderGroupBeringer.ValuesPrimary.Image = Nothing
        Me.KryptonHeaderGroupBeringer.ValuesSecondary.Description = " "
        Me.KryptonHeaderGroupBeringer.ValuesSecondary.Heading = ""
        '
        'cmdBeringerAnsicht
        '
        Me.cmdBeringerAnsicht.Image = My.Resources.Resources.add
        Me.cmdBeringerAnsicht.ToolTipTitle = "Ringe als Ringbereich anzeigen"
        Me.cmdBeringerAnsicht.UniqueName = "E28DA5A90FBC44EDA59BD4F5921AAF8D"
        '
        'cmdBeringerVerloren
        '
        Me.cmdBeringerVerloren.Image = My.Resources.Resources.add
        Me.cmdBeringerVerloren.UniqueName = "683E79B39D1A4E5A54AC8003D06FAD55"
        '
        'cmdBeringerClearFilter
        '
        Me.cmdBeringerClearFilter.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdBeringerClearFilter.UniqueName = "741818E02A474B3C8BB3B83A7FD9147C"
        '
        'GridGroupingBeringer
        '
        Me.GridGroupingBeringer.AllColumns = CType(resources.GetObject("GridGroupingBeringer.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingBeringer.AllowDropDBFFiles = False
        Me.GridGroupingBeringer.AllowUserEditColumnPositions = True
        Me.GridGroupingBeringer.AllowUserResizeColumns = True
        Me.GridGroupingBeringer.AllowUserResizeRows = False
        Me.GridGroupingBeringer.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingBeringer.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingBeringer.AppTitle = ""
        Me.GridGroupingBeringer.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingBeringer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingBeringer.ColumnCaptions = CType(resources.GetObject("GridGroupingBeringer.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingBeringer.ColumnMinWidth = 100
        Me.GridGroupingBeringer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingBeringer.ExcludeColumns = CType(resources.GetObject("GridGroupingBeringer.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingBeringer.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingBeringer.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingBeringer.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingBeringer.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingBeringer.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingBeringer.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingBeringer.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingBeringer.IsCanEditCell = False
        Me.GridGroupingBeringer.IsReadOnly = False
        Me.GridGroupingBeringer.IsSetColumnsCaptions = True
        Me.GridGroupingBeringer.IsSetColumnsPosition = True
        Me.GridGroupingBeringer.IsSetColumnsWidth = True
        Me.GridGroupingBeringer.IsSetVisibleColumns = True
        Me.GridGroupingBeringer.IsShowFilterBar = False
        Me.GridGroupingBeringer.IsToolTipVisible = True
        Me.GridGroupingBeringer.IsUseAlternatingRowColor = True
        Me.GridGroupingBeringer.IsUseAutoColumnWidths = False
        Me.GridGroupingBeringer.IsUseGridLines = False
        Me.GridGroupingBeringer.IsUseInternColumnRemove = False
        Me.GridGroupingBeringer.IsUseInternColumnSelection = False
        Me.GridGroupingBeringer.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingBeringer.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingBeringer.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingBeringer.MaxRowsFilterBar = 50000
        Me.GridGroupingBeringer.MultiSelect = True
        Me.GridGroupingBeringer.Name = "GridGroupingBeringer"
        Me.GridGroupingBeringer.RegistryName = ""
        Me.GridGroupingBeringer.RegistryType = ""
        Me.GridGroupingBeringer.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingBeringer.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
        Me.GridGroupingBeringer.Size = New System.Drawing.Size(481, 225)
        Me.GridGroupingBeringer.StandardColumns = CType(resources.GetObject("GridGroupingBeringer.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingBeringer.TabIndex = 0
        Me.GridGroupingBeringer.TabStop = False
        Me.GridGroupingBeringer.Text = "GridGroupingEx1"
        Me.GridGroupingBeringer.TopRowIndex = 2
        Me.GridGroupingBeringer.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingBeringer.VersionInfo = "1.0.5.973"
        Me.GridGroupingBeringer.WantTabKey = False
        '
        'PropertyGridBeringer
        '
        Me.PropertyGridBeringer.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGridBeringer.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridBeringer.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridBeringer.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridBeringer.DocCommentDescription.Name = ""
        Me.PropertyGridBeringer.DocCommentDescription.Size = New System.Drawing.Size(0, 37)
        Me.PropertyGridBeringer.DocCommentDescription.TabIndex = 1
        Me.PropertyGridBeringer.DocCommentImage = Nothing
        Me.PropertyGridBeringer.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridBeringer.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGridBeringer.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGridBeringer.DocCommentTitle.Name = ""
        Me.PropertyGridBeringer.DocCommentTitle.Size = New System.Drawing.Size(0, 15)
        Me.PropertyGridBeringer.DocCommentTitle.TabIndex = 0
        Me.PropertyGridBeringer.DocCommentTitle.UseMnemonic = False
        Me.PropertyGridBeringer.Dock = System.Windows.Forms.DockStyle.Top
        Me.PropertyGridBeringer.HelpVisible = False
        Me.PropertyGridBeringer.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridBeringer.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridBeringer.Name = "PropertyGridBeringer"
        Me.PropertyGridBeringer.Size = New System.Drawing.Size(483, 92)
        Me.PropertyGridBeringer.TabIndex = 0
        Me.PropertyGridBeringer.TabStop = False
        Me.PropertyGridBeringer.ToolbarVisible = False
        Me.PropertyGridBeringer.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGridBeringer.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGridBeringer.ToolStrip.AllowMerge = False
        Me.PropertyGridBeringer.ToolStrip.AutoSize = False
        Me.PropertyGridBeringer.ToolStrip.CanOverflow = False
        Me.PropertyGridBeringer.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGridBeringer.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGridBeringer.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGridBeringer.ToolStrip.Name = ""
        Me.PropertyGridBeringer.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGridBeringer.ToolStrip.Size = New System.Drawing.Size(439, 25)
        Me.PropertyGridBeringer.ToolStrip.TabIndex = 1
        Me.PropertyGridBeringer.ToolStrip.TabStop = True
        Me.PropertyGridBeringer.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridBeringer.ToolStrip.Visible = False
        '
        'SimpleFilterBarBeringer
        '
        Me.SimpleFilterBarBeringer.AllowChangeWildCardModus = True
        Me.SimpleFilterBarBeringer.AllowKlammern = False
        Me.SimpleFilterBarBeringer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBarBeringer.AutoStartSearch = False
        Me.SimpleFilterBarBeringer.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBarBeringer.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBarBeringer.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBarBeringer.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
        Me.SimpleFilterBarBeringer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBarBeringer.ExcludeColumns = CType(resources.GetObject("SimpleFilterBarBeringer.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBarBeringer.FieldCaptions = CType(resources.GetObject("SimpleFilterBarBeringer.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBarBeringer.FilterText = ""
        Me.SimpleFilterBarBeringer.HeaderDescription = ""
        Me.SimpleFilterBarBeringer.HeaderIcon = CType(resources.GetObject("SimpleFilterBarBeringer.HeaderIcon"), System.Drawing.Image)
        Me.SimpleFilterBarBeringer.HeaderTitle = "In Liste suchen"
        Me.SimpleFilterBarBeringer.Image = Nothing
        Me.SimpleFilterBarBeringer.KeyFieldName = ""
        Me.SimpleFilterBarBeringer.Location = New System.Drawing.Point(0, 365)
        Me.SimpleFilterBarBeringer.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBarBeringer.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBarBeringer.MaxRows = 0
        Me.SimpleFilterBarBeringer.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBarBeringer.Name = "SimpleFilterBarBeringer"
        Me.SimpleFilterBarBeringer.NumericFields = CType(resources.GetObject("SimpleFilterBarBeringer.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBarBeringer.ReturnBindingSource = True
        Me.SimpleFilterBarBeringer.ShowFieldSelector = True
        Me.SimpleFilterBarBeringer.Size = New System.Drawing.Size(483, 95)
        Me.SimpleFilterBarBeringer.TabIndex = 3
        Me.SimpleFilterBarBeringer.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.TableLayoutPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 146)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(970, 460)
        Me.PanelMain.TabIndex = 21
        '
        'frmRingausgabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 644)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.KryptonRibbon)
        Me.Controls.Add(Me.FormFooter)
        Me.CustomCaptionArea = New System.Drawing.Rectangle(101, 0, 869, 26)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRingausgabe"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.PanelCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCenter.ResumeLayout(False)
        CType(Me.KryptonSeparator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeft.ResumeLayout(False)
        CType(Me.KryptonHeaderGroupZentrale.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroupZentrale.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroupZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroupZentrale.ResumeLayout(False)
        CType(Me.GridGroupingZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanelLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelLeft.ResumeLayout(False)
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRight.ResumeLayout(False)
        CType(Me.KryptonHeaderGroupBeringer.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroupBeringer.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroupBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroupBeringer.ResumeLayout(False)
        CType(Me.GridGroupingBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
