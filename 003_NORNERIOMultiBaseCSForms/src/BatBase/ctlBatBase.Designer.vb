Namespace BatBase
Partial Class ctlBatBase
    Inherits System.Windows.Forms.UserControl

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBatBase))
        Me.StatusStrip_Grid = New System.Windows.Forms.StatusStrip()
        Me.lblStatusGrid = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupWiederfunde = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddWiederfund = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdDatenpflege = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdReloadList = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_SonstigeAngaben = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdHeaderSonstigesDummy = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.Eingabe()
        Me.lstAlteRingnummern = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.chkKarteGesendet = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblAlteRingnummern = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGeburtsdatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblGeburtsdatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_AllgemeineAngaben = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdShowInMapBeringung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowInMapFlugstrecke = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.PanelDatum = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtBeringungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.cmdBeringungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBeringungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtQuartier = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAlter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboGeschlecht = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtOrt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.Panel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_WeitereAngaben = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdHeaderWeiteresDummy = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtLange5Finger = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBiotop = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtZustand = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHabitat = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMasse = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUnterarmlaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.CtlBatBaseDetails = New NORNERIO.MultiBaseCS.Forms.BatBase.ctlBatBaseDetails()
        Me.StatusStrip_Grid.SuspendLayout()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.HeaderGroupWiederfunde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupWiederfunde.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupWiederfunde.Panel.SuspendLayout()
        Me.HeaderGroupWiederfunde.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Header_SonstigeAngaben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_SonstigeAngaben.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_SonstigeAngaben.Panel.SuspendLayout()
        Me.Header_SonstigeAngaben.SuspendLayout()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Header_AllgemeineAngaben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_AllgemeineAngaben.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_AllgemeineAngaben.Panel.SuspendLayout()
        Me.Header_AllgemeineAngaben.SuspendLayout()
        CType(Me.PanelDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatum.SuspendLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.Header_WeitereAngaben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_WeitereAngaben.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_WeitereAngaben.Panel.SuspendLayout()
        Me.Header_WeitereAngaben.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip_Grid
        '
        Me.StatusStrip_Grid.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip_Grid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatusGrid})
        Me.StatusStrip_Grid.Location = New System.Drawing.Point(0, 566)
        Me.StatusStrip_Grid.Name = "StatusStrip_Grid"
        Me.StatusStrip_Grid.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip_Grid.Size = New System.Drawing.Size(1080, 22)
        Me.StatusStrip_Grid.SizingGrip = False
        Me.StatusStrip_Grid.TabIndex = 6
        Me.StatusStrip_Grid.Text = "StatusStrip1"
        '
        'lblStatusGrid
        '
        Me.lblStatusGrid.Name = "lblStatusGrid"
        Me.lblStatusGrid.Size = New System.Drawing.Size(0, 17)
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.KryptonPanel2)
        Me.PanelMain.Controls.Add(Me.LayoutPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelMain.Size = New System.Drawing.Size(750, 566)
        Me.PanelMain.TabIndex = 19
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.HeaderGroupWiederfunde)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 290)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.Padding = New System.Windows.Forms.Padding(3, 5, 3, 6)
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel2.Size = New System.Drawing.Size(750, 276)
        Me.KryptonPanel2.TabIndex = 5
        '
        'HeaderGroupWiederfunde
        '
        Me.HeaderGroupWiederfunde.AllowButtonSpecToolTips = True
        Me.HeaderGroupWiederfunde.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddWiederfund, Me.cmdDatenpflege, Me.cmdColumnSelector, Me.cmdReloadList})
        Me.HeaderGroupWiederfunde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupWiederfunde.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupWiederfunde.HeaderVisibleSecondary = False
        Me.HeaderGroupWiederfunde.Location = New System.Drawing.Point(3, 5)
        Me.HeaderGroupWiederfunde.Name = "HeaderGroupWiederfunde"
        '
        'HeaderGroupWiederfunde.Panel
        '
        Me.HeaderGroupWiederfunde.Panel.Controls.Add(Me.GridGroupingControl)
        Me.HeaderGroupWiederfunde.Size = New System.Drawing.Size(744, 265)
        Me.HeaderGroupWiederfunde.TabIndex = 3
        Me.HeaderGroupWiederfunde.ValuesPrimary.Heading = "Wiederfunde zu dieser Ringnummer"
        Me.HeaderGroupWiederfunde.ValuesPrimary.Image = Nothing
        '
        'cmdAddWiederfund
        '
        Me.cmdAddWiederfund.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdAddWiederfund.ToolTipTitle = "Neuen Wiederfund erfassen"
        Me.cmdAddWiederfund.UniqueName = "0E02369B91864CE136A03C4FAC246FE8"
        '
        'cmdDatenpflege
        '
        Me.cmdDatenpflege.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdDatenpflege.ToolTipTitle = "Datenpflege für diese Ringnummer"
        Me.cmdDatenpflege.UniqueName = "66A5ED08C6F24B4F26A719D37ABD427C"
        '
        'cmdColumnSelector
        '
        Me.cmdColumnSelector.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdColumnSelector.ToolTipTitle = "Spaltenkonfiguration"
        Me.cmdColumnSelector.UniqueName = "DC9751619136421DA09E667EB1B14A2E"
        '
        'cmdReloadList
        '
        Me.cmdReloadList.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdReloadList.ToolTipTitle = "Liste neu laden"
        Me.cmdReloadList.UniqueName = "9E0EA995EBD7429CDBBCBE8D6F7F9D19"
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        ' set aside: GridGroupingEx.eFilterBarModus has no MultiColumnFilterBar: Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.MultiColumnFilterBar
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.GridGroupingControl.Size = New System.Drawing.Size(742, 238)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 6
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.968"
        '
        'LayoutPanel
        '
        Me.LayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.LayoutPanel.ColumnCount = 3
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 172.0!))
        Me.LayoutPanel.Controls.Add(Me.Panel2, 2, 0)
        Me.LayoutPanel.Controls.Add(Me.Panel1, 0, 0)
        Me.LayoutPanel.Controls.Add(Me.Panel3, 1, 0)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanel.Name = "LayoutPanel"
        Me.LayoutPanel.RowCount = 1
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 290.0!))
        Me.LayoutPanel.Size = New System.Drawing.Size(750, 290)
        Me.LayoutPanel.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Header_SonstigeAngaben)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(581, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel2.Size = New System.Drawing.Size(166, 284)
        Me.Panel2.TabIndex = 8
        '
        'Header_SonstigeAngaben
        '
        Me.Header_SonstigeAngaben.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdHeaderSonstigesDummy})
        Me.Header_SonstigeAngaben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_SonstigeAngaben.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_SonstigeAngaben.HeaderVisibleSecondary = False
        Me.Header_SonstigeAngaben.Location = New System.Drawing.Point(0, 0)
        Me.Header_SonstigeAngaben.Name = "Header_SonstigeAngaben"
        '
        'Header_SonstigeAngaben.Panel
        '
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.txtArtWissenschaftlich)
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.txtArtDeutsch)
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.lstAlteRingnummern)
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.chkKarteGesendet)
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.lblAlteRingnummern)
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.txtGeburtsdatum)
        Me.Header_SonstigeAngaben.Panel.Controls.Add(Me.lblGeburtsdatum)
        Me.Header_SonstigeAngaben.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_SonstigeAngaben.Size = New System.Drawing.Size(166, 284)
        Me.Header_SonstigeAngaben.TabIndex = 7
        Me.Header_SonstigeAngaben.ValuesPrimary.Heading = "Sonstige Angaben"
        Me.Header_SonstigeAngaben.ValuesPrimary.Image = Nothing
        '
        'cmdHeaderSonstigesDummy
        '
        Me.cmdHeaderSonstigesDummy.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdHeaderSonstigesDummy.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdHeaderSonstigesDummy.UniqueName = "F6C75910EDFE429BCBAF1D419042035C"
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AllowedChars = ""
        Me.txtArtWissenschaftlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtWissenschaftlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtWissenschaftlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtWissenschaftlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtWissenschaftlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtWissenschaftlich.ButtonImageUser = Nothing
        Me.txtArtWissenschaftlich.ButtonTabStop = False
        Me.txtArtWissenschaftlich.ButtonToolTip = ""
        Me.txtArtWissenschaftlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtWissenschaftlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtArtWissenschaftlich.ContextMenuInt = Nothing
        Me.txtArtWissenschaftlich.DisplayMember = ""
        Me.txtArtWissenschaftlich.DisplayText = ""
        Me.txtArtWissenschaftlich.DropDownWidth = 80
        Me.txtArtWissenschaftlich.EingabeToolTip = ""
        Me.txtArtWissenschaftlich.Einheit = "Label1"
        Me.txtArtWissenschaftlich.EinheitWidth = 30
        Me.txtArtWissenschaftlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtWissenschaftlich.FileDialog_FilterIndex = 1
        Me.txtArtWissenschaftlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtWissenschaftlich.FileDialog_ShowNewFolderButton = True
        Me.txtArtWissenschaftlich.ForeColor = System.Drawing.Color.Coral
        Me.txtArtWissenschaftlich.IsButtonEnabled = True
        Me.txtArtWissenschaftlich.IsButtonVisible = False
        Me.txtArtWissenschaftlich.IsCheckForDistinctValues = True
        Me.txtArtWissenschaftlich.IsCheckForListItems = False
        Me.txtArtWissenschaftlich.IsDisableEvents = False
        Me.txtArtWissenschaftlich.IsEinheitVisible = False
        Me.txtArtWissenschaftlich.IsLabelBold = False
        Me.txtArtWissenschaftlich.IsLabelVisible = False
        Me.txtArtWissenschaftlich.IsMultiLine = False
        Me.txtArtWissenschaftlich.IsReadOnly = True
        Me.txtArtWissenschaftlich.IsShowActiveBackColor = False
        Me.txtArtWissenschaftlich.IsShowReadOnlyBackColor = True
        Me.txtArtWissenschaftlich.IsSorted = True
        Me.txtArtWissenschaftlich.IsUseAdjustWidthComboBox = True
        Me.txtArtWissenschaftlich.Label = "Unterarmlänge (mm)"
        Me.txtArtWissenschaftlich.LabelWidth = 130
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(11, 39)
        Me.txtArtWissenschaftlich.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArtWissenschaftlich.MaxLength = 0
        Me.txtArtWissenschaftlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.OLEDBConnection = Nothing
        Me.txtArtWissenschaftlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.SelectSQL = ""
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(142, 21)
        Me.txtArtWissenschaftlich.TabIndex = 1
        Me.txtArtWissenschaftlich.TabStop = False
        Me.txtArtWissenschaftlich.TagExt = Nothing
        Me.txtArtWissenschaftlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtWissenschaftlich.TextBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextBorderColor = Nothing
        Me.txtArtWissenschaftlich.TextColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtWissenschaftlich.Value = ""
        Me.txtArtWissenschaftlich.ValueMember = ""
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AllowedChars = ""
        Me.txtArtDeutsch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtDeutsch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtDeutsch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtDeutsch.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtDeutsch.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtDeutsch.ButtonImageUser = Nothing
        Me.txtArtDeutsch.ButtonTabStop = False
        Me.txtArtDeutsch.ButtonToolTip = ""
        Me.txtArtDeutsch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtDeutsch.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtArtDeutsch.ContextMenuInt = Nothing
        Me.txtArtDeutsch.DisplayMember = ""
        Me.txtArtDeutsch.DisplayText = ""
        Me.txtArtDeutsch.DropDownWidth = 80
        Me.txtArtDeutsch.EingabeToolTip = ""
        Me.txtArtDeutsch.Einheit = "Label1"
        Me.txtArtDeutsch.EinheitWidth = 30
        Me.txtArtDeutsch.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtDeutsch.FileDialog_FilterIndex = 1
        Me.txtArtDeutsch.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtDeutsch.FileDialog_ShowNewFolderButton = True
        Me.txtArtDeutsch.ForeColor = System.Drawing.Color.Coral
        Me.txtArtDeutsch.IsButtonEnabled = True
        Me.txtArtDeutsch.IsButtonVisible = False
        Me.txtArtDeutsch.IsCheckForDistinctValues = True
        Me.txtArtDeutsch.IsCheckForListItems = False
        Me.txtArtDeutsch.IsDisableEvents = False
        Me.txtArtDeutsch.IsEinheitVisible = False
        Me.txtArtDeutsch.IsLabelBold = False
        Me.txtArtDeutsch.IsLabelVisible = False
        Me.txtArtDeutsch.IsMultiLine = False
        Me.txtArtDeutsch.IsReadOnly = True
        Me.txtArtDeutsch.IsShowActiveBackColor = False
        Me.txtArtDeutsch.IsShowReadOnlyBackColor = True
        Me.txtArtDeutsch.IsSorted = True
        Me.txtArtDeutsch.IsUseAdjustWidthComboBox = True
        Me.txtArtDeutsch.Label = "Unterarmlänge (mm)"
        Me.txtArtDeutsch.LabelWidth = 130
        Me.txtArtDeutsch.Location = New System.Drawing.Point(11, 12)
        Me.txtArtDeutsch.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArtDeutsch.MaxLength = 0
        Me.txtArtDeutsch.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.OLEDBConnection = Nothing
        Me.txtArtDeutsch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.SelectSQL = ""
        Me.txtArtDeutsch.Size = New System.Drawing.Size(142, 21)
        Me.txtArtDeutsch.TabIndex = 0
        Me.txtArtDeutsch.TabStop = False
        Me.txtArtDeutsch.TagExt = Nothing
        Me.txtArtDeutsch.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtDeutsch.TextBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextBorderColor = Nothing
        Me.txtArtDeutsch.TextColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtDeutsch.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtDeutsch.Value = ""
        Me.txtArtDeutsch.ValueMember = ""
        '
        'lstAlteRingnummern
        '
        Me.lstAlteRingnummern.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAlteRingnummern.Location = New System.Drawing.Point(11, 170)
        Me.lstAlteRingnummern.Margin = New System.Windows.Forms.Padding(2)
        Me.lstAlteRingnummern.Name = "lstAlteRingnummern"
        Me.lstAlteRingnummern.Size = New System.Drawing.Size(142, 76)
        Me.lstAlteRingnummern.TabIndex = 6
        Me.lstAlteRingnummern.TabStop = False
        '
        'chkKarteGesendet
        '
        Me.chkKarteGesendet.Location = New System.Drawing.Point(cID_Modul, 121)
        Me.chkKarteGesendet.Name = "chkKarteGesendet"
        Me.chkKarteGesendet.Size = New System.Drawing.Size(106, 20)
        Me.chkKarteGesendet.TabIndex = 4
        Me.chkKarteGesendet.Values.Text = "Karte gesendet"
        '
        'lblAlteRingnummern
        '
        Me.lblAlteRingnummern.Location = New System.Drawing.Point(cID_Modul, 146)
        Me.lblAlteRingnummern.Name = "lblAlteRingnummern"
        Me.lblAlteRingnummern.Size = New System.Drawing.Size(113, 20)
        Me.lblAlteRingnummern.TabIndex = 5
        Me.lblAlteRingnummern.Values.Text = "Alte Ringnummern"
        '
        'txtGeburtsdatum
        '
        Me.txtGeburtsdatum.AllowedChars = "0123456789,."
        Me.txtGeburtsdatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeburtsdatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeburtsdatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeburtsdatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeburtsdatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeburtsdatum.ButtonImageUser = Nothing
        Me.txtGeburtsdatum.ButtonTabStop = False
        Me.txtGeburtsdatum.ButtonToolTip = ""
        Me.txtGeburtsdatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeburtsdatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeburtsdatum.ContextMenuInt = Nothing
        Me.txtGeburtsdatum.DisplayMember = ""
        Me.txtGeburtsdatum.DisplayText = ""
        Me.txtGeburtsdatum.DropDownWidth = 80
        Me.txtGeburtsdatum.EingabeToolTip = ""
        Me.txtGeburtsdatum.Einheit = "Label1"
        Me.txtGeburtsdatum.EinheitWidth = 30
        Me.txtGeburtsdatum.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeburtsdatum.FileDialog_FilterIndex = 1
        Me.txtGeburtsdatum.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeburtsdatum.FileDialog_ShowNewFolderButton = True
        Me.txtGeburtsdatum.ForeColor = System.Drawing.Color.Coral
        Me.txtGeburtsdatum.IsButtonEnabled = True
        Me.txtGeburtsdatum.IsButtonVisible = False
        Me.txtGeburtsdatum.IsCheckForDistinctValues = True
        Me.txtGeburtsdatum.IsCheckForListItems = False
        Me.txtGeburtsdatum.IsDisableEvents = False
        Me.txtGeburtsdatum.IsEinheitVisible = False
        Me.txtGeburtsdatum.IsLabelBold = False
        Me.txtGeburtsdatum.IsLabelVisible = False
        Me.txtGeburtsdatum.IsMultiLine = False
        Me.txtGeburtsdatum.IsReadOnly = True
        Me.txtGeburtsdatum.IsShowActiveBackColor = False
        Me.txtGeburtsdatum.IsShowReadOnlyBackColor = True
        Me.txtGeburtsdatum.IsSorted = True
        Me.txtGeburtsdatum.IsUseAdjustWidthComboBox = True
        Me.txtGeburtsdatum.Label = "Unterarmlänge (mm)"
        Me.txtGeburtsdatum.LabelWidth = 130
        Me.txtGeburtsdatum.Location = New System.Drawing.Point(11, 95)
        Me.txtGeburtsdatum.Margin = New System.Windows.Forms.Padding(2)
        Me.txtGeburtsdatum.MaxLength = 0
        Me.txtGeburtsdatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeburtsdatum.Name = "txtGeburtsdatum"
        Me.txtGeburtsdatum.OLEDBConnection = Nothing
        Me.txtGeburtsdatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeburtsdatum.SelectOnFocus = True
        Me.txtGeburtsdatum.SelectSQL = ""
        Me.txtGeburtsdatum.Size = New System.Drawing.Size(142, 21)
        Me.txtGeburtsdatum.TabIndex = 3
        Me.txtGeburtsdatum.TabStop = False
        Me.txtGeburtsdatum.TagExt = Nothing
        Me.txtGeburtsdatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeburtsdatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeburtsdatum.TextBackColor = System.Drawing.Color.White
        Me.txtGeburtsdatum.TextBorderColor = Nothing
        Me.txtGeburtsdatum.TextColor = System.Drawing.Color.Black
        Me.txtGeburtsdatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeburtsdatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeburtsdatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeburtsdatum.Value = ""
        Me.txtGeburtsdatum.ValueMember = ""
        '
        'lblGeburtsdatum
        '
        Me.lblGeburtsdatum.Location = New System.Drawing.Point(11, 68)
        Me.lblGeburtsdatum.Name = "lblGeburtsdatum"
        Me.lblGeburtsdatum.Size = New System.Drawing.Size(130, 20)
        Me.lblGeburtsdatum.TabIndex = 2
        Me.lblGeburtsdatum.Values.Text = "fiktives Geburtsdatum"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Header_AllgemeineAngaben)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel1.Size = New System.Drawing.Size(283, 284)
        Me.Panel1.TabIndex = 9
        '
        'Header_AllgemeineAngaben
        '
        Me.Header_AllgemeineAngaben.AllowButtonSpecToolTips = True
        Me.Header_AllgemeineAngaben.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdShowInMapBeringung, Me.cmdShowInMapFlugstrecke})
        Me.Header_AllgemeineAngaben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_AllgemeineAngaben.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_AllgemeineAngaben.HeaderVisibleSecondary = False
        Me.Header_AllgemeineAngaben.Location = New System.Drawing.Point(0, 0)
        Me.Header_AllgemeineAngaben.Name = "Header_AllgemeineAngaben"
        '
        'Header_AllgemeineAngaben.Panel
        '
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.PanelDatum)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.cmdBeringungsdatum)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtRingnummer)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtReproduktion)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.lblBeringungsdatum)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtQuartier)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtAlter)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.cboGeschlecht)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtArt)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtOrt)
        Me.Header_AllgemeineAngaben.Panel.Controls.Add(Me.txtBeringer)
        Me.Header_AllgemeineAngaben.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_AllgemeineAngaben.Size = New System.Drawing.Size(283, 284)
        Me.Header_AllgemeineAngaben.TabIndex = 11
        Me.Header_AllgemeineAngaben.ValuesPrimary.Heading = "Allgemeine Angaben"
        Me.Header_AllgemeineAngaben.ValuesPrimary.Image = Nothing
        '
        'cmdShowInMapBeringung
        '
        Me.cmdShowInMapBeringung.ToolTipTitle = "Beringungsort in Karte anzeigen"
        Me.cmdShowInMapBeringung.UniqueName = "FA668F5606354650A0B7A3152D4E01DC"
        '
        'cmdShowInMapFlugstrecke
        '
        Me.cmdShowInMapFlugstrecke.ToolTipTitle = "Flugstrecke in Karte anzeigen"
        Me.cmdShowInMapFlugstrecke.UniqueName = "ECCA57E03FBA4A4A7397C444CBDA6252"
        '
        'PanelDatum
        '
        Me.PanelDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDatum.Controls.Add(Me.txtBeringungsdatum)
        Me.PanelDatum.Location = New System.Drawing.Point(125, 91)
        Me.PanelDatum.Margin = New System.Windows.Forms.Padding(3, 3, 2, 3)
        Me.PanelDatum.Name = "PanelDatum"
        Me.PanelDatum.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDatum.Size = New System.Drawing.Size(109, 21)
        Me.PanelDatum.TabIndex = 3
        '
        'txtBeringungsdatum
        '
        Me.txtBeringungsdatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBeringungsdatum.Location = New System.Drawing.Point(0, 0)
        Me.txtBeringungsdatum.Mask = "00/00/0000"
        Me.txtBeringungsdatum.Name = "txtBeringungsdatum"
        Me.txtBeringungsdatum.Size = New System.Drawing.Size(109, 23)
        Me.txtBeringungsdatum.TabIndex = 1
        Me.txtBeringungsdatum.Text = "  .  ."
        '
        'cmdBeringungsdatum
        '
        Me.cmdBeringungsdatum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBeringungsdatum.Location = New System.Drawing.Point(239, 91)
        Me.cmdBeringungsdatum.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdBeringungsdatum.Name = "cmdBeringungsdatum"
        Me.cmdBeringungsdatum.Size = New System.Drawing.Size(30, 20)
        Me.cmdBeringungsdatum.TabIndex = 2
        Me.cmdBeringungsdatum.TabStop = False
        Me.cmdBeringungsdatum.Values.Text = ""
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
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
        Me.txtRingnummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtRingnummer.IsButtonVisible = True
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
        Me.txtRingnummer.LabelWidth = 114
        Me.txtRingnummer.Location = New System.Drawing.Point(11, 11)
        Me.txtRingnummer.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRingnummer.MaxLength = 0
        Me.txtRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.OLEDBConnection = Nothing
        Me.txtRingnummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.SelectSQL = ""
        Me.txtRingnummer.Size = New System.Drawing.Size(259, 21)
        Me.txtRingnummer.TabIndex = 0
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
        'txtReproduktion
        '
        Me.txtReproduktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReproduktion.ButtonTabStop = False
        Me.txtReproduktion.ButtonToolTip = ""
        Me.txtReproduktion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReproduktion.DataFilter = ""
        Me.txtReproduktion.DataTable = Nothing
        Me.txtReproduktion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtReproduktion.DisplayMember = ""
        Me.txtReproduktion.ExcludeSearchColumns = CType(resources.GetObject("txtReproduktion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.InfoText = ""
        Me.txtReproduktion.IsButtonEnabled = True
        Me.txtReproduktion.IsClosePopupIfNone = True
        Me.txtReproduktion.IsLabelBold = False
        Me.txtReproduktion.IsLabelVisible = True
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
        Me.txtReproduktion.Label = "Reproduktion"
        Me.txtReproduktion.LabelWidth = 114
        Me.txtReproduktion.ListTimerInterval = 200
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(11, 198)
        Me.txtReproduktion.Margin = New System.Windows.Forms.Padding(2)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Nothing
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(258, 24)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 8
        Me.txtReproduktion.TagExt = Nothing
        Me.txtReproduktion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBorderColor = Nothing
        Me.txtReproduktion.TextColor = System.Drawing.Color.Black
        Me.txtReproduktion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReproduktion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReproduktion.Ticks = CType(0, Long)
        Me.txtReproduktion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtReproduktion.Value = ""
        Me.txtReproduktion.ValueMember = ""
        Me.txtReproduktion.VisibleColumns = CType(resources.GetObject("txtReproduktion.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.WatermarkText = ""
        '
        'lblBeringungsdatum
        '
        Me.lblBeringungsdatum.Location = New System.Drawing.Point(12, 91)
        Me.lblBeringungsdatum.Margin = New System.Windows.Forms.Padding(2)
        Me.lblBeringungsdatum.Name = "lblBeringungsdatum"
        Me.lblBeringungsdatum.Size = New System.Drawing.Size(108, 20)
        Me.lblBeringungsdatum.TabIndex = 10
        Me.lblBeringungsdatum.Values.Text = "Beringungsdatum"
        '
        'txtQuartier
        '
        Me.txtQuartier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuartier.ButtonTabStop = False
        Me.txtQuartier.ButtonToolTip = ""
        Me.txtQuartier.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQuartier.DataFilter = ""
        Me.txtQuartier.DataTable = Nothing
        Me.txtQuartier.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQuartier.DisplayMember = ""
        Me.txtQuartier.ExcludeSearchColumns = CType(resources.GetObject("txtQuartier.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.InfoText = ""
        Me.txtQuartier.IsButtonEnabled = True
        Me.txtQuartier.IsClosePopupIfNone = True
        Me.txtQuartier.IsLabelBold = False
        Me.txtQuartier.IsLabelVisible = True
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
        Me.txtQuartier.Label = "Quartiertyp"
        Me.txtQuartier.LabelWidth = 114
        Me.txtQuartier.ListTimerInterval = 200
        Me.txtQuartier.ListToolTipsDelay = 1000
        Me.txtQuartier.ListToolTipsPositionDelta_X = 10
        Me.txtQuartier.ListToolTipsPositionDelta_Y = 24
        Me.txtQuartier.Location = New System.Drawing.Point(11, 226)
        Me.txtQuartier.Margin = New System.Windows.Forms.Padding(2)
        Me.txtQuartier.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQuartier.Name = "txtQuartier"
        Me.txtQuartier.OnlySearchColumns = CType(resources.GetObject("txtQuartier.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.OwnerForm = Nothing
        Me.txtQuartier.PopupMinimumWidth = 300
        Me.txtQuartier.SearchInText = True
        Me.txtQuartier.SearchInValueMember = True
        Me.txtQuartier.SearchOnlyDisplayMember = False
        Me.txtQuartier.SelectOnFocus = True
        Me.txtQuartier.Size = New System.Drawing.Size(258, 24)
        Me.txtQuartier.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuartier.SortedColumn = ""
        Me.txtQuartier.TabIndex = 9
        Me.txtQuartier.TagExt = Nothing
        Me.txtQuartier.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQuartier.TextBackColor = System.Drawing.Color.White
        Me.txtQuartier.TextBorderColor = Nothing
        Me.txtQuartier.TextColor = System.Drawing.Color.Black
        Me.txtQuartier.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQuartier.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQuartier.Ticks = CType(0, Long)
        Me.txtQuartier.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtQuartier.Value = ""
        Me.txtQuartier.ValueMember = ""
        Me.txtQuartier.VisibleColumns = CType(resources.GetObject("txtQuartier.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.WatermarkText = ""
        '
        'txtAlter
        '
        Me.txtAlter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlter.ButtonTabStop = False
        Me.txtAlter.ButtonToolTip = ""
        Me.txtAlter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlter.DataFilter = ""
        Me.txtAlter.DataTable = Nothing
        Me.txtAlter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAlter.DisplayMember = ""
        Me.txtAlter.ExcludeSearchColumns = CType(resources.GetObject("txtAlter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.InfoText = ""
        Me.txtAlter.IsButtonEnabled = True
        Me.txtAlter.IsClosePopupIfNone = True
        Me.txtAlter.IsLabelBold = False
        Me.txtAlter.IsLabelVisible = True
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
        Me.txtAlter.Label = "Alter"
        Me.txtAlter.LabelWidth = 114
        Me.txtAlter.ListTimerInterval = 200
        Me.txtAlter.ListToolTipsDelay = 1000
        Me.txtAlter.ListToolTipsPositionDelta_X = 10
        Me.txtAlter.ListToolTipsPositionDelta_Y = 24
        Me.txtAlter.Location = New System.Drawing.Point(11, 170)
        Me.txtAlter.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAlter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.OnlySearchColumns = CType(resources.GetObject("txtAlter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.OwnerForm = Nothing
        Me.txtAlter.PopupMinimumWidth = 300
        Me.txtAlter.SearchInText = True
        Me.txtAlter.SearchInValueMember = True
        Me.txtAlter.SearchOnlyDisplayMember = False
        Me.txtAlter.SelectOnFocus = True
        Me.txtAlter.Size = New System.Drawing.Size(258, 24)
        Me.txtAlter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAlter.SortedColumn = ""
        Me.txtAlter.TabIndex = 7
        Me.txtAlter.TagExt = Nothing
        Me.txtAlter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBorderColor = Nothing
        Me.txtAlter.TextColor = System.Drawing.Color.Black
        Me.txtAlter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAlter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAlter.Ticks = CType(0, Long)
        Me.txtAlter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtAlter.Value = ""
        Me.txtAlter.ValueMember = ""
        Me.txtAlter.VisibleColumns = CType(resources.GetObject("txtAlter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.WatermarkText = ""
        '
        'cboGeschlecht
        '
        Me.cboGeschlecht.AllowedChars = ""
        Me.cboGeschlecht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGeschlecht.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboGeschlecht.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboGeschlecht.BackGroundColor = System.Drawing.Color.Empty
        Me.cboGeschlecht.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboGeschlecht.ButtonImageUser = Nothing
        Me.cboGeschlecht.ButtonTabStop = False
        Me.cboGeschlecht.ButtonToolTip = ""
        Me.cboGeschlecht.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGeschlecht.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboGeschlecht.ContextMenuInt = Nothing
        Me.cboGeschlecht.DisplayMember = ""
        Me.cboGeschlecht.DisplayText = ""
        Me.cboGeschlecht.DropDownWidth = 80
        Me.cboGeschlecht.EingabeToolTip = ""
        Me.cboGeschlecht.Einheit = "Label1"
        Me.cboGeschlecht.EinheitWidth = 30
        Me.cboGeschlecht.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboGeschlecht.FileDialog_FilterIndex = 1
        Me.cboGeschlecht.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboGeschlecht.FileDialog_ShowNewFolderButton = True
        Me.cboGeschlecht.ForeColor = System.Drawing.Color.Coral
        Me.cboGeschlecht.IsButtonEnabled = True
        Me.cboGeschlecht.IsButtonVisible = False
        Me.cboGeschlecht.IsCheckForDistinctValues = True
        Me.cboGeschlecht.IsCheckForListItems = False
        Me.cboGeschlecht.IsDisableEvents = False
        Me.cboGeschlecht.IsEinheitVisible = False
        Me.cboGeschlecht.IsLabelBold = False
        Me.cboGeschlecht.IsLabelVisible = True
        Me.cboGeschlecht.IsMultiLine = False
        Me.cboGeschlecht.IsReadOnly = False
        Me.cboGeschlecht.IsShowActiveBackColor = False
        Me.cboGeschlecht.IsShowReadOnlyBackColor = True
        Me.cboGeschlecht.IsSorted = True
        Me.cboGeschlecht.IsUseAdjustWidthComboBox = True
        Me.cboGeschlecht.Label = "Geschlecht"
        Me.cboGeschlecht.LabelWidth = 114
        Me.cboGeschlecht.Location = New System.Drawing.Point(11, 144)
        Me.cboGeschlecht.Margin = New System.Windows.Forms.Padding(2)
        Me.cboGeschlecht.MaxLength = 0
        Me.cboGeschlecht.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboGeschlecht.Name = "cboGeschlecht"
        Me.cboGeschlecht.OLEDBConnection = Nothing
        Me.cboGeschlecht.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboGeschlecht.SelectOnFocus = True
        Me.cboGeschlecht.SelectSQL = ""
        Me.cboGeschlecht.Size = New System.Drawing.Size(258, 21)
        Me.cboGeschlecht.TabIndex = 6
        Me.cboGeschlecht.TagExt = Nothing
        Me.cboGeschlecht.TextActiveBackColor = System.Drawing.Color.White
        Me.cboGeschlecht.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboGeschlecht.TextBackColor = System.Drawing.Color.White
        Me.cboGeschlecht.TextBorderColor = Nothing
        Me.cboGeschlecht.TextColor = System.Drawing.Color.Black
        Me.cboGeschlecht.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboGeschlecht.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboGeschlecht.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboGeschlecht.Value = ""
        Me.cboGeschlecht.ValueMember = ""
        '
        'txtArt
        '
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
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
        Me.txtArt.Label = "Fledermausart"
        Me.txtArt.LabelWidth = 114
        Me.txtArt.ListTimerInterval = 200
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(11, 117)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(259, 24)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 5
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'txtOrt
        '
        Me.txtOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrt.ButtonTabStop = False
        Me.txtOrt.ButtonToolTip = ""
        Me.txtOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrt.DataFilter = ""
        Me.txtOrt.DataTable = Nothing
        Me.txtOrt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtOrt.DisplayMember = ""
        Me.txtOrt.ExcludeSearchColumns = CType(resources.GetObject("txtOrt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrt.InfoText = ""
        Me.txtOrt.IsButtonEnabled = True
        Me.txtOrt.IsClosePopupIfNone = True
        Me.txtOrt.IsLabelBold = False
        Me.txtOrt.IsLabelVisible = True
        Me.txtOrt.IsOpenPopupIfNone = True
        Me.txtOrt.IsReadOnly = False
        Me.txtOrt.IsResetTextOnValidate = True
        Me.txtOrt.IsShowActiveBackColor = False
        Me.txtOrt.IsShowAllIfNone = True
        Me.txtOrt.IsShowAllIfOnlyOneLeft = False
        Me.txtOrt.IsShowInfoTextTooltip = False
        Me.txtOrt.IsShowListToolTips = True
        Me.txtOrt.IsShowReadOnlyBackColor = True
        Me.txtOrt.IsSorted = True
        Me.txtOrt.Label = "Beringungsort"
        Me.txtOrt.LabelWidth = 114
        Me.txtOrt.ListTimerInterval = 200
        Me.txtOrt.ListToolTipsDelay = 1000
        Me.txtOrt.ListToolTipsPositionDelta_X = 10
        Me.txtOrt.ListToolTipsPositionDelta_Y = 24
        Me.txtOrt.Location = New System.Drawing.Point(11, 64)
        Me.txtOrt.Margin = New System.Windows.Forms.Padding(2)
        Me.txtOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.OnlySearchColumns = CType(resources.GetObject("txtOrt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrt.OwnerForm = Nothing
        Me.txtOrt.PopupMinimumWidth = 300
        Me.txtOrt.SearchInText = True
        Me.txtOrt.SearchInValueMember = True
        Me.txtOrt.SearchOnlyDisplayMember = False
        Me.txtOrt.SelectOnFocus = True
        Me.txtOrt.Size = New System.Drawing.Size(259, 24)
        Me.txtOrt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtOrt.SortedColumn = ""
        Me.txtOrt.TabIndex = 2
        Me.txtOrt.TagExt = Nothing
        Me.txtOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrt.TextBackColor = System.Drawing.Color.White
        Me.txtOrt.TextBorderColor = Nothing
        Me.txtOrt.TextColor = System.Drawing.Color.Black
        Me.txtOrt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOrt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrt.Ticks = CType(0, Long)
        Me.txtOrt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtOrt.Value = ""
        Me.txtOrt.ValueMember = ""
        Me.txtOrt.VisibleColumns = CType(resources.GetObject("txtOrt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrt.WatermarkText = ""
        '
        'txtBeringer
        '
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = ""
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
        Me.txtBeringer.LabelWidth = 114
        Me.txtBeringer.ListTimerInterval = 200
        Me.txtBeringer.ListToolTipsDelay = 1000
        Me.txtBeringer.ListToolTipsPositionDelta_X = 10
        Me.txtBeringer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringer.Location = New System.Drawing.Point(11, 36)
        Me.txtBeringer.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.OnlySearchColumns = CType(resources.GetObject("txtBeringer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.OwnerForm = Nothing
        Me.txtBeringer.PopupMinimumWidth = 300
        Me.txtBeringer.SearchInText = True
        Me.txtBeringer.SearchInValueMember = True
        Me.txtBeringer.SearchOnlyDisplayMember = False
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.Size = New System.Drawing.Size(259, 24)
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
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBeringer.Value = ""
        Me.txtBeringer.ValueMember = ""
        Me.txtBeringer.VisibleColumns = CType(resources.GetObject("txtBeringer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.WatermarkText = ""
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Header_WeitereAngaben)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(292, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.Panel3.Size = New System.Drawing.Size(283, 284)
        Me.Panel3.TabIndex = 10
        '
        'Header_WeitereAngaben
        '
        Me.Header_WeitereAngaben.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdHeaderWeiteresDummy})
        Me.Header_WeitereAngaben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_WeitereAngaben.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_WeitereAngaben.HeaderVisibleSecondary = False
        Me.Header_WeitereAngaben.Location = New System.Drawing.Point(0, 0)
        Me.Header_WeitereAngaben.Name = "Header_WeitereAngaben"
        '
        'Header_WeitereAngaben.Panel
        '
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtLange5Finger)
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtBiotop)
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtZustand)
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtHabitat)
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtBemerkung)
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtMasse)
        Me.Header_WeitereAngaben.Panel.Controls.Add(Me.txtUnterarmlaenge)
        Me.Header_WeitereAngaben.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_WeitereAngaben.Size = New System.Drawing.Size(283, 284)
        Me.Header_WeitereAngaben.TabIndex = 6
        Me.Header_WeitereAngaben.ValuesPrimary.Heading = "weitere Angaben"
        Me.Header_WeitereAngaben.ValuesPrimary.Image = Nothing
        '
        'cmdHeaderWeiteresDummy
        '
        Me.cmdHeaderWeiteresDummy.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.cmdHeaderWeiteresDummy.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.cmdHeaderWeiteresDummy.UniqueName = "55AFB2FABF00446564848DAC706CF854"
        '
        'txtLange5Finger
        '
        Me.txtLange5Finger.AllowedChars = "0123456789,."
        Me.txtLange5Finger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLange5Finger.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLange5Finger.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLange5Finger.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLange5Finger.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLange5Finger.ButtonImageUser = Nothing
        Me.txtLange5Finger.ButtonTabStop = False
        Me.txtLange5Finger.ButtonToolTip = ""
        Me.txtLange5Finger.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLange5Finger.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtLange5Finger.ContextMenuInt = Nothing
        Me.txtLange5Finger.DisplayMember = ""
        Me.txtLange5Finger.DisplayText = ""
        Me.txtLange5Finger.DropDownWidth = 80
        Me.txtLange5Finger.EingabeToolTip = ""
        Me.txtLange5Finger.Einheit = "mm"
        Me.txtLange5Finger.EinheitWidth = 30
        Me.txtLange5Finger.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLange5Finger.FileDialog_FilterIndex = 1
        Me.txtLange5Finger.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLange5Finger.FileDialog_ShowNewFolderButton = True
        Me.txtLange5Finger.ForeColor = System.Drawing.Color.Coral
        Me.txtLange5Finger.IsButtonEnabled = True
        Me.txtLange5Finger.IsButtonVisible = False
        Me.txtLange5Finger.IsCheckForDistinctValues = True
        Me.txtLange5Finger.IsCheckForListItems = False
        Me.txtLange5Finger.IsDisableEvents = False
        Me.txtLange5Finger.IsEinheitVisible = True
        Me.txtLange5Finger.IsLabelBold = False
        Me.txtLange5Finger.IsLabelVisible = True
        Me.txtLange5Finger.IsMultiLine = False
        Me.txtLange5Finger.IsReadOnly = False
        Me.txtLange5Finger.IsShowActiveBackColor = False
        Me.txtLange5Finger.IsShowReadOnlyBackColor = True
        Me.txtLange5Finger.IsSorted = True
        Me.txtLange5Finger.IsUseAdjustWidthComboBox = True
        Me.txtLange5Finger.Label = "Länge 5. Finger"
        Me.txtLange5Finger.LabelWidth = 114
        Me.txtLange5Finger.Location = New System.Drawing.Point(10, 145)
        Me.txtLange5Finger.Margin = New System.Windows.Forms.Padding(2)
        Me.txtLange5Finger.MaxLength = 0
        Me.txtLange5Finger.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLange5Finger.Name = "txtLange5Finger"
        Me.txtLange5Finger.OLEDBConnection = Nothing
        Me.txtLange5Finger.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLange5Finger.SelectOnFocus = True
        Me.txtLange5Finger.SelectSQL = ""
        Me.txtLange5Finger.Size = New System.Drawing.Size(259, 21)
        Me.txtLange5Finger.TabIndex = 5
        Me.txtLange5Finger.TagExt = Nothing
        Me.txtLange5Finger.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLange5Finger.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLange5Finger.TextBackColor = System.Drawing.Color.White
        Me.txtLange5Finger.TextBorderColor = Nothing
        Me.txtLange5Finger.TextColor = System.Drawing.Color.Black
        Me.txtLange5Finger.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLange5Finger.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLange5Finger.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLange5Finger.Value = ""
        Me.txtLange5Finger.ValueMember = ""
        '
        'txtBiotop
        '
        Me.txtBiotop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBiotop.ButtonTabStop = False
        Me.txtBiotop.ButtonToolTip = ""
        Me.txtBiotop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBiotop.DataFilter = ""
        Me.txtBiotop.DataTable = Nothing
        Me.txtBiotop.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBiotop.DisplayMember = ""
        Me.txtBiotop.ExcludeSearchColumns = CType(resources.GetObject("txtBiotop.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.InfoText = ""
        Me.txtBiotop.IsButtonEnabled = True
        Me.txtBiotop.IsClosePopupIfNone = True
        Me.txtBiotop.IsLabelBold = False
        Me.txtBiotop.IsLabelVisible = True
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
        Me.txtBiotop.LabelWidth = 114
        Me.txtBiotop.ListTimerInterval = 200
        Me.txtBiotop.ListToolTipsDelay = 1000
        Me.txtBiotop.ListToolTipsPositionDelta_X = 10
        Me.txtBiotop.ListToolTipsPositionDelta_Y = 24
        Me.txtBiotop.Location = New System.Drawing.Point(10, 39)
        Me.txtBiotop.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBiotop.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.OnlySearchColumns = CType(resources.GetObject("txtBiotop.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.OwnerForm = Nothing
        Me.txtBiotop.PopupMinimumWidth = 300
        Me.txtBiotop.SearchInText = True
        Me.txtBiotop.SearchInValueMember = True
        Me.txtBiotop.SearchOnlyDisplayMember = False
        Me.txtBiotop.SelectOnFocus = True
        Me.txtBiotop.Size = New System.Drawing.Size(259, 24)
        Me.txtBiotop.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBiotop.SortedColumn = ""
        Me.txtBiotop.TabIndex = 1
        Me.txtBiotop.TagExt = Nothing
        Me.txtBiotop.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBiotop.TextBackColor = System.Drawing.Color.White
        Me.txtBiotop.TextBorderColor = Nothing
        Me.txtBiotop.TextColor = System.Drawing.Color.Black
        Me.txtBiotop.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBiotop.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBiotop.Ticks = CType(0, Long)
        Me.txtBiotop.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBiotop.Value = ""
        Me.txtBiotop.ValueMember = ""
        Me.txtBiotop.VisibleColumns = CType(resources.GetObject("txtBiotop.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.WatermarkText = ""
        '
        'txtZustand
        '
        Me.txtZustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZustand.ButtonTabStop = False
        Me.txtZustand.ButtonToolTip = ""
        Me.txtZustand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZustand.DataFilter = ""
        Me.txtZustand.DataTable = Nothing
        Me.txtZustand.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtZustand.DisplayMember = ""
        Me.txtZustand.ExcludeSearchColumns = CType(resources.GetObject("txtZustand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZustand.InfoText = ""
        Me.txtZustand.IsButtonEnabled = True
        Me.txtZustand.IsClosePopupIfNone = True
        Me.txtZustand.IsLabelBold = False
        Me.txtZustand.IsLabelVisible = True
        Me.txtZustand.IsOpenPopupIfNone = True
        Me.txtZustand.IsReadOnly = False
        Me.txtZustand.IsResetTextOnValidate = True
        Me.txtZustand.IsShowActiveBackColor = False
        Me.txtZustand.IsShowAllIfNone = True
        Me.txtZustand.IsShowAllIfOnlyOneLeft = False
        Me.txtZustand.IsShowInfoTextTooltip = False
        Me.txtZustand.IsShowListToolTips = True
        Me.txtZustand.IsShowReadOnlyBackColor = True
        Me.txtZustand.IsSorted = True
        Me.txtZustand.Label = "Zustand"
        Me.txtZustand.LabelWidth = 114
        Me.txtZustand.ListTimerInterval = 200
        Me.txtZustand.ListToolTipsDelay = 1000
        Me.txtZustand.ListToolTipsPositionDelta_X = 10
        Me.txtZustand.ListToolTipsPositionDelta_Y = 24
        Me.txtZustand.Location = New System.Drawing.Point(10, 67)
        Me.txtZustand.Margin = New System.Windows.Forms.Padding(2)
        Me.txtZustand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZustand.Name = "txtZustand"
        Me.txtZustand.OnlySearchColumns = CType(resources.GetObject("txtZustand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZustand.OwnerForm = Nothing
        Me.txtZustand.PopupMinimumWidth = 300
        Me.txtZustand.SearchInText = True
        Me.txtZustand.SearchInValueMember = True
        Me.txtZustand.SearchOnlyDisplayMember = False
        Me.txtZustand.SelectOnFocus = True
        Me.txtZustand.Size = New System.Drawing.Size(259, 24)
        Me.txtZustand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZustand.SortedColumn = ""
        Me.txtZustand.TabIndex = 2
        Me.txtZustand.TagExt = Nothing
        Me.txtZustand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZustand.TextBackColor = System.Drawing.Color.White
        Me.txtZustand.TextBorderColor = Nothing
        Me.txtZustand.TextColor = System.Drawing.Color.Black
        Me.txtZustand.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtZustand.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtZustand.Ticks = CType(0, Long)
        Me.txtZustand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtZustand.Value = ""
        Me.txtZustand.ValueMember = ""
        Me.txtZustand.VisibleColumns = CType(resources.GetObject("txtZustand.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtZustand.WatermarkText = ""
        '
        'txtHabitat
        '
        Me.txtHabitat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHabitat.ButtonTabStop = False
        Me.txtHabitat.ButtonToolTip = ""
        Me.txtHabitat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHabitat.DataFilter = ""
        Me.txtHabitat.DataTable = Nothing
        Me.txtHabitat.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtHabitat.DisplayMember = ""
        Me.txtHabitat.ExcludeSearchColumns = CType(resources.GetObject("txtHabitat.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHabitat.InfoText = ""
        Me.txtHabitat.IsButtonEnabled = True
        Me.txtHabitat.IsClosePopupIfNone = True
        Me.txtHabitat.IsLabelBold = False
        Me.txtHabitat.IsLabelVisible = True
        Me.txtHabitat.IsOpenPopupIfNone = True
        Me.txtHabitat.IsReadOnly = False
        Me.txtHabitat.IsResetTextOnValidate = True
        Me.txtHabitat.IsShowActiveBackColor = False
        Me.txtHabitat.IsShowAllIfNone = True
        Me.txtHabitat.IsShowAllIfOnlyOneLeft = False
        Me.txtHabitat.IsShowInfoTextTooltip = False
        Me.txtHabitat.IsShowListToolTips = True
        Me.txtHabitat.IsShowReadOnlyBackColor = True
        Me.txtHabitat.IsSorted = True
        Me.txtHabitat.Label = "Habitat"
        Me.txtHabitat.LabelWidth = 114
        Me.txtHabitat.ListTimerInterval = 200
        Me.txtHabitat.ListToolTipsDelay = 1000
        Me.txtHabitat.ListToolTipsPositionDelta_X = 10
        Me.txtHabitat.ListToolTipsPositionDelta_Y = 24
        Me.txtHabitat.Location = New System.Drawing.Point(10, 11)
        Me.txtHabitat.Margin = New System.Windows.Forms.Padding(2)
        Me.txtHabitat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHabitat.Name = "txtHabitat"
        Me.txtHabitat.OnlySearchColumns = CType(resources.GetObject("txtHabitat.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHabitat.OwnerForm = Nothing
        Me.txtHabitat.PopupMinimumWidth = 300
        Me.txtHabitat.SearchInText = True
        Me.txtHabitat.SearchInValueMember = True
        Me.txtHabitat.SearchOnlyDisplayMember = False
        Me.txtHabitat.SelectOnFocus = True
        Me.txtHabitat.Size = New System.Drawing.Size(259, 24)
        Me.txtHabitat.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHabitat.SortedColumn = ""
        Me.txtHabitat.TabIndex = 0
        Me.txtHabitat.TagExt = Nothing
        Me.txtHabitat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHabitat.TextBackColor = System.Drawing.Color.White
        Me.txtHabitat.TextBorderColor = Nothing
        Me.txtHabitat.TextColor = System.Drawing.Color.Black
        Me.txtHabitat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHabitat.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHabitat.Ticks = CType(0, Long)
        Me.txtHabitat.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHabitat.Value = ""
        Me.txtHabitat.ValueMember = ""
        Me.txtHabitat.VisibleColumns = CType(resources.GetObject("txtHabitat.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHabitat.WatermarkText = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonImageUser = Nothing
        Me.txtBemerkung.ButtonTabStop = True
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
        Me.txtBemerkung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBemerkung.FileDialog_FilterIndex = 1
        Me.txtBemerkung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBemerkung.FileDialog_ShowNewFolderButton = True
        Me.txtBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkung.IsButtonEnabled = True
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsCheckForDistinctValues = True
        Me.txtBemerkung.IsCheckForListItems = False
        Me.txtBemerkung.IsDisableEvents = False
        Me.txtBemerkung.IsEinheitVisible = False
        Me.txtBemerkung.IsLabelBold = False
        Me.txtBemerkung.IsLabelVisible = True
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 114
        Me.txtBemerkung.Location = New System.Drawing.Point(10, 170)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(259, 76)
        Me.txtBemerkung.TabIndex = 6
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextBorderColor = Nothing
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtMasse
        '
        Me.txtMasse.AllowedChars = "0123456789,."
        Me.txtMasse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMasse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMasse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMasse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMasse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMasse.ButtonImageUser = Nothing
        Me.txtMasse.ButtonTabStop = False
        Me.txtMasse.ButtonToolTip = ""
        Me.txtMasse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMasse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMasse.ContextMenuInt = Nothing
        Me.txtMasse.DisplayMember = ""
        Me.txtMasse.DisplayText = ""
        Me.txtMasse.DropDownWidth = 80
        Me.txtMasse.EingabeToolTip = ""
        Me.txtMasse.Einheit = "g"
        Me.txtMasse.EinheitWidth = 30
        Me.txtMasse.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMasse.FileDialog_FilterIndex = 1
        Me.txtMasse.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMasse.FileDialog_ShowNewFolderButton = True
        Me.txtMasse.ForeColor = System.Drawing.Color.Coral
        Me.txtMasse.IsButtonEnabled = True
        Me.txtMasse.IsButtonVisible = False
        Me.txtMasse.IsCheckForDistinctValues = True
        Me.txtMasse.IsCheckForListItems = False
        Me.txtMasse.IsDisableEvents = False
        Me.txtMasse.IsEinheitVisible = True
        Me.txtMasse.IsLabelBold = False
        Me.txtMasse.IsLabelVisible = True
        Me.txtMasse.IsMultiLine = False
        Me.txtMasse.IsReadOnly = False
        Me.txtMasse.IsShowActiveBackColor = False
        Me.txtMasse.IsShowReadOnlyBackColor = True
        Me.txtMasse.IsSorted = True
        Me.txtMasse.IsUseAdjustWidthComboBox = True
        Me.txtMasse.Label = "Gewicht"
        Me.txtMasse.LabelWidth = 114
        Me.txtMasse.Location = New System.Drawing.Point(10, 95)
        Me.txtMasse.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMasse.MaxLength = 0
        Me.txtMasse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMasse.Name = "txtMasse"
        Me.txtMasse.OLEDBConnection = Nothing
        Me.txtMasse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMasse.SelectOnFocus = True
        Me.txtMasse.SelectSQL = ""
        Me.txtMasse.Size = New System.Drawing.Size(259, 21)
        Me.txtMasse.TabIndex = 3
        Me.txtMasse.TagExt = Nothing
        Me.txtMasse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMasse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMasse.TextBackColor = System.Drawing.Color.White
        Me.txtMasse.TextBorderColor = Nothing
        Me.txtMasse.TextColor = System.Drawing.Color.Black
        Me.txtMasse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMasse.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMasse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMasse.Value = ""
        Me.txtMasse.ValueMember = ""
        '
        'txtUnterarmlaenge
        '
        Me.txtUnterarmlaenge.AllowedChars = "0123456789,."
        Me.txtUnterarmlaenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnterarmlaenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUnterarmlaenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUnterarmlaenge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUnterarmlaenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUnterarmlaenge.ButtonImageUser = Nothing
        Me.txtUnterarmlaenge.ButtonTabStop = False
        Me.txtUnterarmlaenge.ButtonToolTip = ""
        Me.txtUnterarmlaenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnterarmlaenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtUnterarmlaenge.ContextMenuInt = Nothing
        Me.txtUnterarmlaenge.DisplayMember = ""
        Me.txtUnterarmlaenge.DisplayText = ""
        Me.txtUnterarmlaenge.DropDownWidth = 80
        Me.txtUnterarmlaenge.EingabeToolTip = ""
        Me.txtUnterarmlaenge.Einheit = "mm"
        Me.txtUnterarmlaenge.EinheitWidth = 30
        Me.txtUnterarmlaenge.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtUnterarmlaenge.FileDialog_FilterIndex = 1
        Me.txtUnterarmlaenge.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtUnterarmlaenge.FileDialog_ShowNewFolderButton = True
        Me.txtUnterarmlaenge.ForeColor = System.Drawing.Color.Coral
        Me.txtUnterarmlaenge.IsButtonEnabled = True
        Me.txtUnterarmlaenge.IsButtonVisible = False
        Me.txtUnterarmlaenge.IsCheckForDistinctValues = True
        Me.txtUnterarmlaenge.IsCheckForListItems = False
        Me.txtUnterarmlaenge.IsDisableEvents = False
        Me.txtUnterarmlaenge.IsEinheitVisible = True
        Me.txtUnterarmlaenge.IsLabelBold = False
        Me.txtUnterarmlaenge.IsLabelVisible = True
        Me.txtUnterarmlaenge.IsMultiLine = False
        Me.txtUnterarmlaenge.IsReadOnly = False
        Me.txtUnterarmlaenge.IsShowActiveBackColor = False
        Me.txtUnterarmlaenge.IsShowReadOnlyBackColor = True
        Me.txtUnterarmlaenge.IsSorted = True
        Me.txtUnterarmlaenge.IsUseAdjustWidthComboBox = True
        Me.txtUnterarmlaenge.Label = "Länge Unterarm"
        Me.txtUnterarmlaenge.LabelWidth = 114
        Me.txtUnterarmlaenge.Location = New System.Drawing.Point(10, 120)
        Me.txtUnterarmlaenge.Margin = New System.Windows.Forms.Padding(2)
        Me.txtUnterarmlaenge.MaxLength = 0
        Me.txtUnterarmlaenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUnterarmlaenge.Name = "txtUnterarmlaenge"
        Me.txtUnterarmlaenge.OLEDBConnection = Nothing
        Me.txtUnterarmlaenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUnterarmlaenge.SelectOnFocus = True
        Me.txtUnterarmlaenge.SelectSQL = ""
        Me.txtUnterarmlaenge.Size = New System.Drawing.Size(259, 21)
        Me.txtUnterarmlaenge.TabIndex = 4
        Me.txtUnterarmlaenge.TagExt = Nothing
        Me.txtUnterarmlaenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUnterarmlaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUnterarmlaenge.TextBackColor = System.Drawing.Color.White
        Me.txtUnterarmlaenge.TextBorderColor = Nothing
        Me.txtUnterarmlaenge.TextColor = System.Drawing.Color.Black
        Me.txtUnterarmlaenge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUnterarmlaenge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUnterarmlaenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUnterarmlaenge.Value = ""
        Me.txtUnterarmlaenge.ValueMember = ""
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.PanelMain)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplitterMain.Panel1MinSize = 250
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.CtlBatBaseDetails)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplitterMain.Panel2MinSize = 250
        Me.SplitterMain.Size = New System.Drawing.Size(1080, 566)
        Me.SplitterMain.SplitterDistance = 750
        Me.SplitterMain.TabIndex = 7
        '
        'CtlBatBaseDetails
        '
        Me.CtlBatBaseDetails.Application = Nothing
        Me.CtlBatBaseDetails.ArtDisplayModus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eArtDisplayModus.Art_Deutsch
        Me.CtlBatBaseDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlBatBaseDetails.Filter_Enabled = False
        Me.CtlBatBaseDetails.Filter_GUID_Beobachter = ""
        Me.CtlBatBaseDetails.Filter_GUID_Ort = ""
        Me.CtlBatBaseDetails.Filter_ID_Art = 0
        Me.CtlBatBaseDetails.Filter_Modus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
        Me.CtlBatBaseDetails.GMap_StatusBarVisible = True
        Me.CtlBatBaseDetails.GMap_ToolBarVisible = True
        Me.CtlBatBaseDetails.IsShowDetails = True
        Me.CtlBatBaseDetails.Location = New System.Drawing.Point(0, 0)
        Me.CtlBatBaseDetails.Name = "CtlBatBaseDetails"
        Me.CtlBatBaseDetails.Size = New System.Drawing.Size(325, 566)
        Me.CtlBatBaseDetails.Sort_Modus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBatBaseSortModus.Ringnummer
        Me.CtlBatBaseDetails.TabIndex = 0
        '
        'ctlBatBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.StatusStrip_Grid)
        Me.Name = "ctlBatBase"
        Me.Size = New System.Drawing.Size(1080, 588)
        Me.StatusStrip_Grid.ResumeLayout(False)
        Me.StatusStrip_Grid.PerformLayout()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.HeaderGroupWiederfunde.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupWiederfunde.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupWiederfunde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupWiederfunde.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutPanel.ResumeLayout(False)
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Header_SonstigeAngaben.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_SonstigeAngaben.Panel.ResumeLayout(False)
        Me.Header_SonstigeAngaben.Panel.PerformLayout()
        CType(Me.Header_SonstigeAngaben, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_SonstigeAngaben.ResumeLayout(False)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Header_AllgemeineAngaben.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_AllgemeineAngaben.Panel.ResumeLayout(False)
        Me.Header_AllgemeineAngaben.Panel.PerformLayout()
        CType(Me.Header_AllgemeineAngaben, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_AllgemeineAngaben.ResumeLayout(False)
        CType(Me.PanelDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatum.ResumeLayout(False)
        Me.PanelDatum.PerformLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.Header_WeitereAngaben.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_WeitereAngaben.Panel.ResumeLayout(False)
        CType(Me.Header_WeitereAngaben, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_WeitereAngaben.ResumeLayout(False)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
