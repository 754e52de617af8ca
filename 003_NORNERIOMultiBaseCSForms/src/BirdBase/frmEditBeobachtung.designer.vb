Namespace BirdBase
Partial Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Windows Form Designer requires the following method.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBeobachtung))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitterLeft = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelDataBottomLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Alias = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAliasAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAliasRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControlAlias = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelDataMiddleLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Ortsdaten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdCopyOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSetVector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowRasterAssistent = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSearchReferenzOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdEditInMapBeringung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdCoordsLocked = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdMenuOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtOrt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKoordinaten = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRichtungskorrektur = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataTopLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Allgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdBeobachterModus = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachterCreate = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGetWebData = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowInWeb = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdMenuAllgemein = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtVerifikationRingnummer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGenauigkeitDatum = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.SplitterRight = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelDataBottomMiddle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Verweise = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdNestverweisAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdNestverweisSelect = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdNestverweisInfo = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdNestverweisRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtAnzahlUnberingt = New NORNERIO.Standard.Controls.Eingabe()
        Me.GridGroupingControlNestVerweise = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelDataMiddleMiddle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Status = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.PanelStatusB = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtBStatus1B = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBrutstatusB = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBStatus3B = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBStatus4B = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQualitaetB = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelStatusW = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtFundzustandW = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtFundstatusW = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtFundursacheW = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQualitaetW = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBrutstatusW = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelDataTopMiddle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Art = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdCopyArt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtGeschlecht = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtWirtsvogel = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAlter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelDataBottomRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Bemerkung = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.SplitterBemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBearbeitungsstatus = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtDatumWiedervorlage = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderStoreErrors = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.txtStoreErrors = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataMiddleRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Sonderkennzeichen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdCopySonderkennzeichen = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtSonderkennzeichen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSonderkennzeichenInhalt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSonderkennzeichenArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelDataTopRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup7 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtGewicht = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTeilfederlaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFluegellaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCarryOnHeimat = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdCarryOnAusland = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdCarryOnWiederfund = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtFett = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMuskel = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.SplitterLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterLeft.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterLeft.Panel1.SuspendLayout()
        CType(Me.SplitterLeft.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterLeft.Panel2.SuspendLayout()
        Me.SplitterLeft.SuspendLayout()
        CType(Me.PanelDataBottomLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBottomLeft.SuspendLayout()
        CType(Me.Header_Alias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Alias.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Alias.Panel.SuspendLayout()
        Me.Header_Alias.SuspendLayout()
        CType(Me.GridGroupingControlAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelDataMiddleLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataMiddleLeft.SuspendLayout()
        CType(Me.Header_Ortsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Ortsdaten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Ortsdaten.Panel.SuspendLayout()
        Me.Header_Ortsdaten.SuspendLayout()
        CType(Me.PanelDataTopLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataTopLeft.SuspendLayout()
        CType(Me.Header_Allgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Allgemein.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Allgemein.Panel.SuspendLayout()
        Me.Header_Allgemein.SuspendLayout()
        CType(Me.SplitterRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterRight.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterRight.Panel1.SuspendLayout()
        CType(Me.SplitterRight.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterRight.Panel2.SuspendLayout()
        Me.SplitterRight.SuspendLayout()
        CType(Me.PanelDataBottomMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBottomMiddle.SuspendLayout()
        CType(Me.Header_Verweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Verweise.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Verweise.Panel.SuspendLayout()
        Me.Header_Verweise.SuspendLayout()
        CType(Me.GridGroupingControlNestVerweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelDataMiddleMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataMiddleMiddle.SuspendLayout()
        CType(Me.Header_Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Status.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Status.Panel.SuspendLayout()
        Me.Header_Status.SuspendLayout()
        CType(Me.PanelStatusB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStatusB.SuspendLayout()
        CType(Me.PanelStatusW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStatusW.SuspendLayout()
        CType(Me.PanelDataTopMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataTopMiddle.SuspendLayout()
        CType(Me.Header_Art, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Art.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Art.Panel.SuspendLayout()
        Me.Header_Art.SuspendLayout()
        CType(Me.PanelDataBottomRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBottomRight.SuspendLayout()
        CType(Me.Header_Bemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Bemerkung.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Bemerkung.Panel.SuspendLayout()
        Me.Header_Bemerkung.SuspendLayout()
        CType(Me.SplitterBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterBemerkungen.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterBemerkungen.Panel1.SuspendLayout()
        CType(Me.SplitterBemerkungen.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterBemerkungen.Panel2.SuspendLayout()
        Me.SplitterBemerkungen.SuspendLayout()
        CType(Me.PanelDataMiddleRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataMiddleRight.SuspendLayout()
        CType(Me.Header_Sonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Sonderkennzeichen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Sonderkennzeichen.Panel.SuspendLayout()
        Me.Header_Sonderkennzeichen.SuspendLayout()
        CType(Me.PanelDataTopRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataTopRight.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.SplitterLeft)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelMain.Size = New System.Drawing.Size(1001, 596)
        Me.PanelMain.TabIndex = 2
        '
        'SplitterLeft
        '
        Me.SplitterLeft.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.SplitterLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterLeft.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterLeft.Location = New System.Drawing.Point(0, 0)
        Me.SplitterLeft.Name = "SplitterLeft"
        '
        'SplitterLeft.Panel1
        '
        Me.SplitterLeft.Panel1.Controls.Add(Me.PanelDataBottomLeft)
        Me.SplitterLeft.Panel1.Controls.Add(Me.PanelDataMiddleLeft)
        Me.SplitterLeft.Panel1.Controls.Add(Me.PanelDataTopLeft)
        CType(Me.SplitterLeft.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        '
        'SplitterLeft.Panel2
        '
        Me.SplitterLeft.Panel2.Controls.Add(Me.SplitterRight)
        Me.SplitterLeft.Size = New System.Drawing.Size(1001, 596)
        Me.SplitterLeft.SplitterDistance = 345
        Me.SplitterLeft.TabIndex = 1
        '
        'PanelDataBottomLeft
        '
        Me.PanelDataBottomLeft.Controls.Add(Me.Header_Alias)
        Me.PanelDataBottomLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataBottomLeft.Location = New System.Drawing.Point(0, 338)
        Me.PanelDataBottomLeft.Name = "PanelDataBottomLeft"
        Me.PanelDataBottomLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelDataBottomLeft.Size = New System.Drawing.Size(345, 258)
        Me.PanelDataBottomLeft.TabIndex = 10
        '
        'Header_Alias
        '
        Me.Header_Alias.AllowButtonSpecToolTips = True
        Me.Header_Alias.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAliasAdd, Me.cmdAliasRemove})
        Me.Header_Alias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Alias.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Alias.HeaderVisibleSecondary = False
        Me.Header_Alias.Location = New System.Drawing.Point(0, 0)
        Me.Header_Alias.Name = "Header_Alias"
        '
        'Header_Alias.Panel
        '
        Me.Header_Alias.Panel.Controls.Add(Me.GridGroupingControlAlias)
        Me.Header_Alias.Size = New System.Drawing.Size(345, 258)
        Me.Header_Alias.TabIndex = 0
        Me.Header_Alias.ValuesPrimary.Heading = "Um- & Zusatzberingungen"
        Me.Header_Alias.ValuesPrimary.Image = Nothing
        '
        'cmdAliasAdd
        '
        Me.cmdAliasAdd.Image = My.Resources.Resources.add
        Me.cmdAliasAdd.ToolTipTitle = "Um- / Zusatzberingung erfassen"
        Me.cmdAliasAdd.UniqueName = "FA668F5606354650A0B7A3152D4E01DC"
        '
        'cmdAliasRemove
        '
        Me.cmdAliasRemove.ToolTipTitle = "Eintrag entfernen"
        Me.cmdAliasRemove.UniqueName = "ECCA57E03FBA4A4A7397C444CBDA6252"
        '
        'GridGroupingControlAlias
        '
        Me.GridGroupingControlAlias.AllColumns = CType(resources.GetObject("GridGroupingControlAlias.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlAlias.AllowDropDBFFiles = False
        Me.GridGroupingControlAlias.AllowUserEditColumnPositions = True
        Me.GridGroupingControlAlias.AllowUserResizeColumns = True
        Me.GridGroupingControlAlias.AllowUserResizeRows = False
        Me.GridGroupingControlAlias.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControlAlias.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlAlias.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControlAlias.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControlAlias.AppTitle = ""
        Me.GridGroupingControlAlias.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControlAlias.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControlAlias.ColumnCaptions = CType(resources.GetObject("GridGroupingControlAlias.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControlAlias.ColumnMinWidth = 100
        Me.GridGroupingControlAlias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControlAlias.ExcludeColumns = CType(resources.GetObject("GridGroupingControlAlias.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlAlias.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControlAlias.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlAlias.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControlAlias.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControlAlias.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControlAlias.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControlAlias.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControlAlias.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControlAlias.IsCanEditCell = False
        Me.GridGroupingControlAlias.IsReadOnly = False
        Me.GridGroupingControlAlias.IsSetColumnsCaptions = True
        Me.GridGroupingControlAlias.IsSetColumnsPosition = True
        Me.GridGroupingControlAlias.IsSetColumnsWidth = True
        Me.GridGroupingControlAlias.IsSetVisibleColumns = True
        Me.GridGroupingControlAlias.IsShowFilterBar = False
        Me.GridGroupingControlAlias.IsToolTipVisible = True
        Me.GridGroupingControlAlias.IsUseAlternatingRowColor = True
        Me.GridGroupingControlAlias.IsUseAutoColumnWidths = False
        Me.GridGroupingControlAlias.IsUseGridLines = False
        Me.GridGroupingControlAlias.IsUseInternColumnRemove = False
        Me.GridGroupingControlAlias.IsUseInternColumnSelection = False
        Me.GridGroupingControlAlias.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControlAlias.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControlAlias.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControlAlias.MaxRowsFilterBar = 50000
        Me.GridGroupingControlAlias.MultiSelect = True
        Me.GridGroupingControlAlias.Name = "GridGroupingControlAlias"
        Me.GridGroupingControlAlias.RegistryName = ""
        Me.GridGroupingControlAlias.RegistryType = ""
        Me.GridGroupingControlAlias.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlAlias.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlAlias.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.HideAlways
        Me.GridGroupingControlAlias.Size = New System.Drawing.Size(343, 231)
        Me.GridGroupingControlAlias.StandardColumns = CType(resources.GetObject("GridGroupingControlAlias.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlAlias.TabIndex = 0
        Me.GridGroupingControlAlias.TabStop = False
        Me.GridGroupingControlAlias.Text = "GridGroupingEx1"
        Me.GridGroupingControlAlias.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControlAlias.TopRowIndex = 2
        Me.GridGroupingControlAlias.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControlAlias.VersionInfo = "1.0.5.968"
        Me.GridGroupingControlAlias.WantTabKey = False
        '
        'PanelDataMiddleLeft
        '
        Me.PanelDataMiddleLeft.Controls.Add(Me.Header_Ortsdaten)
        Me.PanelDataMiddleLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataMiddleLeft.Location = New System.Drawing.Point(0, 181)
        Me.PanelDataMiddleLeft.Name = "PanelDataMiddleLeft"
        Me.PanelDataMiddleLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelDataMiddleLeft.Size = New System.Drawing.Size(345, 157)
        Me.PanelDataMiddleLeft.TabIndex = 2
        '
        'Header_Ortsdaten
        '
        Me.Header_Ortsdaten.AllowButtonSpecToolTips = True
        Me.Header_Ortsdaten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdCopyOrt, Me.cmdSetVector, Me.cmdShowRasterAssistent, Me.cmdSearchReferenzOrt, Me.cmdEditInMapBeringung, Me.cmdCoordsLocked, Me.cmdMenuOrt})
        Me.Header_Ortsdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Ortsdaten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Ortsdaten.HeaderVisibleSecondary = False
        Me.Header_Ortsdaten.Location = New System.Drawing.Point(0, 0)
        Me.Header_Ortsdaten.Name = "Header_Ortsdaten"
        '
        'Header_Ortsdaten.Panel
        '
        Me.Header_Ortsdaten.Panel.Controls.Add(Me.txtOrt)
        Me.Header_Ortsdaten.Panel.Controls.Add(Me.txtToleranz)
        Me.Header_Ortsdaten.Panel.Controls.Add(Me.txtOrtsbezeichnung)
        Me.Header_Ortsdaten.Panel.Controls.Add(Me.txtKoordinaten)
        Me.Header_Ortsdaten.Panel.Controls.Add(Me.txtRichtungskorrektur)
        Me.Header_Ortsdaten.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Ortsdaten.Size = New System.Drawing.Size(345, 157)
        Me.Header_Ortsdaten.TabIndex = 0
        Me.Header_Ortsdaten.ValuesPrimary.Heading = "Ortsdaten"
        Me.Header_Ortsdaten.ValuesPrimary.Image = Nothing
        '
        'cmdCopyOrt
        '
        Me.cmdCopyOrt.Image = My.Resources.Resources.add
        Me.cmdCopyOrt.ToolTipTitle = "Ortsinformationen der Beringung übernehmen"
        Me.cmdCopyOrt.UniqueName = "12BD8F58B5F14C369CB60C05C3B280F4"
        '
        'cmdSetVector
        '
        Me.cmdSetVector.Image = My.Resources.Resources.add
        Me.cmdSetVector.ToolTipTitle = "Richtungskorrektur erfassen"
        Me.cmdSetVector.UniqueName = "FA668F5606354650A0B7A3152D4E01DC"
        '
        'cmdShowRasterAssistent
        '
        Me.cmdShowRasterAssistent.Image = My.Resources.Resources.add
        Me.cmdShowRasterAssistent.ToolTipTitle = "Raster- und Koordinatenassistent öffnen"
        Me.cmdShowRasterAssistent.UniqueName = "ECCA57E03FBA4A4A7397C444CBDA6252"
        '
        'cmdSearchReferenzOrt
        '
        Me.cmdSearchReferenzOrt.Image = My.Resources.Resources.add
        Me.cmdSearchReferenzOrt.ToolTipTitle = "Ort suchen"
        Me.cmdSearchReferenzOrt.UniqueName = "784F3BB62954450F31A9F4977E548F07"
        '
        'cmdEditInMapBeringung
        '
        Me.cmdEditInMapBeringung.Image = My.Resources.Resources.add
        Me.cmdEditInMapBeringung.ToolTipTitle = "Öffnet die Kartenanzeige"
        Me.cmdEditInMapBeringung.UniqueName = "49BAD42DF34845CE5EB090FC202AADB1"
        '
        'cmdCoordsLocked
        '
        Me.cmdCoordsLocked.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
        Me.cmdCoordsLocked.Image = My.Resources.Resources.add
        Me.cmdCoordsLocked.ToolTipTitle = "Koordinaten sperren"
        Me.cmdCoordsLocked.UniqueName = "29FA8268E3BD4A23919439B4A6103C8C"
        '
        'cmdMenuOrt
        '
        Me.cmdMenuOrt.Image = My.Resources.Resources.add
        Me.cmdMenuOrt.UniqueName = "66A257DB3465426EF08B7813EF005B31"
        '
        'txtOrt
        '
        Me.txtOrt.AccessibleName = "Ort"
        Me.txtOrt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtOrt.AllowedChars = ""
        Me.txtOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOrt.ButtonImageUser = Nothing
        Me.txtOrt.ButtonTabStop = False
        Me.txtOrt.ButtonToolTip = "Ort auswählen..."
        Me.txtOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtOrt.ContextMenuInt = Nothing
        Me.txtOrt.DisplayMember = ""
        Me.txtOrt.DisplayText = ""
        Me.txtOrt.DropDownWidth = 80
        Me.txtOrt.EingabeToolTip = ""
        Me.txtOrt.Einheit = "Label1"
        Me.txtOrt.EinheitWidth = 30
        Me.txtOrt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtOrt.FileDialog_FilterIndex = 1
        Me.txtOrt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtOrt.FileDialog_ShowNewFolderButton = True
        Me.txtOrt.ForeColor = System.Drawing.Color.Coral
        Me.txtOrt.IsButtonEnabled = True
        Me.txtOrt.IsButtonVisible = True
        Me.txtOrt.IsCheckForDistinctValues = True
        Me.txtOrt.IsCheckForListItems = False
        Me.txtOrt.IsDisableEvents = False
        Me.txtOrt.IsEinheitVisible = False
        Me.txtOrt.IsLabelBold = False
        Me.txtOrt.IsLabelVisible = True
        Me.txtOrt.IsMultiLine = False
        Me.txtOrt.IsReadOnly = True
        Me.txtOrt.IsShowActiveBackColor = False
        Me.txtOrt.IsShowReadOnlyBackColor = True
        Me.txtOrt.IsSorted = True
        Me.txtOrt.IsUseAdjustWidthComboBox = True
        Me.txtOrt.Label = "Ort"
        Me.txtOrt.LabelWidth = 130
        Me.txtOrt.Location = New System.Drawing.Point(11, 11)
        Me.txtOrt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtOrt.MaxLength = 0
        Me.txtOrt.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.OLEDBConnection = Nothing
        Me.txtOrt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrt.SelectOnFocus = True
        Me.txtOrt.SelectSQL = ""
        Me.txtOrt.Size = New System.Drawing.Size(321, 21)
        Me.txtOrt.TabIndex = 0
        Me.txtOrt.TagExt = Nothing
        Me.txtOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOrt.TextBackColor = System.Drawing.Color.White
        Me.txtOrt.TextBorderColor = Nothing
        Me.txtOrt.TextColor = System.Drawing.Color.Black
        Me.txtOrt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOrt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOrt.Value = ""
        Me.txtOrt.ValueMember = ""
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtToleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToleranz.ButtonTabStop = False
        Me.txtToleranz.ButtonToolTip = "Toleranz auswählen..."
        Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtToleranz.DataFilter = ""
        Me.txtToleranz.DataTable = Nothing
        Me.txtToleranz.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtToleranz.DisplayMember = ""
        Me.txtToleranz.ExcludeSearchColumns = CType(resources.GetObject("txtToleranz.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtToleranz.InfoText = ""
        Me.txtToleranz.IsButtonEnabled = True
        Me.txtToleranz.IsClosePopupIfNone = True
        Me.txtToleranz.IsLabelBold = False
        Me.txtToleranz.IsLabelVisible = True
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
        Me.txtToleranz.LabelWidth = 130
        Me.txtToleranz.ListTimerInterval = 200
        Me.txtToleranz.ListToolTipsDelay = 1000
        Me.txtToleranz.ListToolTipsPositionDelta_X = 10
        Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
        Me.txtToleranz.Location = New System.Drawing.Point(11, 103)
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
        Me.txtToleranz.Size = New System.Drawing.Size(321, 21)
        Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtToleranz.SortedColumn = ""
        Me.txtToleranz.TabIndex = 4
        Me.txtToleranz.TagExt = Nothing
        Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBorderColor = Nothing
        Me.txtToleranz.TextColor = System.Drawing.Color.Black
        Me.txtToleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtToleranz.Ticks = 0L
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtToleranz.Value = ""
        Me.txtToleranz.ValueMember = ""
        Me.txtToleranz.VisibleColumns = CType(resources.GetObject("txtToleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtToleranz.WatermarkText = ""
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbeschreibung"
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
        Me.txtOrtsbezeichnung.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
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
        Me.txtOrtsbezeichnung.IsLabelVisible = True
        Me.txtOrtsbezeichnung.IsMultiLine = False
        Me.txtOrtsbezeichnung.IsReadOnly = True
        Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
        Me.txtOrtsbezeichnung.IsShowReadOnlyBackColor = True
        Me.txtOrtsbezeichnung.IsSorted = True
        Me.txtOrtsbezeichnung.IsUseAdjustWidthComboBox = True
        Me.txtOrtsbezeichnung.Label = "Ortsbeschreibung"
        Me.txtOrtsbezeichnung.LabelWidth = 130
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(11, 34)
        Me.txtOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(1)
        Me.txtOrtsbezeichnung.MaxLength = 0
        Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
        Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.SelectSQL = ""
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(321, 21)
        Me.txtOrtsbezeichnung.TabIndex = 1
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
        'txtKoordinaten
        '
        Me.txtKoordinaten.AccessibleName = "Koordinaten"
        Me.txtKoordinaten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKoordinaten.AllowedChars = ""
        Me.txtKoordinaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKoordinaten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKoordinaten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKoordinaten.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKoordinaten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKoordinaten.ButtonImageUser = Nothing
        Me.txtKoordinaten.ButtonTabStop = False
        Me.txtKoordinaten.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtKoordinaten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKoordinaten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtKoordinaten.ContextMenuInt = Nothing
        Me.txtKoordinaten.DisplayMember = ""
        Me.txtKoordinaten.DisplayText = ""
        Me.txtKoordinaten.DropDownWidth = 80
        Me.txtKoordinaten.EingabeToolTip = ""
        Me.txtKoordinaten.Einheit = "Label1"
        Me.txtKoordinaten.EinheitWidth = 30
        Me.txtKoordinaten.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKoordinaten.FileDialog_FilterIndex = 1
        Me.txtKoordinaten.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKoordinaten.FileDialog_ShowNewFolderButton = True
        Me.txtKoordinaten.ForeColor = System.Drawing.Color.Coral
        Me.txtKoordinaten.IsButtonEnabled = True
        Me.txtKoordinaten.IsButtonVisible = False
        Me.txtKoordinaten.IsCheckForDistinctValues = True
        Me.txtKoordinaten.IsCheckForListItems = False
        Me.txtKoordinaten.IsDisableEvents = False
        Me.txtKoordinaten.IsEinheitVisible = False
        Me.txtKoordinaten.IsLabelBold = False
        Me.txtKoordinaten.IsLabelVisible = True
        Me.txtKoordinaten.IsMultiLine = False
        Me.txtKoordinaten.IsReadOnly = True
        Me.txtKoordinaten.IsShowActiveBackColor = False
        Me.txtKoordinaten.IsShowReadOnlyBackColor = True
        Me.txtKoordinaten.IsSorted = True
        Me.txtKoordinaten.IsUseAdjustWidthComboBox = True
        Me.txtKoordinaten.Label = "Koordinaten"
        Me.txtKoordinaten.LabelWidth = 130
        Me.txtKoordinaten.Location = New System.Drawing.Point(11, 57)
        Me.txtKoordinaten.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKoordinaten.MaxLength = 0
        Me.txtKoordinaten.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtKoordinaten.Name = "txtKoordinaten"
        Me.txtKoordinaten.OLEDBConnection = Nothing
        Me.txtKoordinaten.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKoordinaten.SelectOnFocus = True
        Me.txtKoordinaten.SelectSQL = ""
        Me.txtKoordinaten.Size = New System.Drawing.Size(321, 21)
        Me.txtKoordinaten.TabIndex = 2
        Me.txtKoordinaten.TagExt = Nothing
        Me.txtKoordinaten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKoordinaten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKoordinaten.TextBackColor = System.Drawing.Color.White
        Me.txtKoordinaten.TextBorderColor = Nothing
        Me.txtKoordinaten.TextColor = System.Drawing.Color.Black
        Me.txtKoordinaten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKoordinaten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKoordinaten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKoordinaten.Value = ""
        Me.txtKoordinaten.ValueMember = ""
        '
        'txtRichtungskorrektur
        '
        Me.txtRichtungskorrektur.AccessibleName = "Richtungskorrektur"
        Me.txtRichtungskorrektur.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtRichtungskorrektur.AllowedChars = ""
        Me.txtRichtungskorrektur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRichtungskorrektur.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRichtungskorrektur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRichtungskorrektur.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRichtungskorrektur.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRichtungskorrektur.ButtonImageUser = Nothing
        Me.txtRichtungskorrektur.ButtonTabStop = False
        Me.txtRichtungskorrektur.ButtonToolTip = "Richtungskorrektur erfassen"
        Me.txtRichtungskorrektur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRichtungskorrektur.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtRichtungskorrektur.ContextMenuInt = Nothing
        Me.txtRichtungskorrektur.DisplayMember = ""
        Me.txtRichtungskorrektur.DisplayText = ""
        Me.txtRichtungskorrektur.DropDownWidth = 80
        Me.txtRichtungskorrektur.EingabeToolTip = ""
        Me.txtRichtungskorrektur.Einheit = "Label1"
        Me.txtRichtungskorrektur.EinheitWidth = 30
        Me.txtRichtungskorrektur.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtRichtungskorrektur.FileDialog_FilterIndex = 1
        Me.txtRichtungskorrektur.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtRichtungskorrektur.FileDialog_ShowNewFolderButton = True
        Me.txtRichtungskorrektur.ForeColor = System.Drawing.Color.Coral
        Me.txtRichtungskorrektur.IsButtonEnabled = True
        Me.txtRichtungskorrektur.IsButtonVisible = False
        Me.txtRichtungskorrektur.IsCheckForDistinctValues = True
        Me.txtRichtungskorrektur.IsCheckForListItems = False
        Me.txtRichtungskorrektur.IsDisableEvents = False
        Me.txtRichtungskorrektur.IsEinheitVisible = False
        Me.txtRichtungskorrektur.IsLabelBold = False
        Me.txtRichtungskorrektur.IsLabelVisible = True
        Me.txtRichtungskorrektur.IsMultiLine = False
        Me.txtRichtungskorrektur.IsReadOnly = True
        Me.txtRichtungskorrektur.IsShowActiveBackColor = False
        Me.txtRichtungskorrektur.IsShowReadOnlyBackColor = True
        Me.txtRichtungskorrektur.IsSorted = True
        Me.txtRichtungskorrektur.IsUseAdjustWidthComboBox = True
        Me.txtRichtungskorrektur.Label = "Richtungskorrektur"
        Me.txtRichtungskorrektur.LabelWidth = 130
        Me.txtRichtungskorrektur.Location = New System.Drawing.Point(11, 80)
        Me.txtRichtungskorrektur.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRichtungskorrektur.MaxLength = 0
        Me.txtRichtungskorrektur.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRichtungskorrektur.Name = "txtRichtungskorrektur"
        Me.txtRichtungskorrektur.OLEDBConnection = Nothing
        Me.txtRichtungskorrektur.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRichtungskorrektur.SelectOnFocus = True
        Me.txtRichtungskorrektur.SelectSQL = ""
        Me.txtRichtungskorrektur.Size = New System.Drawing.Size(321, 21)
        Me.txtRichtungskorrektur.TabIndex = 3
        Me.txtRichtungskorrektur.TagExt = Nothing
        Me.txtRichtungskorrektur.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRichtungskorrektur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRichtungskorrektur.TextBackColor = System.Drawing.Color.White
        Me.txtRichtungskorrektur.TextBorderColor = Nothing
        Me.txtRichtungskorrektur.TextColor = System.Drawing.Color.Black
        Me.txtRichtungskorrektur.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRichtungskorrektur.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRichtungskorrektur.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRichtungskorrektur.Value = ""
        Me.txtRichtungskorrektur.ValueMember = ""
        '
        'PanelDataTopLeft
        '
        Me.PanelDataTopLeft.Controls.Add(Me.Header_Allgemein)
        Me.PanelDataTopLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelDataTopLeft.Name = "PanelDataTopLeft"
        Me.PanelDataTopLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelDataTopLeft.Size = New System.Drawing.Size(345, 181)
        Me.PanelDataTopLeft.TabIndex = 1
        '
        'Header_Allgemein
        '
        Me.Header_Allgemein.AllowButtonSpecToolTips = True
        Me.Header_Allgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdBeobachterModus, Me.cmdBeobachterCreate, Me.cmdGetWebData, Me.cmdShowInWeb, Me.cmdMenuAllgemein})
        Me.Header_Allgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Allgemein.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Allgemein.HeaderVisibleSecondary = False
        Me.Header_Allgemein.Location = New System.Drawing.Point(0, 0)
        Me.Header_Allgemein.Name = "Header_Allgemein"
        '
        'Header_Allgemein.Panel
        '
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtVerifikationRingnummer)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtDatum)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtHerkunft)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtRingnummer)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtGenauigkeitDatum)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtBeringer)
        Me.Header_Allgemein.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Allgemein.Size = New System.Drawing.Size(345, 181)
        Me.Header_Allgemein.TabIndex = 0
        Me.Header_Allgemein.ValuesPrimary.Heading = "Funddaten"
        Me.Header_Allgemein.ValuesPrimary.Image = Nothing
        '
        'cmdBeobachterModus
        '
        Me.cmdBeobachterModus.Image = My.Resources.Resources.add
        Me.cmdBeobachterModus.ToolTipTitle = "Zentrale als Beobachter verwenden"
        Me.cmdBeobachterModus.UniqueName = "C2A5A55F102A4BC1E2A6A87048EB4507"
        '
        'cmdBeobachterCreate
        '
        Me.cmdBeobachterCreate.Image = My.Resources.Resources.add
        Me.cmdBeobachterCreate.ToolTipTitle = "Neuen Beringer/Finder anlegen"
        Me.cmdBeobachterCreate.UniqueName = "4D5D00CF14E44D8AB6B943E4909A5385"
        '
        'cmdGetWebData
        '
        Me.cmdGetWebData.Image = My.Resources.Resources.add
        Me.cmdGetWebData.ToolTipTitle = "Daten aus der Online-Eingabe übernehmen"
        Me.cmdGetWebData.UniqueName = "3227F24066094BB315ABD8B4D8ADD0CB"
        '
        'cmdShowInWeb
        '
        Me.cmdShowInWeb.Image = My.Resources.Resources.add
        Me.cmdShowInWeb.ToolTipTitle = "Beobachtung in der Online-Eingabe anzeigen"
        Me.cmdShowInWeb.UniqueName = "53F8481F1F54421F8088EBAD1F57E38E"
        '
        'cmdMenuAllgemein
        '
        Me.cmdMenuAllgemein.Image = My.Resources.Resources.add
        Me.cmdMenuAllgemein.UniqueName = "FE17FAE1DB00444D579D4580727BC257"
        '
        'txtVerifikationRingnummer
        '
        Me.txtVerifikationRingnummer.AccessibleName = "Verifikation Ringnr."
        Me.txtVerifikationRingnummer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerifikationRingnummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerifikationRingnummer.ButtonTabStop = False
        Me.txtVerifikationRingnummer.ButtonToolTip = "Verifikation der Ringnummer auswählen..."
        Me.txtVerifikationRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerifikationRingnummer.DataFilter = ""
        Me.txtVerifikationRingnummer.DataTable = Nothing
        Me.txtVerifikationRingnummer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerifikationRingnummer.DisplayMember = ""
        Me.txtVerifikationRingnummer.ExcludeSearchColumns = CType(resources.GetObject("txtVerifikationRingnummer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerifikationRingnummer.InfoText = ""
        Me.txtVerifikationRingnummer.IsButtonEnabled = True
        Me.txtVerifikationRingnummer.IsClosePopupIfNone = True
        Me.txtVerifikationRingnummer.IsLabelBold = False
        Me.txtVerifikationRingnummer.IsLabelVisible = True
        Me.txtVerifikationRingnummer.IsOpenPopupIfNone = True
        Me.txtVerifikationRingnummer.IsReadOnly = False
        Me.txtVerifikationRingnummer.IsResetTextOnValidate = True
        Me.txtVerifikationRingnummer.IsShowActiveBackColor = False
        Me.txtVerifikationRingnummer.IsShowAllIfNone = True
        Me.txtVerifikationRingnummer.IsShowAllIfOnlyOneLeft = False
        Me.txtVerifikationRingnummer.IsShowInfoTextTooltip = False
        Me.txtVerifikationRingnummer.IsShowListToolTips = True
        Me.txtVerifikationRingnummer.IsShowReadOnlyBackColor = True
        Me.txtVerifikationRingnummer.IsSorted = True
        Me.txtVerifikationRingnummer.Label = "Verifikation Ringnr."
        Me.txtVerifikationRingnummer.LabelWidth = 130
        Me.txtVerifikationRingnummer.ListTimerInterval = 200
        Me.txtVerifikationRingnummer.ListToolTipsDelay = 1000
        Me.txtVerifikationRingnummer.ListToolTipsPositionDelta_X = 10
        Me.txtVerifikationRingnummer.ListToolTipsPositionDelta_Y = 24
        Me.txtVerifikationRingnummer.Location = New System.Drawing.Point(11, 126)
        Me.txtVerifikationRingnummer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerifikationRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerifikationRingnummer.Name = "txtVerifikationRingnummer"
        Me.txtVerifikationRingnummer.OnlySearchColumns = CType(resources.GetObject("txtVerifikationRingnummer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerifikationRingnummer.OwnerForm = Nothing
        Me.txtVerifikationRingnummer.PopupMinimumWidth = 300
        Me.txtVerifikationRingnummer.SearchInText = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
End Namespace
