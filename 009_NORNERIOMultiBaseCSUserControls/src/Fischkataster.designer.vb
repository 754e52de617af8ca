Partial Class Fischkataster
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fischkataster))
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitterTop = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.HeaderDaten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdLock = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAufnahmeSearch = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtEdit = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdSaveData = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpDaten = New System.Windows.Forms.TableLayoutPanel()
        Me.panDaten1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpDaten1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblToleranz = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtProbestellenID = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblProbestellenID = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtStreckenbreite = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblStreckenbreite = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtObereFischereibehoerde = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAnlass = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAnlassSonstiges = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAnlass = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtLagebeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKoordinate = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblLagebeschreibung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblKoordinate = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtStreckenlaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAbschnitt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumGenehmigung = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblStreckenlaenge = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblObereFischereibehoerde = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGewaesser = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAktenzeichen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblDatumGenehmigung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAbschnitt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.panDaten2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpDaten2 = New System.Windows.Forms.TableLayoutPanel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtStromart = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBefischer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtErfassungstyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBemerkungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblErfassungstyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtFangeffektivitaet = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumBefischung = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblFangeffektivitaet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtWeitereBefischer = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblDatumBefischung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGeraet = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblWeitereBefischer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGeraet = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBefischer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblStromart = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.HeaderDetails = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEmptyItem = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.Fischkataster_Standardwerte = New NORNERIO.MultiBaseCS.UserControls.Fischkataster_Standardwerte()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.panGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdBeobachtungAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddNegativ = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddNichtKartiert = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddBeifangFische = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddBeifangWirbellose = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRefreshList = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingDaten = New NORNERIO.Standard.Controls.GridGroupingEx()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.SplitterTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterTop.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTop.Panel1.SuspendLayout()
        CType(Me.SplitterTop.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTop.Panel2.SuspendLayout()
        Me.SplitterTop.SuspendLayout()
        CType(Me.HeaderDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderDaten.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderDaten.Panel.SuspendLayout()
        Me.HeaderDaten.SuspendLayout()
        Me.tlpDaten.SuspendLayout()
        CType(Me.panDaten1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDaten1.SuspendLayout()
        Me.tlpDaten1.SuspendLayout()
        CType(Me.panDaten2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDaten2.SuspendLayout()
        Me.tlpDaten2.SuspendLayout()
        CType(Me.HeaderDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderDetails.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderDetails.Panel.SuspendLayout()
        Me.HeaderDetails.SuspendLayout()
        CType(Me.panGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGrid.SuspendLayout()
        CType(Me.HeaderBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderBeobachtungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderBeobachtungen.Panel.SuspendLayout()
        Me.HeaderBeobachtungen.SuspendLayout()
        CType(Me.GridGroupingDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.SplitterTop)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.panGrid)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Size = New System.Drawing.Size(863, 593)
        Me.SplitterMain.SplitterDistance = 371
        Me.SplitterMain.TabIndex = 3
        '
        'SplitterTop
        '
        Me.SplitterTop.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterTop.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterTop.Location = New System.Drawing.Point(0, 0)
        Me.SplitterTop.Name = "SplitterTop"
        '
        'SplitterTop.Panel1
        '
        Me.SplitterTop.Panel1.Controls.Add(Me.HeaderDaten)
        Me.SplitterTop.Panel1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.SplitterTop.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'SplitterTop.Panel2
        '
        Me.SplitterTop.Panel2.Controls.Add(Me.HeaderDetails)
        Me.SplitterTop.Panel2.Padding = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.SplitterTop.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterTop.Size = New System.Drawing.Size(863, 371)
        Me.SplitterTop.SplitterDistance = 544
        Me.SplitterTop.TabIndex = 35
        '
        'HeaderDaten
        '
        Me.HeaderDaten.AllowButtonSpecToolTips = True
        Me.HeaderDaten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdLock, Me.cmdAufnahmeSearch, Me.cmdOrtEdit, Me.cmdOrtShowMap, Me.cmdSaveData})
        Me.HeaderDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderDaten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderDaten.HeaderVisibleSecondary = False
        Me.HeaderDaten.Location = New System.Drawing.Point(3, 3)
        Me.HeaderDaten.Name = "HeaderDaten"
        '
        'HeaderDaten.Panel
        '
        Me.HeaderDaten.Panel.Controls.Add(Me.tlpDaten)
        Me.HeaderDaten.Size = New System.Drawing.Size(541, 368)
        Me.HeaderDaten.TabIndex = 3
        Me.HeaderDaten.ValuesPrimary.Heading = "Beobachtungen am Fundort"
        Me.HeaderDaten.ValuesPrimary.Image = Nothing
        Me.HeaderDaten.ValuesSecondary.Heading = ""
        '
        'cmdLock
        '
        Me.cmdLock.UniqueName = "5495e15a98214a31a0a673bff00370ed"
        '
        'cmdAufnahmeSearch
        '
        Me.cmdAufnahmeSearch.ToolTipBody = "Aufnahme suchen"
        Me.cmdAufnahmeSearch.UniqueName = "2176CAED53864F8597902160892D16CF"
        '
        'cmdOrtEdit
        '
        Me.cmdOrtEdit.ToolTipTitle = "Ort bearbeiten"
        Me.cmdOrtEdit.UniqueName = "2256FFF76F4D4535959029BFDF769060"
        '
        'cmdOrtShowMap
        '
        Me.cmdOrtShowMap.ToolTipBody = "Ort in Karte anzeigen"
        Me.cmdOrtShowMap.UniqueName = "EA348CA3F814437006840F32BCE27756"
        '
        'cmdSaveData
        '
        Me.cmdSaveData.ToolTipTitle = "Daten speichern"
        Me.cmdSaveData.UniqueName = "06BF18B21CAF44D766B11EA00F92C5EE"
        '
        'tlpDaten
        '
        Me.tlpDaten.AutoScroll = True
        Me.tlpDaten.AutoScrollMinSize = New System.Drawing.Size(0, 345)
        Me.tlpDaten.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpDaten.ColumnCount = 2
        Me.tlpDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDaten.Controls.Add(Me.panDaten1, 0, 0)
        Me.tlpDaten.Controls.Add(Me.panDaten2, 1, 0)
        Me.tlpDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDaten.Location = New System.Drawing.Point(0, 0)
        Me.tlpDaten.Name = "tlpDaten"
        Me.tlpDaten.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpDaten.RowCount = 1
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDaten.Size = New System.Drawing.Size(539, 345)
        Me.tlpDaten.TabIndex = 0
        '
        'panDaten1
        '
        Me.panDaten1.AutoScroll = True
        Me.panDaten1.AutoScrollMinSize = New System.Drawing.Size(0, 300)
        Me.panDaten1.Controls.Add(Me.tlpDaten1)
        Me.panDaten1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDaten1.Location = New System.Drawing.Point(10, 10)
        Me.panDaten1.Name = "panDaten1"
        Me.panDaten1.Size = New System.Drawing.Size(256, 325)
        Me.panDaten1.TabIndex = 1
        '
        'tlpDaten1
        '
        Me.tlpDaten1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpDaten1.ColumnCount = 2
        Me.tlpDaten1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpDaten1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDaten1.Controls.Add(Me.txtToleranz, 1, 9)
        Me.tlpDaten1.Controls.Add(Me.lblToleranz, 0, 9)
        Me.tlpDaten1.Controls.Add(Me.txtProbestellenID, 1, 12)
        Me.tlpDaten1.Controls.Add(Me.lblProbestellenID, 0, 12)
        Me.tlpDaten1.Controls.Add(Me.txtStreckenbreite, 1, 7)
        Me.tlpDaten1.Controls.Add(Me.lblStreckenbreite, 0, 7)
        Me.tlpDaten1.Controls.Add(Me.txtObereFischereibehoerde, 1, 0)
        Me.tlpDaten1.Controls.Add(Me.txtAnlass, 1, 10)
        Me.tlpDaten1.Controls.Add(Me.txtAnlassSonstiges, 1, 11)
        Me.tlpDaten1.Controls.Add(Me.KryptonLabel2, 0, 11)
        Me.tlpDaten1.Controls.Add(Me.lblAnlass, 0, 10)
        Me.tlpDaten1.Controls.Add(Me.txtLagebeschreibung, 1, 3)
        Me.tlpDaten1.Controls.Add(Me.txtKoordinate, 1, 8)
        Me.tlpDaten1.Controls.Add(Me.lblLagebeschreibung, 0, 3)
        Me.tlpDaten1.Controls.Add(Me.lblKoordinate, 0, 8)
        Me.tlpDaten1.Controls.Add(Me.txtStreckenlaenge, 1, 6)
        Me.tlpDaten1.Controls.Add(Me.txtAbschnitt, 1, 5)
        Me.tlpDaten1.Controls.Add(Me.txtDatumGenehmigung, 1, 1)
        Me.tlpDaten1.Controls.Add(Me.lblStreckenlaenge, 0, 6)
        Me.tlpDaten1.Controls.Add(Me.txtAktenzeichen, 1, 2)
        Me.tlpDaten1.Controls.Add(Me.lblObereFischereibehoerde, 0, 0)
        Me.tlpDaten1.Controls.Add(Me.lblGewaesser, 0, 4)
        Me.tlpDaten1.Controls.Add(Me.lblAktenzeichen, 0, 2)
        Me.tlpDaten1.Controls.Add(Me.txtGewaesser, 1, 4)
        Me.tlpDaten1.Controls.Add(Me.lblDatumGenehmigung, 0, 1)
        Me.tlpDaten1.Controls.Add(Me.lblAbschnitt, 0, 5)
        Me.tlpDaten1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDaten1.Location = New System.Drawing.Point(0, 0)
        Me.tlpDaten1.Name = "tlpDaten1"
        Me.tlpDaten1.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpDaten1.RowCount = 14
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDaten1.Size = New System.Drawing.Size(256, 325)
        Me.tlpDaten1.TabIndex = 5
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtToleranz.ButtonTabStop = False
        Me.txtToleranz.ButtonToolTip = "Toleranz auswählen"
        Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtToleranz.DataFilter = ""
        Me.txtToleranz.DataTable = Nothing
        Me.txtToleranz.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtToleranz.DisplayMember = ""
        Me.txtToleranz.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtToleranz.Label = "Sammler der Probe"
        Me.txtToleranz.LabelWidth = 80
        Me.txtToleranz.ListTimerInterval = 200
        Me.txtToleranz.ListToolTipsDelay = 1000
        Me.txtToleranz.ListToolTipsPositionDelta_X = 10
        Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
        Me.txtToleranz.Location = New System.Drawing.Point(167, 223)
        Me.txtToleranz.Margin = New System.Windows.Forms.Padding(0)
        Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.OnlySearchColumns = CType(resources.GetObject("txtToleranz.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtToleranz.OwnerForm = Nothing
        Me.txtToleranz.PopupMinimumWidth = 300
        Me.txtToleranz.SearchInText = True
        Me.txtToleranz.SearchInValueMember = True
        Me.txtToleranz.SearchOnlyDisplayMember = False
        Me.txtToleranz.SelectOnFocus = True
        Me.txtToleranz.Size = New System.Drawing.Size(82, 24)
        Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtToleranz.SortedColumn = ""
        Me.txtToleranz.TabIndex = 9
        Me.txtToleranz.TagExt = Nothing
        Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBorderColor = Nothing
        Me.txtToleranz.TextColor = System.Drawing.Color.Black
        Me.txtToleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtToleranz.Ticks = 0
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtToleranz.Value = ""
        Me.txtToleranz.ValueMember = ""
        Me.txtToleranz.VisibleColumns = CType(resources.GetObject("txtToleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtToleranz.WatermarkText = ""
        '
        'lblToleranz
        '
        Me.lblToleranz.Location = New System.Drawing.Point(10, 223)
        Me.lblToleranz.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblToleranz.Name = "lblToleranz"
        Me.lblToleranz.Size = New System.Drawing.Size(57, 20)
        Me.lblToleranz.TabIndex = 36
        Me.lblToleranz.Values.Text = "Toleranz"
        '
        'txtProbestellenID
        '
        Me.txtProbestellenID.AccessibleName = "Probestellen-ID"
        Me.txtProbestellenID.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtProbestellenID.AllowedChars = ""
        Me.txtProbestellenID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProbestellenID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProbestellenID.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProbestellenID.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtProbestellenID.ButtonImageUser = Nothing
        Me.txtProbestellenID.ButtonTabStop = False
        Me.txtProbestellenID.ButtonToolTip = ""
        Me.txtProbestellenID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtProbestellenID.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtProbestellenID.ContextMenuInt = Nothing
        Me.txtProbestellenID.DisplayMember = ""
        Me.txtProbestellenID.DisplayText = ""
        Me.txtProbestellenID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProbestellenID.DropDownWidth = 80
        Me.txtProbestellenID.EingabeToolTip = ""
        Me.txtProbestellenID.Einheit = "Label1"
        Me.txtProbestellenID.EinheitWidth = 30
        Me.txtProbestellenID.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtProbestellenID.FileDialog_FilterIndex = 1
        Me.txtProbestellenID.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtProbestellenID.FileDialog_ShowNewFolderButton = True
        Me.txtProbestellenID.ForeColor = System.Drawing.Color.Coral
        Me.txtProbestellenID.IsButtonEnabled = True
        Me.txtProbestellenID.IsButtonVisible = False
        Me.txtProbestellenID.IsCheckForDistinctValues = True
        Me.txtProbestellenID.IsCheckForListItems = False
        Me.txtProbestellenID.IsDisableEvents = False
        Me.txtProbestellenID.IsEinheitVisible = False
        Me.txtProbestellenID.IsLabelBold = False
        Me.txtProbestellenID.IsLabelVisible = False
        Me.txtProbestellenID.IsMultiLine = False
        Me.txtProbestellenID.IsReadOnly = True
        Me.txtProbestellenID.IsShowActiveBackColor = False
        Me.txtProbestellenID.IsShowReadOnlyBackColor = True
        Me.txtProbestellenID.IsSorted = True
        Me.txtProbestellenID.IsUseAdjustWidthComboBox = True
        Me.txtProbestellenID.Label = ""
        Me.txtProbestellenID.LabelWidth = 80
        Me.txtProbestellenID.Location = New System.Drawing.Point(167, 295)
        Me.txtProbestellenID.Margin = New System.Windows.Forms.Padding(0)
        Me.txtProbestellenID.MaxLength = 32767
        Me.txtProbestellenID.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProbestellenID.Name = "txtProbestellenID"
        Me.txtProbestellenID.OLEDBConnection = Nothing
        Me.txtProbestellenID.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProbestellenID.SelectOnFocus = True
        Me.txtProbestellenID.SelectSQL = ""
        Me.txtProbestellenID.Size = New System.Drawing.Size(82, 21)
        Me.txtProbestellenID.TabIndex = 12
        Me.txtProbestellenID.TagExt = Nothing
        Me.txtProbestellenID.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProbestellenID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProbestellenID.TextBackColor = System.Drawing.Color.White
        Me.txtProbestellenID.TextBorderColor = Nothing
        Me.txtProbestellenID.TextColor = System.Drawing.Color.Black
        Me.txtProbestellenID.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtProbestellenID.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtProbestellenID.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtProbestellenID.Value = ""
        Me.txtProbestellenID.ValueMember = ""
        '
        'lblProbestellenID
        '
        Me.lblProbestellenID.Location = New System.Drawing.Point(10, 295)
        Me.lblProbestellenID.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProbestellenID.Name = "lblProbestellenID"
        Me.lblProbestellenID.Size = New System.Drawing.Size(95, 20)
        Me.lblProbestellenID.TabIndex = 35
        Me.lblProbestellenID.Values.Text = "Probestellen-ID"
        '
        'txtStreckenbreite
        '
        Me.txtStreckenbreite.AccessibleName = "Streckenbreite"
        Me.txtStreckenbreite.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStreckenbreite.AllowedChars = "0123456789,"
        Me.txtStreckenbreite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStreckenbreite.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStreckenbreite.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStreckenbreite.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStreckenbreite.ButtonImageUser = Nothing
        Me.txtStreckenbreite.ButtonTabStop = False
        Me.txtStreckenbreite.ButtonToolTip = ""
        Me.txtStreckenbreite.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStreckenbreite.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStreckenbreite.ContextMenuInt = Nothing
        Me.txtStreckenbreite.DisplayMember = ""
        Me.txtStreckenbreite.DisplayText = ""
        Me.txtStreckenbreite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStreckenbreite.DropDownWidth = 80
        Me.txtStreckenbreite.EingabeToolTip = ""
        Me.txtStreckenbreite.Einheit = "Label1"
        Me.txtStreckenbreite.EinheitWidth = 30
        Me.txtStreckenbreite.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStreckenbreite.FileDialog_FilterIndex = 1
        Me.txtStreckenbreite.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStreckenbreite.FileDialog_ShowNewFolderButton = True
        Me.txtStreckenbreite.ForeColor = System.Drawing.Color.Coral
        Me.txtStreckenbreite.IsButtonEnabled = True
        Me.txtStreckenbreite.IsButtonVisible = False
        Me.txtStreckenbreite.IsCheckForDistinctValues = True
        Me.txtStreckenbreite.IsCheckForListItems = False
        Me.txtStreckenbreite.IsDisableEvents = False
        Me.txtStreckenbreite.IsEinheitVisible = False
        Me.txtStreckenbreite.IsLabelBold = False
        Me.txtStreckenbreite.IsLabelVisible = False
        Me.txtStreckenbreite.IsMultiLine = False
        Me.txtStreckenbreite.IsReadOnly = True
        Me.txtStreckenbreite.IsShowActiveBackColor = False
        Me.txtStreckenbreite.IsShowReadOnlyBackColor = True
        Me.txtStreckenbreite.IsSorted = True
        Me.txtStreckenbreite.IsUseAdjustWidthComboBox = True
        Me.txtStreckenbreite.Label = ""
        Me.txtStreckenbreite.LabelWidth = 80
        Me.txtStreckenbreite.Location = New System.Drawing.Point(167, 175)
        Me.txtStreckenbreite.Margin = New System.Windows.Forms.Padding(0)
        Me.txtStreckenbreite.MaxLength = 32767
        Me.txtStreckenbreite.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStreckenbreite.Name = "txtStreckenbreite"
        Me.txtStreckenbreite.OLEDBConnection = Nothing
        Me.txtStreckenbreite.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStreckenbreite.SelectOnFocus = True
        Me.txtStreckenbreite.SelectSQL = ""
        Me.txtStreckenbreite.Size = New System.Drawing.Size(82, 21)
        Me.txtStreckenbreite.TabIndex = 7
        Me.txtStreckenbreite.TagExt = Nothing
        Me.txtStreckenbreite.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStreckenbreite.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStreckenbreite.TextBackColor = System.Drawing.Color.White
        Me.txtStreckenbreite.TextBorderColor = Nothing
        Me.txtStreckenbreite.TextColor = System.Drawing.Color.Black
        Me.txtStreckenbreite.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStreckenbreite.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStreckenbreite.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStreckenbreite.Value = ""
        Me.txtStreckenbreite.ValueMember = ""
        '
        'lblStreckenbreite
        '
        Me.lblStreckenbreite.Location = New System.Drawing.Point(10, 175)
        Me.lblStreckenbreite.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblStreckenbreite.Name = "lblStreckenbreite"
        Me.lblStreckenbreite.Size = New System.Drawing.Size(110, 20)
        Me.lblStreckenbreite.TabIndex = 34
        Me.lblStreckenbreite.Values.Text = "Streckenbreite (m)"
        '
        'txtObereFischereibehoerde
        '
        Me.txtObereFischereibehoerde.AccessibleName = "Obere Fischereibehörde"
        Me.txtObereFischereibehoerde.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtObereFischereibehoerde.ButtonTabStop = False
        Me.txtObereFischereibehoerde.ButtonToolTip = "Obere Fischereibehörde auswählen..."
        Me.txtObereFischereibehoerde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtObereFischereibehoerde.DataFilter = ""
        Me.txtObereFischereibehoerde.DataTable = Nothing
        Me.txtObereFischereibehoerde.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtObereFischereibehoerde.DisplayMember = ""
        Me.txtObereFischereibehoerde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObereFischereibehoerde.ExcludeSearchColumns = CType(resources.GetObject("txtObereFischereibehoerde.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtObereFischereibehoerde.InfoText = ""
        Me.txtObereFischereibehoerde.IsButtonEnabled = True
        Me.txtObereFischereibehoerde.IsClosePopupIfNone = True
        Me.txtObereFischereibehoerde.IsLabelBold = False
        Me.txtObereFischereibehoerde.IsLabelVisible = False
        Me.txtObereFischereibehoerde.IsOpenPopupIfNone = True
        Me.txtObereFischereibehoerde.IsReadOnly = False
        Me.txtObereFischereibehoerde.IsResetTextOnValidate = True
        Me.txtObereFischereibehoerde.IsShowActiveBackColor = False
        Me.txtObereFischereibehoerde.IsShowAllIfNone = True
        Me.txtObereFischereibehoerde.IsShowAllIfOnlyOneLeft = False
        Me.txtObereFischereibehoerde.IsShowInfoTextTooltip = False
        Me.txtObereFischereibehoerde.IsShowListToolTips = True
        Me.txtObereFischereibehoerde.IsShowReadOnlyBackColor = True
        Me.txtObereFischereibehoerde.IsSorted = True
        Me.txtObereFischereibehoerde.Label = "Sammler der Probe"
        Me.txtObereFischereibehoerde.LabelWidth = 80
        Me.txtObereFischereibehoerde.ListTimerInterval = 200
        Me.txtObereFischereibehoerde.ListToolTipsDelay = 1000
        Me.txtObereFischereibehoerde.ListToolTipsPositionDelta_X = 10
        Me.txtObereFischereibehoerde.ListToolTipsPositionDelta_Y = 24
        Me.txtObereFischereibehoerde.Location = New System.Drawing.Point(167, 7)
        Me.txtObereFischereibehoerde.Margin = New System.Windows.Forms.Padding(0)
        Me.txtObereFischereibehoerde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtObereFischereibehoerde.Name = "txtObereFischereibehoerde"
        Me.txtObereFischereibehoerde.OnlySearchColumns = CType(resources.GetObject("txtObereFischereibehoerde.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtObereFischereibehoerde.OwnerForm = Nothing
        Me.txtObereFischereibehoerde.PopupMinimumWidth = 300
        Me.txtObereFischereibehoerde.SearchInText = True
        Me.txtObereFischereibehoerde.SearchInValueMember = True
        Me.txtObereFischereibehoerde.SearchOnlyDisplayMember = False
        Me.txtObereFischereibehoerde.SelectOnFocus = True
        Me.txtObereFischereibehoerde.Size = New System.Drawing.Size(82, 24)
        Me.txtObereFischereibehoerde.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtObereFischereibehoerde.SortedColumn = ""
        Me.txtObereFischereibehoerde.TabIndex = 0
        Me.txtObereFischereibehoerde.TagExt = Nothing
        Me.txtObereFischereibehoerde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtObereFischereibehoerde.TextBackColor = System.Drawing.Color.White
        Me.txtObereFischereibehoerde.TextBorderColor = Nothing
        Me.txtObereFischereibehoerde.TextColor = System.Drawing.Color.Black
        Me.txtObereFischereibehoerde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtObereFischereibehoerde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtObereFischereibehoerde.Ticks = 0
        Me.txtObereFischereibehoerde.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtObereFischereibehoerde.Value = ""
        Me.txtObereFischereibehoerde.ValueMember = ""
        Me.txtObereFischereibehoerde.VisibleColumns = CType(resources.GetObject("txtObereFischereibehoerde.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtObereFischereibehoerde.WatermarkText = ""
        '
        'txtAnlass
        '
        Me.txtAnlass.AccessibleName = "Projekt/Anlass"
        Me.txtAnlass.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtAnlass.ButtonTabStop = False
        Me.txtAnlass.ButtonToolTip = "Projekt/Anlass auswählen"
        Me.txtAnlass.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnlass.DataFilter = ""
        Me.txtAnlass.DataTable = Nothing
        Me.txtAnlass.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAnlass.DisplayMember = ""
        Me.txtAnlass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnlass.ExcludeSearchColumns = CType(resources.GetObject("txtAnlass.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnlass.InfoText = ""
        Me.txtAnlass.IsButtonEnabled = True
        Me.txtAnlass.IsClosePopupIfNone = True
        Me.txtAnlass.IsLabelBold = False
        Me.txtAnlass.IsLabelVisible = False
        Me.txtAnlass.IsOpenPopupIfNone = True
        Me.txtAnlass.IsReadOnly = False
        Me.txtAnlass.IsResetTextOnValidate = True
        Me.txtAnlass.IsShowActiveBackColor = False
        Me.txtAnlass.IsShowAllIfNone = True
        Me.txtAnlass.IsShowAllIfOnlyOneLeft = False
        Me.txtAnlass.IsShowInfoTextTooltip = False
        Me.txtAnlass.IsShowListToolTips = True
        Me.txtAnlass.IsShowReadOnlyBackColor = True
        Me.txtAnlass.IsSorted = True
        Me.txtAnlass.Label = "Sammler der Probe"
        Me.txtAnlass.LabelWidth = 80
        Me.txtAnlass.ListTimerInterval = 200
        Me.txtAnlass.ListToolTipsDelay = 1000
        Me.txtAnlass.ListToolTipsPositionDelta_X = 10
        Me.txtAnlass.ListToolTipsPositionDelta_Y = 24
        Me.txtAnlass.Location = New System.Drawing.Point(167, 247)
        Me.txtAnlass.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAnlass.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnlass.Name = "txtAnlass"
        Me.txtAnlass.OnlySearchColumns = CType(resources.GetObject("txtAnlass.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnlass.OwnerForm = Nothing
        Me.txtAnlass.PopupMinimumWidth = 300
        Me.txtAnlass.SearchInText = True
        Me.txtAnlass.SearchInValueMember = True
        Me.txtAnlass.SearchOnlyDisplayMember = False
        Me.txtAnlass.SelectOnFocus = True
        Me.txtAnlass.Size = New System.Drawing.Size(82, 24)
        Me.txtAnlass.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAnlass.SortedColumn = ""
        Me.txtAnlass.TabIndex = 10
        Me.txtAnlass.TagExt = Nothing
        Me.txtAnlass.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnlass.TextBackColor = System.Drawing.Color.White
        Me.txtAnlass.TextBorderColor = Nothing
        Me.txtAnlass.TextColor = System.Drawing.Color.Black
        Me.txtAnlass.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnlass.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnlass.Ticks = 0
        Me.txtAnlass.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtAnlass.Value = ""
        Me.txtAnlass.ValueMember = ""
        Me.txtAnlass.VisibleColumns = CType(resources.GetObject("txtAnlass.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnlass.WatermarkText = ""
        '
        'txtAnlassSonstiges
        '
        Me.txtAnlassSonstiges.AccessibleName = "Projekt/Anlass (sonstiges)"
        Me.txtAnlassSonstiges.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnlassSonstiges.AllowedChars = ""
        Me.txtAnlassSonstiges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnlassSonstiges.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnlassSonstiges.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnlassSonstiges.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnlassSonstiges.ButtonImageUser = Nothing
        Me.txtAnlassSonstiges.ButtonTabStop = False
        Me.txtAnlassSonstiges.ButtonToolTip = ""
        Me.txtAnlassSonstiges.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnlassSonstiges.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnlassSonstiges.ContextMenuInt = Nothing
        Me.txtAnlassSonstiges.DisplayMember = ""
        Me.txtAnlassSonstiges.DisplayText = ""
        Me.txtAnlassSonstiges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnlassSonstiges.DropDownWidth = 80
        Me.txtAnlassSonstiges.EingabeToolTip = ""
        Me.txtAnlassSonstiges.Einheit = "Label1"
        Me.txtAnlassSonstiges.EinheitWidth = 30
        Me.txtAnlassSonstiges.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnlassSonstiges.FileDialog_FilterIndex = 1
        Me.txtAnlassSonstiges.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnlassSonstiges.FileDialog_ShowNewFolderButton = True
        Me.txtAnlassSonstiges.ForeColor = System.Drawing.Color.Coral
        Me.txtAnlassSonstiges.IsButtonEnabled = True
        Me.txtAnlassSonstiges.IsButtonVisible = False
        Me.txtAnlassSonstiges.IsCheckForDistinctValues = True
        Me.txtAnlassSonstiges.IsCheckForListItems = False
        Me.txtAnlassSonstiges.IsDisableEvents = False
        Me.txtAnlassSonstiges.IsEinheitVisible = False
        Me.txtAnlassSonstiges.IsLabelBold = False
        Me.txtAnlassSonstiges.IsLabelVisible = False
        Me.txtAnlassSonstiges.IsMultiLine = False
        Me.txtAnlassSonstiges.IsReadOnly = True
        Me.txtAnlassSonstiges.IsShowActiveBackColor = False
        Me.txtAnlassSonstiges.IsShowReadOnlyBackColor = True
        Me.txtAnlassSonstiges.IsSorted = True
        Me.txtAnlassSonstiges.IsUseAdjustWidthComboBox = True
        Me.txtAnlassSonstiges.Label = ""
        Me.txtAnlassSonstiges.LabelWidth = 80
        Me.txtAnlassSonstiges.Location = New System.Drawing.Point(167, 271)
        Me.txtAnlassSonstiges.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAnlassSonstiges.MaxLength = 32767
        Me.txtAnlassSonstiges.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnlassSonstiges.Name = "txtAnlassSonstiges"
        Me.txtAnlassSonstiges.OLEDBConnection = Nothing
        Me.txtAnlassSonstiges.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnlassSonstiges.SelectOnFocus = True
        Me.txtAnlassSonstiges.SelectSQL = ""
        Me.txtAnlassSonstiges.Size = New System.Drawing.Size(82, 21)
        Me.txtAnlassSonstiges.TabIndex = 11
        Me.txtAnlassSonstiges.TagExt = Nothing
        Me.txtAnlassSonstiges.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnlassSonstiges.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnlassSonstiges.TextBackColor = System.Drawing.Color.White
        Me.txtAnlassSonstiges.TextBorderColor = Nothing
        Me.txtAnlassSonstiges.TextColor = System.Drawing.Color.Black
        Me.txtAnlassSonstiges.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnlassSonstiges.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnlassSonstiges.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnlassSonstiges.Value = ""
        Me.txtAnlassSonstiges.ValueMember = ""
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(10, 271)
        Me.KryptonLabel2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(157, 20)
        Me.KryptonLabel2.TabIndex = 33
        Me.KryptonLabel2.Values.Text = "Projekt / Anlass (sonstiges)"
        '
        'lblAnlass
        '
        Me.lblAnlass.Location = New System.Drawing.Point(10, 247)
        Me.lblAnlass.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnlass.Name = "lblAnlass"
        Me.lblAnlass.Size = New System.Drawing.Size(95, 20)
        Me.lblAnlass.TabIndex = 32
        Me.lblAnlass.Values.Text = "Projekt / Anlass"
        '
        'txtLagebeschreibung
        '
        Me.txtLagebeschreibung.AccessibleName = "Probestelle/Lage"
        Me.txtLagebeschreibung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLagebeschreibung.AllowedChars = ""
        Me.txtLagebeschreibung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLagebeschreibung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLagebeschreibung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLagebeschreibung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLagebeschreibung.ButtonImageUser = Nothing
        Me.txtLagebeschreibung.ButtonTabStop = False
        Me.txtLagebeschreibung.ButtonToolTip = "Koordinate der Genehmigung"
        Me.txtLagebeschreibung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLagebeschreibung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLagebeschreibung.ContextMenuInt = Nothing
        Me.txtLagebeschreibung.DisplayMember = ""
        Me.txtLagebeschreibung.DisplayText = ""
        Me.txtLagebeschreibung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLagebeschreibung.DropDownWidth = 80
        Me.txtLagebeschreibung.EingabeToolTip = ""
        Me.txtLagebeschreibung.Einheit = "Label1"
        Me.txtLagebeschreibung.EinheitWidth = 30
        Me.txtLagebeschreibung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLagebeschreibung.FileDialog_FilterIndex = 1
        Me.txtLagebeschreibung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLagebeschreibung.FileDialog_ShowNewFolderButton = True
        Me.txtLagebeschreibung.ForeColor = System.Drawing.Color.Coral
        Me.txtLagebeschreibung.IsButtonEnabled = True
        Me.txtLagebeschreibung.IsButtonVisible = False
        Me.txtLagebeschreibung.IsCheckForDistinctValues = True
        Me.txtLagebeschreibung.IsCheckForListItems = False
        Me.txtLagebeschreibung.IsDisableEvents = False
        Me.txtLagebeschreibung.IsEinheitVisible = False
        Me.txtLagebeschreibung.IsLabelBold = False
        Me.txtLagebeschreibung.IsLabelVisible = False
        Me.txtLagebeschreibung.IsMultiLine = False
        Me.txtLagebeschreibung.IsReadOnly = True
        Me.txtLagebeschreibung.IsShowActiveBackColor = False
        Me.txtLagebeschreibung.IsShowReadOnlyBackColor = True
        Me.txtLagebeschreibung.IsSorted = True
        Me.txtLagebeschreibung.IsUseAdjustWidthComboBox = True
        Me.txtLagebeschreibung.Label = ""
        Me.txtLagebeschreibung.LabelWidth = 80
        Me.txtLagebeschreibung.Location = New System.Drawing.Point(167, 79)
        Me.txtLagebeschreibung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLagebeschreibung.MaxLength = 32767
        Me.txtLagebeschreibung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLagebeschreibung.Name = "txtLagebeschreibung"
        Me.txtLagebeschreibung.OLEDBConnection = Nothing
        Me.txtLagebeschreibung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLagebeschreibung.SelectOnFocus = True
        Me.txtLagebeschreibung.SelectSQL = ""
        Me.txtLagebeschreibung.Size = New System.Drawing.Size(82, 21)
        Me.txtLagebeschreibung.TabIndex = 3
        Me.txtLagebeschreibung.TagExt = Nothing
        Me.txtLagebeschreibung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLagebeschreibung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLagebeschreibung.TextBackColor = System.Drawing.Color.White
        Me.txtLagebeschreibung.TextBorderColor = Nothing
        Me.txtLagebeschreibung.TextColor = System.Drawing.Color.Black
        Me.txtLagebeschreibung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLagebeschreibung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLagebeschreibung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLagebeschreibung.Value = ""
        Me.txtLagebeschreibung.ValueMember = ""
        '
        'txtKoordinate
        '
        Me.txtKoordinate.AccessibleName = "Koordinate der Befischung"
        Me.txtKoordinate.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKoordinate.AllowedChars = ""
        Me.txtKoordinate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKoordinate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKoordinate.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKoordinate.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKoordinate.ButtonImageUser = Nothing
        Me.txtKoordinate.ButtonTabStop = False
        Me.txtKoordinate.ButtonToolTip = "Koordinate der Befischung festlegen..."
        Me.txtKoordinate.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKoordinate.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKoordinate.ContextMenuInt = Nothing
        Me.txtKoordinate.DisplayMember = ""
        Me.txtKoordinate.DisplayText = ""
        Me.txtKoordinate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKoordinate.DropDownWidth = 80
        Me.txtKoordinate.EingabeToolTip = ""
        Me.txtKoordinate.Einheit = "Label1"
        Me.txtKoordinate.EinheitWidth = 30
        Me.txtKoordinate.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKoordinate.FileDialog_FilterIndex = 1
        Me.txtKoordinate.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKoordinate.FileDialog_ShowNewFolderButton = True
        Me.txtKoordinate.ForeColor = System.Drawing.Color.Coral
        Me.txtKoordinate.IsButtonEnabled = True
        Me.txtKoordinate.IsButtonVisible = True
        Me.txtKoordinate.IsCheckForDistinctValues = True
        Me.txtKoordinate.IsCheckForListItems = False
        Me.txtKoordinate.IsDisableEvents = False
        Me.txtKoordinate.IsEinheitVisible = False
        Me.txtKoordinate.IsLabelBold = False
        Me.txtKoordinate.IsLabelVisible = False
        Me.txtKoordinate.IsMultiLine = False
        Me.txtKoordinate.IsReadOnly = True
        Me.txtKoordinate.IsShowActiveBackColor = False
        Me.txtKoordinate.IsShowReadOnlyBackColor = True
        Me.txtKoordinate.IsSorted = True
        Me.txtKoordinate.IsUseAdjustWidthComboBox = True
        Me.txtKoordinate.Label = ""
        Me.txtKoordinate.LabelWidth = 80
        Me.txtKoordinate.Location = New System.Drawing.Point(167, 199)
        Me.txtKoordinate.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKoordinate.MaxLength = 32767
        Me.txtKoordinate.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKoordinate.Name = "txtKoordinate"
        Me.txtKoordinate.OLEDBConnection = Nothing
        Me.txtKoordinate.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKoordinate.SelectOnFocus = True
        Me.txtKoordinate.SelectSQL = ""
        Me.txtKoordinate.Size = New System.Drawing.Size(82, 21)
        Me.txtKoordinate.TabIndex = 8
        Me.txtKoordinate.TagExt = Nothing
        Me.txtKoordinate.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKoordinate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKoordinate.TextBackColor = System.Drawing.Color.White
        Me.txtKoordinate.TextBorderColor = Nothing
        Me.txtKoordinate.TextColor = System.Drawing.Color.Black
        Me.txtKoordinate.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKoordinate.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKoordinate.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKoordinate.Value = ""
        Me.txtKoordinate.ValueMember = ""
        '
        'lblLagebeschreibung
        '
        Me.lblLagebeschreibung.Location = New System.Drawing.Point(10, 79)
        Me.lblLagebeschreibung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLagebeschreibung.Name = "lblLagebeschreibung"
        Me.lblLagebeschreibung.Size = New System.Drawing.Size(108, 20)
        Me.lblLagebeschreibung.TabIndex = 28
        Me.lblLagebeschreibung.Values.Text = "Probestelle / Lage"
        '
        'lblKoordinate
        '
        Me.lblKoordinate.Location = New System.Drawing.Point(10, 199)
        Me.lblKoordinate.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblKoordinate.Name = "lblKoordinate"
        Me.lblKoordinate.Size = New System.Drawing.Size(131, 20)
        Me.lblKoordinate.TabIndex = 27
        Me.lblKoordinate.Values.Text = "Koordinate Startpunkt"
        '
        'txtStreckenlaenge
        '
        Me.txtStreckenlaenge.AccessibleName = "Streckenlänge"
        Me.txtStreckenlaenge.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStreckenlaenge.AllowedChars = "0123456789,"
        Me.txtStreckenlaenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStreckenlaenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStreckenlaenge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStreckenlaenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStreckenlaenge.ButtonImageUser = Nothing
        Me.txtStreckenlaenge.ButtonTabStop = False
        Me.txtStreckenlaenge.ButtonToolTip = ""
        Me.txtStreckenlaenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStreckenlaenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStreckenlaenge.ContextMenuInt = Nothing
        Me.txtStreckenlaenge.DisplayMember = ""
        Me.txtStreckenlaenge.DisplayText = ""
        Me.txtStreckenlaenge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStreckenlaenge.DropDownWidth = 80
        Me.txtStreckenlaenge.EingabeToolTip = ""
        Me.txtStreckenlaenge.Einheit = "Label1"
        Me.txtStreckenlaenge.EinheitWidth = 30
        Me.txtStreckenlaenge.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStreckenlaenge.FileDialog_FilterIndex = 1
        Me.txtStreckenlaenge.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStreckenlaenge.FileDialog_ShowNewFolderButton = True
        Me.txtStreckenlaenge.ForeColor = System.Drawing.Color.Coral
        Me.txtStreckenlaenge.IsButtonEnabled = True
        Me.txtStreckenlaenge.IsButtonVisible = False
        Me.txtStreckenlaenge.IsCheckForDistinctValues = True
        Me.txtStreckenlaenge.IsCheckForListItems = False
        Me.txtStreckenlaenge.IsDisableEvents = False
        Me.txtStreckenlaenge.IsEinheitVisible = False
        Me.txtStreckenlaenge.IsLabelBold = False
        Me.txtStreckenlaenge.IsLabelVisible = False
        Me.txtStreckenlaenge.IsMultiLine = False
        Me.txtStreckenlaenge.IsReadOnly = True
        Me.txtStreckenlaenge.IsShowActiveBackColor = False
        Me.txtStreckenlaenge.IsShowReadOnlyBackColor = True
        Me.txtStreckenlaenge.IsSorted = True
        Me.txtStreckenlaenge.IsUseAdjustWidthComboBox = True
        Me.txtStreckenlaenge.Label = ""
        Me.txtStreckenlaenge.LabelWidth = 80
        Me.txtStreckenlaenge.Location = New System.Drawing.Point(167, 151)
        Me.txtStreckenlaenge.Margin = New System.Windows.Forms.Padding(0)
        Me.txtStreckenlaenge.MaxLength = 32767
        Me.txtStreckenlaenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStreckenlaenge.Name = "txtStreckenlaenge"
        Me.txtStreckenlaenge.OLEDBConnection = Nothing
        Me.txtStreckenlaenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStreckenlaenge.SelectOnFocus = True
        Me.txtStreckenlaenge.SelectSQL = ""
        Me.txtStreckenlaenge.Size = New System.Drawing.Size(82, 21)
        Me.txtStreckenlaenge.TabIndex = 6
        Me.txtStreckenlaenge.TagExt = Nothing
        Me.txtStreckenlaenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStreckenlaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStreckenlaenge.TextBackColor = System.Drawing.Color.White
        Me.txtStreckenlaenge.TextBorderColor = Nothing
        Me.txtStreckenlaenge.TextColor = System.Drawing.Color.Black
        Me.txtStreckenlaenge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStreckenlaenge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStreckenlaenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStreckenlaenge.Value = ""
        Me.txtStreckenlaenge.ValueMember = ""
        '
        'txtAbschnitt
        '
        Me.txtAbschnitt.AccessibleName = "Abschnitt"
        Me.txtAbschnitt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAbschnitt.AllowedChars = ""
        Me.txtAbschnitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAbschnitt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAbschnitt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAbschnitt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAbschnitt.ButtonImageUser = Nothing
        Me.txtAbschnitt.ButtonTabStop = False
        Me.txtAbschnitt.ButtonToolTip = ""
        Me.txtAbschnitt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAbschnitt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAbschnitt.ContextMenuInt = Nothing
        Me.txtAbschnitt.DisplayMember = ""
        Me.txtAbschnitt.DisplayText = ""
        Me.txtAbschnitt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAbschnitt.DropDownWidth = 80
        Me.txtAbschnitt.EingabeToolTip = ""
        Me.txtAbschnitt.Einheit = "Label1"
        Me.txtAbschnitt.EinheitWidth = 30
        Me.txtAbschnitt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAbschnitt.FileDialog_FilterIndex = 1
        Me.txtAbschnitt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAbschnitt.FileDialog_ShowNewFolderButton = True
        Me.txtAbschnitt.ForeColor = System.Drawing.Color.Coral
        Me.txtAbschnitt.IsButtonEnabled = True
        Me.txtAbschnitt.IsButtonVisible = False
        Me.txtAbschnitt.IsCheckForDistinctValues = True
        Me.txtAbschnitt.IsCheckForListItems = False
        Me.txtAbschnitt.IsDisableEvents = False
        Me.txtAbschnitt.IsEinheitVisible = False
        Me.txtAbschnitt.IsLabelBold = False
        Me.txtAbschnitt.IsLabelVisible = False
        Me.txtAbschnitt.IsMultiLine = False
        Me.txtAbschnitt.IsReadOnly = True
        Me.txtAbschnitt.IsShowActiveBackColor = False
        Me.txtAbschnitt.IsShowReadOnlyBackColor = True
        Me.txtAbschnitt.IsSorted = True
        Me.txtAbschnitt.IsUseAdjustWidthComboBox = True
        Me.txtAbschnitt.Label = ""
        Me.txtAbschnitt.LabelWidth = 80
        Me.txtAbschnitt.Location = New System.Drawing.Point(167, 127)
        Me.txtAbschnitt.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAbschnitt.MaxLength = 32767
        Me.txtAbschnitt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAbschnitt.Name = "txtAbschnitt"
        Me.txtAbschnitt.OLEDBConnection = Nothing
        Me.txtAbschnitt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAbschnitt.SelectOnFocus = True
        Me.txtAbschnitt.SelectSQL = ""
        Me.txtAbschnitt.Size = New System.Drawing.Size(82, 21)
        Me.txtAbschnitt.TabIndex = 5
        Me.txtAbschnitt.TagExt = Nothing
        Me.txtAbschnitt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAbschnitt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAbschnitt.TextBackColor = System.Drawing.Color.White
        Me.txtAbschnitt.TextBorderColor = Nothing
        Me.txtAbschnitt.TextColor = System.Drawing.Color.Black
        Me.txtAbschnitt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAbschnitt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAbschnitt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAbschnitt.Value = ""
        Me.txtAbschnitt.ValueMember = ""
        '
        'txtDatumGenehmigung
        '
        Me.txtDatumGenehmigung.AccessibleName = "Datum der Genehmigung"
        Me.txtDatumGenehmigung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumGenehmigung.AllowedChars = "0123456789."
        Me.txtDatumGenehmigung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumGenehmigung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumGenehmigung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumGenehmigung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumGenehmigung.ButtonImageUser = Nothing
        Me.txtDatumGenehmigung.ButtonTabStop = False
        Me.txtDatumGenehmigung.ButtonToolTip = ""
        Me.txtDatumGenehmigung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumGenehmigung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumGenehmigung.ContextMenuInt = Nothing
        Me.txtDatumGenehmigung.DisplayMember = ""
        Me.txtDatumGenehmigung.DisplayText = ""
        Me.txtDatumGenehmigung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDatumGenehmigung.DropDownWidth = 80
        Me.txtDatumGenehmigung.EingabeToolTip = ""
        Me.txtDatumGenehmigung.Einheit = "Label1"
        Me.txtDatumGenehmigung.EinheitWidth = 30
        Me.txtDatumGenehmigung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumGenehmigung.FileDialog_FilterIndex = 1
        Me.txtDatumGenehmigung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumGenehmigung.FileDialog_ShowNewFolderButton = True
        Me.txtDatumGenehmigung.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumGenehmigung.IsButtonEnabled = True
        Me.txtDatumGenehmigung.IsButtonVisible = True
        Me.txtDatumGenehmigung.IsCheckForDistinctValues = True
        Me.txtDatumGenehmigung.IsCheckForListItems = False
        Me.txtDatumGenehmigung.IsDisableEvents = False
        Me.txtDatumGenehmigung.IsEinheitVisible = False
        Me.txtDatumGenehmigung.IsLabelBold = False
        Me.txtDatumGenehmigung.IsLabelVisible = False
        Me.txtDatumGenehmigung.IsMultiLine = False
        Me.txtDatumGenehmigung.IsReadOnly = True
        Me.txtDatumGenehmigung.IsShowActiveBackColor = False
        Me.txtDatumGenehmigung.IsShowReadOnlyBackColor = True
        Me.txtDatumGenehmigung.IsSorted = True
        Me.txtDatumGenehmigung.IsUseAdjustWidthComboBox = True
        Me.txtDatumGenehmigung.Label = "Label1"
        Me.txtDatumGenehmigung.LabelWidth = 120
        Me.txtDatumGenehmigung.Location = New System.Drawing.Point(167, 31)
        Me.txtDatumGenehmigung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatumGenehmigung.MaxLength = 10
        Me.txtDatumGenehmigung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumGenehmigung.Name = "txtDatumGenehmigung"
        Me.txtDatumGenehmigung.OLEDBConnection = Nothing
        Me.txtDatumGenehmigung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumGenehmigung.SelectOnFocus = True
        Me.txtDatumGenehmigung.SelectSQL = ""
        Me.txtDatumGenehmigung.Size = New System.Drawing.Size(82, 24)
        Me.txtDatumGenehmigung.TabIndex = 1
        Me.txtDatumGenehmigung.TagExt = Nothing
        Me.txtDatumGenehmigung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumGenehmigung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumGenehmigung.TextBackColor = System.Drawing.Color.White
        Me.txtDatumGenehmigung.TextBorderColor = Nothing
        Me.txtDatumGenehmigung.TextColor = System.Drawing.Color.Black
        Me.txtDatumGenehmigung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumGenehmigung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumGenehmigung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumGenehmigung.Value = ""
        Me.txtDatumGenehmigung.ValueMember = ""
        '
        'lblStreckenlaenge
        '
        Me.lblStreckenlaenge.Location = New System.Drawing.Point(10, 151)
        Me.lblStreckenlaenge.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblStreckenlaenge.Name = "lblStreckenlaenge"
        Me.lblStreckenlaenge.Size = New System.Drawing.Size(109, 20)
        Me.lblStreckenlaenge.TabIndex = 26
        Me.lblStreckenlaenge.Values.Text = "Streckenlänge (m)"
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AccessibleName = "Aktenzeichen"
        Me.txtAktenzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAktenzeichen.AllowedChars = ""
        Me.txtAktenzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAktenzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAktenzeichen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAktenzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAktenzeichen.ButtonImageUser = Nothing
        Me.txtAktenzeichen.ButtonTabStop = False
        Me.txtAktenzeichen.ButtonToolTip = ""
        Me.txtAktenzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAktenzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAktenzeichen.ContextMenuInt = Nothing
        Me.txtAktenzeichen.DisplayMember = ""
        Me.txtAktenzeichen.DisplayText = ""
        Me.txtAktenzeichen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAktenzeichen.DropDownWidth = 80
        Me.txtAktenzeichen.EingabeToolTip = ""
        Me.txtAktenzeichen.Einheit = "Label1"
        Me.txtAktenzeichen.EinheitWidth = 30
        Me.txtAktenzeichen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAktenzeichen.FileDialog_FilterIndex = 1
        Me.txtAktenzeichen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAktenzeichen.FileDialog_ShowNewFolderButton = True
        Me.txtAktenzeichen.ForeColor = System.Drawing.Color.Coral
        Me.txtAktenzeichen.IsButtonEnabled = True
        Me.txtAktenzeichen.IsButtonVisible = False
        Me.txtAktenzeichen.IsCheckForDistinctValues = True
        Me.txtAktenzeichen.IsCheckForListItems = False
        Me.txtAktenzeichen.IsDisableEvents = False
        Me.txtAktenzeichen.IsEinheitVisible = False
        Me.txtAktenzeichen.IsLabelBold = False
        Me.txtAktenzeichen.IsLabelVisible = False
        Me.txtAktenzeichen.IsMultiLine = False
        Me.txtAktenzeichen.IsReadOnly = True
        Me.txtAktenzeichen.IsShowActiveBackColor = False
        Me.txtAktenzeichen.IsShowReadOnlyBackColor = True
        Me.txtAktenzeichen.IsSorted = True
        Me.txtAktenzeichen.IsUseAdjustWidthComboBox = True
        Me.txtAktenzeichen.Label = ""
        Me.txtAktenzeichen.LabelWidth = 80
        Me.txtAktenzeichen.Location = New System.Drawing.Point(167, 55)
        Me.txtAktenzeichen.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAktenzeichen.MaxLength = 32767
        Me.txtAktenzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.OLEDBConnection = Nothing
        Me.txtAktenzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAktenzeichen.SelectOnFocus = True
        Me.txtAktenzeichen.SelectSQL = ""
        Me.txtAktenzeichen.Size = New System.Drawing.Size(82, 21)
        Me.txtAktenzeichen.TabIndex = 2
        Me.txtAktenzeichen.TagExt = Nothing
        Me.txtAktenzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAktenzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAktenzeichen.TextBackColor = System.Drawing.Color.White
        Me.txtAktenzeichen.TextBorderColor = Nothing
        Me.txtAktenzeichen.TextColor = System.Drawing.Color.Black
        Me.txtAktenzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAktenzeichen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAktenzeichen.Value = ""
        Me.txtAktenzeichen.ValueMember = ""
        '
        'lblObereFischereibehoerde
        '
        Me.lblObereFischereibehoerde.Location = New System.Drawing.Point(10, 7)
        Me.lblObereFischereibehoerde.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblObereFischereibehoerde.Name = "lblObereFischereibehoerde"
        Me.lblObereFischereibehoerde.Size = New System.Drawing.Size(141, 20)
        Me.lblObereFischereibehoerde.TabIndex = 7
        Me.lblObereFischereibehoerde.Values.Text = "Obere Fischereibehörde"
        '
        'lblGewaesser
        '
        Me.lblGewaesser.Location = New System.Drawing.Point(10, 103)
        Me.lblGewaesser.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGewaesser.Name = "lblGewaesser"
        Me.lblGewaesser.Size = New System.Drawing.Size(62, 20)
        Me.lblGewaesser.TabIndex = 6
        Me.lblGewaesser.Values.Text = "Gewässer"
        '
        'lblAktenzeichen
        '
        Me.lblAktenzeichen.Location = New System.Drawing.Point(10, 55)
        Me.lblAktenzeichen.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAktenzeichen.Name = "lblAktenzeichen"
        Me.lblAktenzeichen.Size = New System.Drawing.Size(83, 20)
        Me.lblAktenzeichen.TabIndex = 5
        Me.lblAktenzeichen.Values.Text = "Aktenzeichen"
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleName = "Gewässer"
        Me.txtGewaesser.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGewaesser.AllowedChars = ""
        Me.txtGewaesser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGewaesser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGewaesser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGewaesser.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGewaesser.ButtonImageUser = Nothing
        Me.txtGewaesser.ButtonTabStop = False
        Me.txtGewaesser.ButtonToolTip = "Gewässer auswählen"
        Me.txtGewaesser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGewaesser.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGewaesser.ContextMenuInt = Nothing
        Me.txtGewaesser.DisplayMember = ""
        Me.txtGewaesser.DisplayText = ""
        Me.txtGewaesser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGewaesser.DropDownWidth = 80
        Me.txtGewaesser.EingabeToolTip = ""
        Me.txtGewaesser.Einheit = "Label1"
        Me.txtGewaesser.EinheitWidth = 30
        Me.txtGewaesser.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGewaesser.FileDialog_FilterIndex = 1
        Me.txtGewaesser.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGewaesser.FileDialog_ShowNewFolderButton = True
        Me.txtGewaesser.ForeColor = System.Drawing.Color.Coral
        Me.txtGewaesser.IsButtonEnabled = True
        Me.txtGewaesser.IsButtonVisible = True
        Me.txtGewaesser.IsCheckForDistinctValues = True
        Me.txtGewaesser.IsCheckForListItems = False
        Me.txtGewaesser.IsDisableEvents = False
        Me.txtGewaesser.IsEinheitVisible = False
        Me.txtGewaesser.IsLabelBold = False
        Me.txtGewaesser.IsLabelVisible = False
        Me.txtGewaesser.IsMultiLine = False
        Me.txtGewaesser.IsReadOnly = True
        Me.txtGewaesser.IsShowActiveBackColor = False
        Me.txtGewaesser.IsShowReadOnlyBackColor = True
        Me.txtGewaesser.IsSorted = True
        Me.txtGewaesser.IsUseAdjustWidthComboBox = True
        Me.txtGewaesser.Label = "Herkunft"
        Me.txtGewaesser.LabelWidth = 80
        Me.txtGewaesser.Location = New System.Drawing.Point(167, 103)
        Me.txtGewaesser.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGewaesser.MaxLength = 32767
        Me.txtGewaesser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.OLEDBConnection = Nothing
        Me.txtGewaesser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGewaesser.SelectOnFocus = True
        Me.txtGewaesser.SelectSQL = ""
        Me.txtGewaesser.Size = New System.Drawing.Size(82, 21)
        Me.txtGewaesser.TabIndex = 4
        Me.txtGewaesser.TagExt = Nothing
        Me.txtGewaesser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGewaesser.TextBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextBorderColor = Nothing
        Me.txtGewaesser.TextColor = System.Drawing.Color.Black
        Me.txtGewaesser.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGewaesser.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGewaesser.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGewaesser.Value = ""
        Me.txtGewaesser.ValueMember = ""
        '
        'lblDatumGenehmigung
        '
        Me.lblDatumGenehmigung.Location = New System.Drawing.Point(10, 31)
        Me.lblDatumGenehmigung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatumGenehmigung.Name = "lblDatumGenehmigung"
        Me.lblDatumGenehmigung.Size = New System.Drawing.Size(128, 20)
        Me.lblDatumGenehmigung.TabIndex = 4
        Me.lblDatumGenehmigung.Values.Text = "Datum Genehmigung"
        '
        'lblAbschnitt
        '
        Me.lblAbschnitt.Location = New System.Drawing.Point(10, 127)
        Me.lblAbschnitt.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAbschnitt.Name = "lblAbschnitt"
        Me.lblAbschnitt.Size = New System.Drawing.Size(62, 20)
        Me.lblAbschnitt.TabIndex = 9
        Me.lblAbschnitt.Values.Text = "Abschnitt"
        '
        'panDaten2
        '
        Me.panDaten2.AutoScroll = True
        Me.panDaten2.AutoScrollMinSize = New System.Drawing.Size(0, 300)
        Me.panDaten2.Controls.Add(Me.tlpDaten2)
        Me.panDaten2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDaten2.Location = New System.Drawing.Point(273, 10)
        Me.panDaten2.Name = "panDaten2"
        Me.panDaten2.Size = New System.Drawing.Size(256, 325)
        Me.panDaten2.TabIndex = 7
        '
        'tlpDaten2
        '
        Me.tlpDaten2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpDaten2.ColumnCount = 2
        Me.tlpDaten2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpDaten2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDaten2.Controls.Add(Me.KryptonLabel3, 0, 8)
        Me.tlpDaten2.Controls.Add(Me.lblHerausgabe, 0, 7)
        Me.tlpDaten2.Controls.Add(Me.txtVerwendung, 1, 8)
        Me.tlpDaten2.Controls.Add(Me.txtHerausgabe, 1, 7)
        Me.tlpDaten2.Controls.Add(Me.txtNachweistyp, 1, 9)
        Me.tlpDaten2.Controls.Add(Me.txtHerkunft, 1, 6)
        Me.tlpDaten2.Controls.Add(Me.lblNachweistyp, 0, 9)
        Me.tlpDaten2.Controls.Add(Me.lblHerkunft, 0, 6)
        Me.tlpDaten2.Controls.Add(Me.txtStromart, 1, 4)
        Me.tlpDaten2.Controls.Add(Me.txtBefischer, 1, 1)
        Me.tlpDaten2.Controls.Add(Me.txtErfassungstyp, 1, 10)
        Me.tlpDaten2.Controls.Add(Me.txtBemerkungen, 1, 11)
        Me.tlpDaten2.Controls.Add(Me.lblBemerkungen, 0, 11)
        Me.tlpDaten2.Controls.Add(Me.lblErfassungstyp, 0, 10)
        Me.tlpDaten2.Controls.Add(Me.txtFangeffektivitaet, 1, 5)
        Me.tlpDaten2.Controls.Add(Me.txtDatumBefischung, 1, 0)
        Me.tlpDaten2.Controls.Add(Me.lblFangeffektivitaet, 0, 5)
        Me.tlpDaten2.Controls.Add(Me.txtWeitereBefischer, 1, 2)
        Me.tlpDaten2.Controls.Add(Me.lblDatumBefischung, 0, 0)
        Me.tlpDaten2.Controls.Add(Me.lblGeraet, 0, 3)
        Me.tlpDaten2.Controls.Add(Me.lblWeitereBefischer, 0, 2)
        Me.tlpDaten2.Controls.Add(Me.txtGeraet, 1, 3)
        Me.tlpDaten2.Controls.Add(Me.lblBefischer, 0, 1)
        Me.tlpDaten2.Controls.Add(Me.lblStromart, 0, 4)
        Me.tlpDaten2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDaten2.Location = New System.Drawing.Point(0, 0)
        Me.tlpDaten2.Name = "tlpDaten2"
        Me.tlpDaten2.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpDaten2.RowCount = 12
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten2.Size = New System.Drawing.Size(256, 325)
        Me.tlpDaten2.TabIndex = 6
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(10, 199)
        Me.KryptonLabel3.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(80, 20)
        Me.KryptonLabel3.TabIndex = 40
        Me.KryptonLabel3.Values.Text = "Verwendung"
        '
        'lblHerausgabe
        '
        Me.lblHerausgabe.Location = New System.Drawing.Point(10, 175)
        Me.lblHerausgabe.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerausgabe.Name = "lblHerausgabe"
        Me.lblHerausgabe.Size = New System.Drawing.Size(76, 20)
        Me.lblHerausgabe.TabIndex = 39
        Me.lblHerausgabe.Values.Text = "Herausgabe"
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerwendung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerwendung.BackColor = System.Drawing.Color.White
        Me.txtVerwendung.ButtonTabStop = False
        Me.txtVerwendung.ButtonToolTip = "Verwendung auswählen"
        Me.txtVerwendung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerwendung.DataFilter = ""
        Me.txtVerwendung.DataTable = Nothing
        Me.txtVerwendung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerwendung.DisplayMember = ""
        Me.txtVerwendung.ExcludeSearchColumns = CType(resources.GetObject("txtVerwendung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.InfoText = ""
        Me.txtVerwendung.IsButtonEnabled = True
        Me.txtVerwendung.IsClosePopupIfNone = True
        Me.txtVerwendung.IsLabelBold = False
        Me.txtVerwendung.IsLabelVisible = False
        Me.txtVerwendung.IsOpenPopupIfNone = True
        Me.txtVerwendung.IsReadOnly = False
        Me.txtVerwendung.IsResetTextOnValidate = True
        Me.txtVerwendung.IsShowActiveBackColor = False
        Me.txtVerwendung.IsShowAllIfNone = True
        Me.txtVerwendung.IsShowAllIfOnlyOneLeft = False
        Me.txtVerwendung.IsShowInfoTextTooltip = False
        Me.txtVerwendung.IsShowListToolTips = True
        Me.txtVerwendung.IsShowReadOnlyBackColor = True
        Me.txtVerwendung.IsSorted = True
        Me.txtVerwendung.Label = "Verwendung"
        Me.txtVerwendung.LabelWidth = 130
        Me.txtVerwendung.ListTimerInterval = 200
        Me.txtVerwendung.ListToolTipsDelay = 1000
        Me.txtVerwendung.ListToolTipsPositionDelta_X = 10
        Me.txtVerwendung.ListToolTipsPositionDelta_Y = 24
        Me.txtVerwendung.Location = New System.Drawing.Point(167, 199)
        Me.txtVerwendung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtVerwendung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.OnlySearchColumns = CType(resources.GetObject("txtVerwendung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.OwnerForm = Nothing
        Me.txtVerwendung.PopupMinimumWidth = 300
        Me.txtVerwendung.SearchInText = True
        Me.txtVerwendung.SearchInValueMember = True
        Me.txtVerwendung.SearchOnlyDisplayMember = False
        Me.txtVerwendung.SelectOnFocus = True
        Me.txtVerwendung.Size = New System.Drawing.Size(82, 21)
        Me.txtVerwendung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerwendung.SortedColumn = ""
        Me.txtVerwendung.TabIndex = 8
        Me.txtVerwendung.TagExt = Nothing
        Me.txtVerwendung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBorderColor = Nothing
        Me.txtVerwendung.TextColor = System.Drawing.Color.Black
        Me.txtVerwendung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerwendung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerwendung.Ticks = 0
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtVerwendung.Value = ""
        Me.txtVerwendung.ValueMember = ""
        Me.txtVerwendung.VisibleColumns = CType(resources.GetObject("txtVerwendung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.WatermarkText = ""
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerausgabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerausgabe.BackColor = System.Drawing.Color.White
        Me.txtHerausgabe.ButtonTabStop = False
        Me.txtHerausgabe.ButtonToolTip = "Herausgabegenauigkeit auswählen"
        Me.txtHerausgabe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerausgabe.DataFilter = ""
        Me.txtHerausgabe.DataTable = Nothing
        Me.txtHerausgabe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtHerausgabe.DisplayMember = ""
        Me.txtHerausgabe.ExcludeSearchColumns = CType(resources.GetObject("txtHerausgabe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.InfoText = ""
        Me.txtHerausgabe.IsButtonEnabled = True
        Me.txtHerausgabe.IsClosePopupIfNone = True
        Me.txtHerausgabe.IsLabelBold = False
        Me.txtHerausgabe.IsLabelVisible = False
        Me.txtHerausgabe.IsOpenPopupIfNone = True
        Me.txtHerausgabe.IsReadOnly = False
        Me.txtHerausgabe.IsResetTextOnValidate = True
        Me.txtHerausgabe.IsShowActiveBackColor = False
        Me.txtHerausgabe.IsShowAllIfNone = True
        Me.txtHerausgabe.IsShowAllIfOnlyOneLeft = False
        Me.txtHerausgabe.IsShowInfoTextTooltip = False
        Me.txtHerausgabe.IsShowListToolTips = True
        Me.txtHerausgabe.IsShowReadOnlyBackColor = True
        Me.txtHerausgabe.IsSorted = True
        Me.txtHerausgabe.Label = "Herausgabe"
        Me.txtHerausgabe.LabelWidth = 130
        Me.txtHerausgabe.ListTimerInterval = 200
        Me.txtHerausgabe.ListToolTipsDelay = 1000
        Me.txtHerausgabe.ListToolTipsPositionDelta_X = 10
        Me.txtHerausgabe.ListToolTipsPositionDelta_Y = 24
        Me.txtHerausgabe.Location = New System.Drawing.Point(167, 175)
        Me.txtHerausgabe.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHerausgabe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.OnlySearchColumns = CType(resources.GetObject("txtHerausgabe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.OwnerForm = Nothing
        Me.txtHerausgabe.PopupMinimumWidth = 300
        Me.txtHerausgabe.SearchInText = True
        Me.txtHerausgabe.SearchInValueMember = True
        Me.txtHerausgabe.SearchOnlyDisplayMember = False
        Me.txtHerausgabe.SelectOnFocus = True
        Me.txtHerausgabe.Size = New System.Drawing.Size(82, 21)
        Me.txtHerausgabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerausgabe.SortedColumn = ""
        Me.txtHerausgabe.TabIndex = 7
        Me.txtHerausgabe.TagExt = Nothing
        Me.txtHerausgabe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBorderColor = Nothing
        Me.txtHerausgabe.TextColor = System.Drawing.Color.Black
        Me.txtHerausgabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerausgabe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerausgabe.Ticks = 0
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHerausgabe.Value = ""
        Me.txtHerausgabe.ValueMember = ""
        Me.txtHerausgabe.VisibleColumns = CType(resources.GetObject("txtHerausgabe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.WatermarkText = ""
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleName = "Nachweistyp"
        Me.txtNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweistyp.ButtonTabStop = False
        Me.txtNachweistyp.ButtonToolTip = "Nachweistyp auswählen"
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
        Me.txtNachweistyp.Label = "Sammler der Probe"
        Me.txtNachweistyp.LabelWidth = 80
        Me.txtNachweistyp.ListTimerInterval = 200
        Me.txtNachweistyp.ListToolTipsDelay = 1000
        Me.txtNachweistyp.ListToolTipsPositionDelta_X = 10
        Me.txtNachweistyp.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweistyp.Location = New System.Drawing.Point(167, 223)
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
        Me.txtNachweistyp.Size = New System.Drawing.Size(82, 24)
        Me.txtNachweistyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweistyp.SortedColumn = ""
        Me.txtNachweistyp.TabIndex = 9
        Me.txtNachweistyp.TagExt = Nothing
        Me.txtNachweistyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBorderColor = Nothing
        Me.txtNachweistyp.TextColor = System.Drawing.Color.Black
        Me.txtNachweistyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachweistyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachweistyp.Ticks = 0
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtNachweistyp.Value = ""
        Me.txtNachweistyp.ValueMember = ""
        Me.txtNachweistyp.VisibleColumns = CType(resources.GetObject("txtNachweistyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.WatermarkText = ""
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Herkunft auswählen"
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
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
        Me.txtHerkunft.Label = "Sammler der Probe"
        Me.txtHerkunft.LabelWidth = 80
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(167, 151)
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
        Me.txtHerkunft.Size = New System.Drawing.Size(82, 24)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 6
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = 0
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'lblNachweistyp
        '
        Me.lblNachweistyp.Location = New System.Drawing.Point(10, 223)
        Me.lblNachweistyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNachweistyp.Name = "lblNachweistyp"
        Me.lblNachweistyp.Size = New System.Drawing.Size(80, 20)
        Me.lblNachweistyp.TabIndex = 35
        Me.lblNachweistyp.Values.Text = "Nachweistyp"
        '
        'lblHerkunft
        '
        Me.lblHerkunft.Location = New System.Drawing.Point(10, 151)
        Me.lblHerkunft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerkunft.Name = "lblHerkunft"
        Me.lblHerkunft.Size = New System.Drawing.Size(58, 20)
        Me.lblHerkunft.TabIndex = 34
        Me.lblHerkunft.Values.Text = "Herkunft"
        '
        'txtStromart
        '
        Me.txtStromart.AccessibleName = "Stromart"
        Me.txtStromart.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtStromart.ButtonTabStop = False
        Me.txtStromart.ButtonToolTip = "Stromart auswählen"
        Me.txtStromart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStromart.DataFilter = ""
        Me.txtStromart.DataTable = Nothing
        Me.txtStromart.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtStromart.DisplayMember = ""
        Me.txtStromart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStromart.ExcludeSearchColumns = CType(resources.GetObject("txtStromart.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStromart.InfoText = ""
        Me.txtStromart.IsButtonEnabled = True
        Me.txtStromart.IsClosePopupIfNone = True
        Me.txtStromart.IsLabelBold = False
        Me.txtStromart.IsLabelVisible = False
        Me.txtStromart.IsOpenPopupIfNone = True
        Me.txtStromart.IsReadOnly = False
        Me.txtStromart.IsResetTextOnValidate = True
        Me.txtStromart.IsShowActiveBackColor = False
        Me.txtStromart.IsShowAllIfNone = True
        Me.txtStromart.IsShowAllIfOnlyOneLeft = False
        Me.txtStromart.IsShowInfoTextTooltip = False
        Me.txtStromart.IsShowListToolTips = True
        Me.txtStromart.IsShowReadOnlyBackColor = True
        Me.txtStromart.IsSorted = True
        Me.txtStromart.Label = "Sammler der Probe"
        Me.txtStromart.LabelWidth = 80
        Me.txtStromart.ListTimerInterval = 200
        Me.txtStromart.ListToolTipsDelay = 1000
        Me.txtStromart.ListToolTipsPositionDelta_X = 10
        Me.txtStromart.ListToolTipsPositionDelta_Y = 24
        Me.txtStromart.Location = New System.Drawing.Point(167, 103)
        Me.txtStromart.Margin = New System.Windows.Forms.Padding(0)
        Me.txtStromart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStromart.Name = "txtStromart"
        Me.txtStromart.OnlySearchColumns = CType(resources.GetObject("txtStromart.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStromart.OwnerForm = Nothing
        Me.txtStromart.PopupMinimumWidth = 300
        Me.txtStromart.SearchInText = True
        Me.txtStromart.SearchInValueMember = True
        Me.txtStromart.SearchOnlyDisplayMember = False
        Me.txtStromart.SelectOnFocus = True
        Me.txtStromart.Size = New System.Drawing.Size(82, 24)
        Me.txtStromart.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtStromart.SortedColumn = ""
        Me.txtStromart.TabIndex = 4
        Me.txtStromart.TagExt = Nothing
        Me.txtStromart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStromart.TextBackColor = System.Drawing.Color.White
        Me.txtStromart.TextBorderColor = Nothing
        Me.txtStromart.TextColor = System.Drawing.Color.Black
        Me.txtStromart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStromart.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStromart.Ticks = 0
        Me.txtStromart.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtStromart.Value = ""
        Me.txtStromart.ValueMember = ""
        Me.txtStromart.VisibleColumns = CType(resources.GetObject("txtStromart.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtStromart.WatermarkText = ""
        '
        'txtBefischer
        '
        Me.txtBefischer.AccessibleName = "Befischer"
        Me.txtBefischer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBefischer.ButtonTabStop = False
        Me.txtBefischer.ButtonToolTip = "Befischer auswählen"
        Me.txtBefischer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBefischer.DataFilter = ""
        Me.txtBefischer.DataTable = Nothing
        Me.txtBefischer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBefischer.DisplayMember = ""
        Me.txtBefischer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBefischer.ExcludeSearchColumns = CType(resources.GetObject("txtBefischer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBefischer.InfoText = ""
        Me.txtBefischer.IsButtonEnabled = True
        Me.txtBefischer.IsClosePopupIfNone = True
        Me.txtBefischer.IsLabelBold = False
        Me.txtBefischer.IsLabelVisible = False
        Me.txtBefischer.IsOpenPopupIfNone = True
        Me.txtBefischer.IsReadOnly = False
        Me.txtBefischer.IsResetTextOnValidate = True
        Me.txtBefischer.IsShowActiveBackColor = False
        Me.txtBefischer.IsShowAllIfNone = True
        Me.txtBefischer.IsShowAllIfOnlyOneLeft = False
        Me.txtBefischer.IsShowInfoTextTooltip = False
        Me.txtBefischer.IsShowListToolTips = True
        Me.txtBefischer.IsShowReadOnlyBackColor = True
        Me.txtBefischer.IsSorted = True
        Me.txtBefischer.Label = "Sammler der Probe"
        Me.txtBefischer.LabelWidth = 80
        Me.txtBefischer.ListTimerInterval = 200
        Me.txtBefischer.ListToolTipsDelay = 1000
        Me.txtBefischer.ListToolTipsPositionDelta_X = 10
        Me.txtBefischer.ListToolTipsPositionDelta_Y = 24
        Me.txtBefischer.Location = New System.Drawing.Point(167, 31)
        Me.txtBefischer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBefischer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBefischer.Name = "txtBefischer"
        Me.txtBefischer.OnlySearchColumns = CType(resources.GetObject("txtBefischer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBefischer.OwnerForm = Nothing
        Me.txtBefischer.PopupMinimumWidth = 300
        Me.txtBefischer.SearchInText = True
        Me.txtBefischer.SearchInValueMember = True
        Me.txtBefischer.SearchOnlyDisplayMember = False
        Me.txtBefischer.SelectOnFocus = True
        Me.txtBefischer.Size = New System.Drawing.Size(82, 24)
        Me.txtBefischer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBefischer.SortedColumn = ""
        Me.txtBefischer.TabIndex = 1
        Me.txtBefischer.TagExt = Nothing
        Me.txtBefischer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBefischer.TextBackColor = System.Drawing.Color.White
        Me.txtBefischer.TextBorderColor = Nothing
        Me.txtBefischer.TextColor = System.Drawing.Color.Black
        Me.txtBefischer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBefischer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBefischer.Ticks = 0
        Me.txtBefischer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBefischer.Value = ""
        Me.txtBefischer.ValueMember = ""
        Me.txtBefischer.VisibleColumns = CType(resources.GetObject("txtBefischer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBefischer.WatermarkText = ""
        '
        'txtErfassungstyp
        '
        Me.txtErfassungstyp.AccessibleName = "Erfassungstyp"
        Me.txtErfassungstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtErfassungstyp.ButtonTabStop = False
        Me.txtErfassungstyp.ButtonToolTip = "Erfassungstyp auswählen"
        Me.txtErfassungstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtErfassungstyp.DataFilter = ""
        Me.txtErfassungstyp.DataTable = Nothing
        Me.txtErfassungstyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtErfassungstyp.DisplayMember = ""
        Me.txtErfassungstyp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtErfassungstyp.ExcludeSearchColumns = CType(resources.GetObject("txtErfassungstyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtErfassungstyp.InfoText = ""
        Me.txtErfassungstyp.IsButtonEnabled = True
        Me.txtErfassungstyp.IsClosePopupIfNone = True
        Me.txtErfassungstyp.IsLabelBold = False
        Me.txtErfassungstyp.IsLabelVisible = False
        Me.txtErfassungstyp.IsOpenPopupIfNone = True
        Me.txtErfassungstyp.IsReadOnly = False
        Me.txtErfassungstyp.IsResetTextOnValidate = True
        Me.txtErfassungstyp.IsShowActiveBackColor = False
        Me.txtErfassungstyp.IsShowAllIfNone = True
        Me.txtErfassungstyp.IsShowAllIfOnlyOneLeft = False
        Me.txtErfassungstyp.IsShowInfoTextTooltip = False
        Me.txtErfassungstyp.IsShowListToolTips = True
        Me.txtErfassungstyp.IsShowReadOnlyBackColor = True
        Me.txtErfassungstyp.IsSorted = True
        Me.txtErfassungstyp.Label = "Sammler der Probe"
        Me.txtErfassungstyp.LabelWidth = 80
        Me.txtErfassungstyp.ListTimerInterval = 200
        Me.txtErfassungstyp.ListToolTipsDelay = 1000
        Me.txtErfassungstyp.ListToolTipsPositionDelta_X = 10
        Me.txtErfassungstyp.ListToolTipsPositionDelta_Y = 24
        Me.txtErfassungstyp.Location = New System.Drawing.Point(167, 247)
        Me.txtErfassungstyp.Margin = New System.Windows.Forms.Padding(0)
        Me.txtErfassungstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErfassungstyp.Name = "txtErfassungstyp"
        Me.txtErfassungstyp.OnlySearchColumns = CType(resources.GetObject("txtErfassungstyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtErfassungstyp.OwnerForm = Nothing
        Me.txtErfassungstyp.PopupMinimumWidth = 300
        Me.txtErfassungstyp.SearchInText = True
        Me.txtErfassungstyp.SearchInValueMember = True
        Me.txtErfassungstyp.SearchOnlyDisplayMember = False
        Me.txtErfassungstyp.SelectOnFocus = True
        Me.txtErfassungstyp.Size = New System.Drawing.Size(82, 24)
        Me.txtErfassungstyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtErfassungstyp.SortedColumn = ""
        Me.txtErfassungstyp.TabIndex = 10
        Me.txtErfassungstyp.TagExt = Nothing
        Me.txtErfassungstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErfassungstyp.TextBackColor = System.Drawing.Color.White
        Me.txtErfassungstyp.TextBorderColor = Nothing
        Me.txtErfassungstyp.TextColor = System.Drawing.Color.Black
        Me.txtErfassungstyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtErfassungstyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtErfassungstyp.Ticks = 0
        Me.txtErfassungstyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtErfassungstyp.Value = ""
        Me.txtErfassungstyp.ValueMember = ""
        Me.txtErfassungstyp.VisibleColumns = CType(resources.GetObject("txtErfassungstyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtErfassungstyp.WatermarkText = ""
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AccessibleName = "Bemerkungen"
        Me.txtBemerkungen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkungen.AllowedChars = ""
        Me.txtBemerkungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkungen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkungen.ButtonImageUser = Nothing
        Me.txtBemerkungen.ButtonTabStop = False
        Me.txtBemerkungen.ButtonToolTip = ""
        Me.txtBemerkungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkungen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBemerkungen.ContextMenuInt = Nothing
        Me.txtBemerkungen.DisplayMember = ""
        Me.txtBemerkungen.DisplayText = ""
        Me.txtBemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBemerkungen.DropDownWidth = 80
        Me.txtBemerkungen.EingabeToolTip = ""
        Me.txtBemerkungen.Einheit = "Label1"
        Me.txtBemerkungen.EinheitWidth = 30
        Me.txtBemerkungen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBemerkungen.FileDialog_FilterIndex = 1
        Me.txtBemerkungen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBemerkungen.FileDialog_ShowNewFolderButton = True
        Me.txtBemerkungen.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkungen.IsButtonEnabled = True
        Me.txtBemerkungen.IsButtonVisible = False
        Me.txtBemerkungen.IsCheckForDistinctValues = True
        Me.txtBemerkungen.IsCheckForListItems = False
        Me.txtBemerkungen.IsDisableEvents = False
        Me.txtBemerkungen.IsEinheitVisible = False
        Me.txtBemerkungen.IsLabelBold = False
        Me.txtBemerkungen.IsLabelVisible = False
        Me.txtBemerkungen.IsMultiLine = True
        Me.txtBemerkungen.IsReadOnly = True
        Me.txtBemerkungen.IsShowActiveBackColor = False
        Me.txtBemerkungen.IsShowReadOnlyBackColor = True
        Me.txtBemerkungen.IsSorted = True
        Me.txtBemerkungen.IsUseAdjustWidthComboBox = True
        Me.txtBemerkungen.Label = ""
        Me.txtBemerkungen.LabelWidth = 80
        Me.txtBemerkungen.Location = New System.Drawing.Point(167, 271)
        Me.txtBemerkungen.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBemerkungen.MaxLength = 32767
        Me.txtBemerkungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.OLEDBConnection = Nothing
        Me.txtBemerkungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkungen.SelectOnFocus = True
        Me.txtBemerkungen.SelectSQL = ""
        Me.txtBemerkungen.Size = New System.Drawing.Size(82, 47)
        Me.txtBemerkungen.TabIndex = 11
        Me.txtBemerkungen.TagExt = Nothing
        Me.txtBemerkungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkungen.TextBackColor = System.Drawing.Color.White
        Me.txtBemerkungen.TextBorderColor = Nothing
        Me.txtBemerkungen.TextColor = System.Drawing.Color.Black
        Me.txtBemerkungen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkungen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkungen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkungen.Value = ""
        Me.txtBemerkungen.ValueMember = ""
        '
        'lblBemerkungen
        '
        Me.lblBemerkungen.Location = New System.Drawing.Point(10, 271)
        Me.lblBemerkungen.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBemerkungen.Name = "lblBemerkungen"
        Me.lblBemerkungen.Size = New System.Drawing.Size(86, 20)
        Me.lblBemerkungen.TabIndex = 33
        Me.lblBemerkungen.Values.Text = "Bemerkungen"
        '
        'lblErfassungstyp
        '
        Me.lblErfassungstyp.Location = New System.Drawing.Point(10, 247)
        Me.lblErfassungstyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblErfassungstyp.Name = "lblErfassungstyp"
        Me.lblErfassungstyp.Size = New System.Drawing.Size(86, 20)
        Me.lblErfassungstyp.TabIndex = 32
        Me.lblErfassungstyp.Values.Text = "Erfassungstyp"
        '
        'txtFangeffektivitaet
        '
        Me.txtFangeffektivitaet.AccessibleName = "Fangeffektivität"
        Me.txtFangeffektivitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFangeffektivitaet.AllowedChars = "0123456789"
        Me.txtFangeffektivitaet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFangeffektivitaet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFangeffektivitaet.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFangeffektivitaet.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFangeffektivitaet.ButtonImageUser = Nothing
        Me.txtFangeffektivitaet.ButtonTabStop = False
        Me.txtFangeffektivitaet.ButtonToolTip = ""
        Me.txtFangeffektivitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFangeffektivitaet.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFangeffektivitaet.ContextMenuInt = Nothing
        Me.txtFangeffektivitaet.DisplayMember = ""
        Me.txtFangeffektivitaet.DisplayText = ""
        Me.txtFangeffektivitaet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFangeffektivitaet.DropDownWidth = 80
        Me.txtFangeffektivitaet.EingabeToolTip = ""
        Me.txtFangeffektivitaet.Einheit = "Label1"
        Me.txtFangeffektivitaet.EinheitWidth = 30
        Me.txtFangeffektivitaet.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFangeffektivitaet.FileDialog_FilterIndex = 1
        Me.txtFangeffektivitaet.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFangeffektivitaet.FileDialog_ShowNewFolderButton = True
        Me.txtFangeffektivitaet.ForeColor = System.Drawing.Color.Coral
        Me.txtFangeffektivitaet.IsButtonEnabled = True
        Me.txtFangeffektivitaet.IsButtonVisible = False
        Me.txtFangeffektivitaet.IsCheckForDistinctValues = True
        Me.txtFangeffektivitaet.IsCheckForListItems = False
        Me.txtFangeffektivitaet.IsDisableEvents = False
        Me.txtFangeffektivitaet.IsEinheitVisible = False
        Me.txtFangeffektivitaet.IsLabelBold = False
        Me.txtFangeffektivitaet.IsLabelVisible = False
        Me.txtFangeffektivitaet.IsMultiLine = False
        Me.txtFangeffektivitaet.IsReadOnly = True
        Me.txtFangeffektivitaet.IsShowActiveBackColor = False
        Me.txtFangeffektivitaet.IsShowReadOnlyBackColor = True
        Me.txtFangeffektivitaet.IsSorted = True
        Me.txtFangeffektivitaet.IsUseAdjustWidthComboBox = True
        Me.txtFangeffektivitaet.Label = ""
        Me.txtFangeffektivitaet.LabelWidth = 80
        Me.txtFangeffektivitaet.Location = New System.Drawing.Point(167, 127)
        Me.txtFangeffektivitaet.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFangeffektivitaet.MaxLength = 3
        Me.txtFangeffektivitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFangeffektivitaet.Name = "txtFangeffektivitaet"
        Me.txtFangeffektivitaet.OLEDBConnection = Nothing
        Me.txtFangeffektivitaet.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFangeffektivitaet.SelectOnFocus = True
        Me.txtFangeffektivitaet.SelectSQL = ""
        Me.txtFangeffektivitaet.Size = New System.Drawing.Size(82, 21)
        Me.txtFangeffektivitaet.TabIndex = 5
        Me.txtFangeffektivitaet.TagExt = Nothing
        Me.txtFangeffektivitaet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFangeffektivitaet.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFangeffektivitaet.TextBackColor = System.Drawing.Color.White
        Me.txtFangeffektivitaet.TextBorderColor = Nothing
        Me.txtFangeffektivitaet.TextColor = System.Drawing.Color.Black
        Me.txtFangeffektivitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFangeffektivitaet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFangeffektivitaet.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFangeffektivitaet.Value = ""
        Me.txtFangeffektivitaet.ValueMember = ""
        '
        'txtDatumBefischung
        '
        Me.txtDatumBefischung.AccessibleName = "Datum der Befischung"
        Me.txtDatumBefischung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumBefischung.AllowedChars = "0123456789."
        Me.txtDatumBefischung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumBefischung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumBefischung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumBefischung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumBefischung.ButtonImageUser = Nothing
        Me.txtDatumBefischung.ButtonTabStop = False
        Me.txtDatumBefischung.ButtonToolTip = ""
        Me.txtDatumBefischung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumBefischung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumBefischung.ContextMenuInt = Nothing
        Me.txtDatumBefischung.DisplayMember = ""
        Me.txtDatumBefischung.DisplayText = ""
        Me.txtDatumBefischung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDatumBefischung.DropDownWidth = 80
        Me.txtDatumBefischung.EingabeToolTip = ""
        Me.txtDatumBefischung.Einheit = "Label1"
        Me.txtDatumBefischung.EinheitWidth = 30
        Me.txtDatumBefischung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumBefischung.FileDialog_FilterIndex = 1
        Me.txtDatumBefischung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumBefischung.FileDialog_ShowNewFolderButton = True
        Me.txtDatumBefischung.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumBefischung.IsButtonEnabled = True
        Me.txtDatumBefischung.IsButtonVisible = True
        Me.txtDatumBefischung.IsCheckForDistinctValues = True
        Me.txtDatumBefischung.IsCheckForListItems = False
        Me.txtDatumBefischung.IsDisableEvents = False
        Me.txtDatumBefischung.IsEinheitVisible = False
        Me.txtDatumBefischung.IsLabelBold = False
        Me.txtDatumBefischung.IsLabelVisible = False
        Me.txtDatumBefischung.IsMultiLine = False
        Me.txtDatumBefischung.IsReadOnly = True
        Me.txtDatumBefischung.IsShowActiveBackColor = False
        Me.txtDatumBefischung.IsShowReadOnlyBackColor = True
        Me.txtDatumBefischung.IsSorted = True
        Me.txtDatumBefischung.IsUseAdjustWidthComboBox = True
        Me.txtDatumBefischung.Label = "Label1"
        Me.txtDatumBefischung.LabelWidth = 120
        Me.txtDatumBefischung.Location = New System.Drawing.Point(167, 7)
        Me.txtDatumBefischung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatumBefischung.MaxLength = 10
        Me.txtDatumBefischung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumBefischung.Name = "txtDatumBefischung"
        Me.txtDatumBefischung.OLEDBConnection = Nothing
        Me.txtDatumBefischung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumBefischung.SelectOnFocus = True
        Me.txtDatumBefischung.SelectSQL = ""
        Me.txtDatumBefischung.Size = New System.Drawing.Size(82, 24)
        Me.txtDatumBefischung.TabIndex = 0
        Me.txtDatumBefischung.TagExt = Nothing
        Me.txtDatumBefischung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumBefischung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumBefischung.TextBackColor = System.Drawing.Color.White
        Me.txtDatumBefischung.TextBorderColor = Nothing
        Me.txtDatumBefischung.TextColor = System.Drawing.Color.Black
        Me.txtDatumBefischung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumBefischung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumBefischung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumBefischung.Value = ""
        Me.txtDatumBefischung.ValueMember = ""
        '
        'lblFangeffektivitaet
        '
        Me.lblFangeffektivitaet.Location = New System.Drawing.Point(10, 127)
        Me.lblFangeffektivitaet.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblFangeffektivitaet.Name = "lblFangeffektivitaet"
        Me.lblFangeffektivitaet.Size = New System.Drawing.Size(116, 20)
        Me.lblFangeffektivitaet.TabIndex = 26
        Me.lblFangeffektivitaet.Values.Text = "Fangeffektivität (%)"
        '
        'txtWeitereBefischer
        '
        Me.txtWeitereBefischer.AccessibleName = "weitere Befischer"
        Me.txtWeitereBefischer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWeitereBefischer.AllowedChars = ""
        Me.txtWeitereBefischer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWeitereBefischer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWeitereBefischer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWeitereBefischer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWeitereBefischer.ButtonImageUser = Nothing
        Me.txtWeitereBefischer.ButtonTabStop = False
        Me.txtWeitereBefischer.ButtonToolTip = ""
        Me.txtWeitereBefischer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeitereBefischer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWeitereBefischer.ContextMenuInt = Nothing
        Me.txtWeitereBefischer.DisplayMember = ""
        Me.txtWeitereBefischer.DisplayText = ""
        Me.txtWeitereBefischer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWeitereBefischer.DropDownWidth = 80
        Me.txtWeitereBefischer.EingabeToolTip = ""
        Me.txtWeitereBefischer.Einheit = "Label1"
        Me.txtWeitereBefischer.EinheitWidth = 30
        Me.txtWeitereBefischer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWeitereBefischer.FileDialog_FilterIndex = 1
        Me.txtWeitereBefischer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWeitereBefischer.FileDialog_ShowNewFolderButton = True
        Me.txtWeitereBefischer.ForeColor = System.Drawing.Color.Coral
        Me.txtWeitereBefischer.IsButtonEnabled = True
        Me.txtWeitereBefischer.IsButtonVisible = False
        Me.txtWeitereBefischer.IsCheckForDistinctValues = True
        Me.txtWeitereBefischer.IsCheckForListItems = False
        Me.txtWeitereBefischer.IsDisableEvents = False
        Me.txtWeitereBefischer.IsEinheitVisible = False
        Me.txtWeitereBefischer.IsLabelBold = False
        Me.txtWeitereBefischer.IsLabelVisible = False
        Me.txtWeitereBefischer.IsMultiLine = False
        Me.txtWeitereBefischer.IsReadOnly = True
        Me.txtWeitereBefischer.IsShowActiveBackColor = False
        Me.txtWeitereBefischer.IsShowReadOnlyBackColor = True
        Me.txtWeitereBefischer.IsSorted = True
        Me.txtWeitereBefischer.IsUseAdjustWidthComboBox = True
        Me.txtWeitereBefischer.Label = ""
        Me.txtWeitereBefischer.LabelWidth = 80
        Me.txtWeitereBefischer.Location = New System.Drawing.Point(167, 55)
        Me.txtWeitereBefischer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtWeitereBefischer.MaxLength = 32767
        Me.txtWeitereBefischer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWeitereBefischer.Name = "txtWeitereBefischer"
        Me.txtWeitereBefischer.OLEDBConnection = Nothing
        Me.txtWeitereBefischer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWeitereBefischer.SelectOnFocus = True
        Me.txtWeitereBefischer.SelectSQL = ""
        Me.txtWeitereBefischer.Size = New System.Drawing.Size(82, 21)
        Me.txtWeitereBefischer.TabIndex = 2
        Me.txtWeitereBefischer.TagExt = Nothing
        Me.txtWeitereBefischer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWeitereBefischer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWeitereBefischer.TextBackColor = System.Drawing.Color.White
        Me.txtWeitereBefischer.TextBorderColor = Nothing
        Me.txtWeitereBefischer.TextColor = System.Drawing.Color.Black
        Me.txtWeitereBefischer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWeitereBefischer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWeitereBefischer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWeitereBefischer.Value = ""
        Me.txtWeitereBefischer.ValueMember = ""
        '
        'lblDatumBefischung
        '
        Me.lblDatumBefischung.Location = New System.Drawing.Point(10, 7)
        Me.lblDatumBefischung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatumBefischung.Name = "lblDatumBefischung"
        Me.lblDatumBefischung.Size = New System.Drawing.Size(110, 20)
        Me.lblDatumBefischung.TabIndex = 7
        Me.lblDatumBefischung.Values.Text = "Datum Befischung"
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 79)
        Me.lblGeraet.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGeraet.Name = "lblGeraet"
        Me.lblGeraet.Size = New System.Drawing.Size(40, 20)
        Me.lblGeraet.TabIndex = 6
        Me.lblGeraet.Values.Text = "Gerät"
        '
        'lblWeitereBefischer
        '
        Me.lblWeitereBefischer.Location = New System.Drawing.Point(10, 55)
        Me.lblWeitereBefischer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblWeitereBefischer.Name = "lblWeitereBefischer"
        Me.lblWeitereBefischer.Size = New System.Drawing.Size(105, 20)
        Me.lblWeitereBefischer.TabIndex = 5
        Me.lblWeitereBefischer.Values.Text = "Weitere Befischer"
        '
        'txtGeraet
        '
        Me.txtGeraet.AccessibleName = "Gerät"
        Me.txtGeraet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeraet.AllowedChars = ""
        Me.txtGeraet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeraet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeraet.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeraet.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeraet.ButtonImageUser = Nothing
        Me.txtGeraet.ButtonTabStop = False
        Me.txtGeraet.ButtonToolTip = ""
        Me.txtGeraet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeraet.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGeraet.ContextMenuInt = Nothing
        Me.txtGeraet.DisplayMember = ""
        Me.txtGeraet.DisplayText = ""
        Me.txtGeraet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGeraet.DropDownWidth = 80
        Me.txtGeraet.EingabeToolTip = ""
        Me.txtGeraet.Einheit = "Label1"
        Me.txtGeraet.EinheitWidth = 30
        Me.txtGeraet.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeraet.FileDialog_FilterIndex = 1
        Me.txtGeraet.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeraet.FileDialog_ShowNewFolderButton = True
        Me.txtGeraet.ForeColor = System.Drawing.Color.Coral
        Me.txtGeraet.IsButtonEnabled = True
        Me.txtGeraet.IsButtonVisible = False
        Me.txtGeraet.IsCheckForDistinctValues = True
        Me.txtGeraet.IsCheckForListItems = False
        Me.txtGeraet.IsDisableEvents = False
        Me.txtGeraet.IsEinheitVisible = False
        Me.txtGeraet.IsLabelBold = False
        Me.txtGeraet.IsLabelVisible = False
        Me.txtGeraet.IsMultiLine = False
        Me.txtGeraet.IsReadOnly = True
        Me.txtGeraet.IsShowActiveBackColor = False
        Me.txtGeraet.IsShowReadOnlyBackColor = True
        Me.txtGeraet.IsSorted = True
        Me.txtGeraet.IsUseAdjustWidthComboBox = True
        Me.txtGeraet.Label = "Herkunft"
        Me.txtGeraet.LabelWidth = 80
        Me.txtGeraet.Location = New System.Drawing.Point(167, 79)
        Me.txtGeraet.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGeraet.MaxLength = 32767
        Me.txtGeraet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeraet.Name = "txtGeraet"
        Me.txtGeraet.OLEDBConnection = Nothing
        Me.txtGeraet.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeraet.SelectOnFocus = True
        Me.txtGeraet.SelectSQL = ""
        Me.txtGeraet.Size = New System.Drawing.Size(82, 21)
        Me.txtGeraet.TabIndex = 3
        Me.txtGeraet.TagExt = Nothing
        Me.txtGeraet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeraet.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeraet.TextBackColor = System.Drawing.Color.White
        Me.txtGeraet.TextBorderColor = Nothing
        Me.txtGeraet.TextColor = System.Drawing.Color.Black
        Me.txtGeraet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeraet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeraet.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeraet.Value = ""
        Me.txtGeraet.ValueMember = ""
        '
        'lblBefischer
        '
        Me.lblBefischer.Location = New System.Drawing.Point(10, 31)
        Me.lblBefischer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBefischer.Name = "lblBefischer"
        Me.lblBefischer.Size = New System.Drawing.Size(60, 20)
        Me.lblBefischer.TabIndex = 4
        Me.lblBefischer.Values.Text = "Befischer"
        '
        'lblStromart
        '
        Me.lblStromart.Location = New System.Drawing.Point(10, 103)
        Me.lblStromart.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblStromart.Name = "lblStromart"
        Me.lblStromart.Size = New System.Drawing.Size(58, 20)
        Me.lblStromart.TabIndex = 9
        Me.lblStromart.Values.Text = "Stromart"
        '
        'HeaderDetails
        '
        Me.HeaderDetails.AllowButtonSpecToolTips = True
        Me.HeaderDetails.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEmptyItem})
        Me.HeaderDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderDetails.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderDetails.HeaderVisibleSecondary = False
        Me.HeaderDetails.Location = New System.Drawing.Point(0, 3)
        Me.HeaderDetails.Name = "HeaderDetails"
        '
        'HeaderDetails.Panel
        '
        Me.HeaderDetails.Panel.Controls.Add(Me.Fischkataster_Standardwerte)
        Me.HeaderDetails.Panel.Controls.Add(Me.GMapViewer)
        Me.HeaderDetails.Size = New System.Drawing.Size(311, 368)
        Me.HeaderDetails.TabIndex = 35
        Me.HeaderDetails.ValuesPrimary.Heading = "Beobachtungen am Fundort"
        Me.HeaderDetails.ValuesPrimary.Image = Nothing
        Me.HeaderDetails.ValuesSecondary.Heading = ""
        '
        'cmdEmptyItem
        '
        Me.cmdEmptyItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdEmptyItem.UniqueName = "fa2b0eb75de04bb08cd28790f2364d19"
        '
        'Fischkataster_Standardwerte
        '
        Me.Fischkataster_Standardwerte.Application = Nothing
        Me.Fischkataster_Standardwerte.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Fischkataster_Standardwerte.Location = New System.Drawing.Point(152, 15)
        Me.Fischkataster_Standardwerte.Name = "Fischkataster_Standardwerte"
        Me.Fischkataster_Standardwerte.Size = New System.Drawing.Size(144, 122)
        Me.Fischkataster_Standardwerte.TabIndex = 35
        '
        'GMapViewer
        '
        Me.GMapViewer.AllowNoBackgroundMap = True
        Me.GMapViewer.FundpunktName = ""
        Me.GMapViewer.IsShowButtonDrawPolygonFill = True
        Me.GMapViewer.IsShowButtonSelectItems = False
        Me.GMapViewer.IsShowButtonVectorVisible = True
        Me.GMapViewer.IsShowButtonZoomToFundpunkt = True
        Me.GMapViewer.IsShowButtonZoomToGeometries = True
        Me.GMapViewer.IsShowKachelgrenzen = False
        Me.GMapViewer.IsShowNoMapImage = True
        Me.GMapViewer.IsShowRaster = False
        Me.GMapViewer.IsShowToolTips = False
        Me.GMapViewer.Location = New System.Drawing.Point(14, 17)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(103, 106)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 34
        Me.GMapViewer.ToolBarVisible = True
        '
        'panGrid
        '
        Me.panGrid.Controls.Add(Me.HeaderBeobachtungen)
        Me.panGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGrid.Location = New System.Drawing.Point(0, 0)
        Me.panGrid.Name = "panGrid"
        Me.panGrid.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.panGrid.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panGrid.Size = New System.Drawing.Size(863, 217)
        Me.panGrid.TabIndex = 0
        '
        'HeaderBeobachtungen
        '
        Me.HeaderBeobachtungen.AllowButtonSpecToolTips = True
        Me.HeaderBeobachtungen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdBeobachtungAdd, Me.cmdBeobachtungAddNegativ, Me.cmdBeobachtungAddNichtKartiert, Me.cmdBeobachtungAddBeifangFische, Me.cmdBeobachtungAddBeifangWirbellose, Me.cmdColumnSelector, Me.cmdRefreshList})
        Me.HeaderBeobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderBeobachtungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBeobachtungen.HeaderVisibleSecondary = False
        Me.HeaderBeobachtungen.Location = New System.Drawing.Point(3, 0)
        Me.HeaderBeobachtungen.Name = "HeaderBeobachtungen"
        '
        'HeaderBeobachtungen.Panel
        '
        Me.HeaderBeobachtungen.Panel.Controls.Add(Me.GridGroupingDaten)
        Me.HeaderBeobachtungen.Size = New System.Drawing.Size(857, 214)
        Me.HeaderBeobachtungen.TabIndex = 2
        Me.HeaderBeobachtungen.ValuesPrimary.Heading = "Beobachtungen am Fundort"
        Me.HeaderBeobachtungen.ValuesPrimary.Image = Nothing
        Me.HeaderBeobachtungen.ValuesSecondary.Heading = ""
        '
        'cmdBeobachtungAdd
        '
        Me.cmdBeobachtungAdd.ToolTipTitle = "Neue Beobachtung erfassen"
        Me.cmdBeobachtungAdd.UniqueName = "B8EF12FB2C144C04DDABD43CE6E84A52"
        '
        'cmdBeobachtungAddNegativ
        '
        Me.cmdBeobachtungAddNegativ.ToolTipTitle = "Negativnachweis erfassen"
        Me.cmdBeobachtungAddNegativ.UniqueName = "E25D7BB5E47145407B8F808B6C5DED20"
        '
        'cmdBeobachtungAddNichtKartiert
        '
        Me.cmdBeobachtungAddNichtKartiert.ToolTipTitle = "Nicht kartierte Art erfassen"
        Me.cmdBeobachtungAddNichtKartiert.UniqueName = "270897BC429841E333B2D21CC39C0D2D"
        '
        'cmdBeobachtungAddBeifangFische
        '
        Me.cmdBeobachtungAddBeifangFische.ToolTipTitle = "Neue Beobachtung (Beifang, Fische) erfassen"
        Me.cmdBeobachtungAddBeifangFische.UniqueName = "b78886d3d19447d2b6dd6524c92c0130"
        '
        'cmdBeobachtungAddBeifangWirbellose
        '
        Me.cmdBeobachtungAddBeifangWirbellose.ToolTipTitle = "Neue Beobachtung (Beifang, Wirbellose) erfassen"
        Me.cmdBeobachtungAddBeifangWirbellose.UniqueName = "53fa441541e44380bf3fd5fd5a1014e3"
        '
        'cmdColumnSelector
        '
        Me.cmdColumnSelector.ToolTipTitle = "Spaltenkonfiguration bearbeiten"
        Me.cmdColumnSelector.UniqueName = "8CC3094627F54EA9DB97F485FEE98A9A"
        '
        'cmdRefreshList
        '
        Me.cmdRefreshList.ToolTipTitle = "Liste neu laden"
        Me.cmdRefreshList.UniqueName = "3CA1CBC3B41B45CE3391BEA34DA648C2"
        '
        'GridGroupingDaten
        '
        Me.GridGroupingDaten.AllColumns = CType(resources.GetObject("GridGroupingDaten.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingDaten.AllowDropDBFFiles = False
        Me.GridGroupingDaten.AllowUserEditColumnPositions = True
        Me.GridGroupingDaten.AllowUserResizeColumns = True
        Me.GridGroupingDaten.AllowUserResizeRows = False
        Me.GridGroupingDaten.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingDaten.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingDaten.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingDaten.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingDaten.AppTitle = ""
        Me.GridGroupingDaten.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingDaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingDaten.ColumnCaptions = CType(resources.GetObject("GridGroupingDaten.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingDaten.ColumnMinWidth = 100
        Me.GridGroupingDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingDaten.ExcludeColumns = CType(resources.GetObject("GridGroupingDaten.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingDaten.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingDaten.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingDaten.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingDaten.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingDaten.IsCanEditCell = False
        Me.GridGroupingDaten.IsReadOnly = False
        Me.GridGroupingDaten.IsSetColumnsCaptions = True
        Me.GridGroupingDaten.IsSetColumnsPosition = True
        Me.GridGroupingDaten.IsSetColumnsWidth = True
        Me.GridGroupingDaten.IsSetVisibleColumns = True
        Me.GridGroupingDaten.IsShowFilterBar = False
        Me.GridGroupingDaten.IsToolTipVisible = True
        Me.GridGroupingDaten.IsUseAlternatingRowColor = True
        Me.GridGroupingDaten.IsUseAutoColumnWidths = False
        Me.GridGroupingDaten.IsUseGridLines = False
        Me.GridGroupingDaten.IsUseInternColumnRemove = False
        Me.GridGroupingDaten.IsUseInternColumnSelection = False
        Me.GridGroupingDaten.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingDaten.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingDaten.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingDaten.MaxRowsFilterBar = 50000
        Me.GridGroupingDaten.MultiSelect = True
        Me.GridGroupingDaten.Name = "GridGroupingDaten"
        Me.GridGroupingDaten.RegistryName = ""
        Me.GridGroupingDaten.RegistryType = ""
        Me.GridGroupingDaten.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingDaten.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingDaten.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.GridGroupingDaten.Size = New System.Drawing.Size(855, 191)
        Me.GridGroupingDaten.StandardColumns = CType(resources.GetObject("GridGroupingDaten.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingDaten.TabIndex = 0
        Me.GridGroupingDaten.Text = "GridGroupingEx1"
        Me.GridGroupingDaten.TextColor = System.Drawing.Color.Black
        Me.GridGroupingDaten.TopRowIndex = 2
        Me.GridGroupingDaten.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingDaten.VersionInfo = "1.0.5.887"
        '
        'Fischkataster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "Fischkataster"
        Me.Size = New System.Drawing.Size(863, 593)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.SplitterTop.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTop.Panel1.ResumeLayout(False)
        CType(Me.SplitterTop.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTop.Panel2.ResumeLayout(False)
        CType(Me.SplitterTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTop.ResumeLayout(False)
        CType(Me.HeaderDaten.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderDaten.Panel.ResumeLayout(False)
        CType(Me.HeaderDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderDaten.ResumeLayout(False)
        Me.tlpDaten.ResumeLayout(False)
        CType(Me.panDaten1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDaten1.ResumeLayout(False)
        Me.tlpDaten1.ResumeLayout(False)
        Me.tlpDaten1.PerformLayout()
        CType(Me.panDaten2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDaten2.ResumeLayout(False)
        Me.tlpDaten2.ResumeLayout(False)
        Me.tlpDaten2.PerformLayout()
        CType(Me.HeaderDetails.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderDetails.Panel.ResumeLayout(False)
        CType(Me.HeaderDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderDetails.ResumeLayout(False)
        CType(Me.panGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGrid.ResumeLayout(False)
        CType(Me.HeaderBeobachtungen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBeobachtungen.Panel.ResumeLayout(False)
        CType(Me.HeaderBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBeobachtungen.ResumeLayout(False)
        CType(Me.GridGroupingDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
