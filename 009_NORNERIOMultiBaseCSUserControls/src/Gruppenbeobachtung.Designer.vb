Partial Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Gruppenbeobachtung))
        Me.Panel = New System.Windows.Forms.Panel()
        Me.tlpContainer = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdBeobachtungAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddNegativ = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdBeobachtungAddNichtKartiert = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdRefreshList = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.tlpTop = New System.Windows.Forms.TableLayoutPanel()
        Me.HeaderOrt = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdOrtMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtRasterAssistent = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtCoordsCode = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtSearch = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdOrtShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpOrt = New System.Windows.Forms.TableLayoutPanel()
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblShapeInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtLAEA = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMTB = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtY = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtX = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHoehe = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblHoehe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBiotop = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBiotop = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblX = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblY = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblToleranz = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLAEA = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtRegion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblMTB = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblRegion = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdLock = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoEinzeldatensatz = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdGotoAddIn = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAllgemeinMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.tlpAllgemein = New System.Windows.Forms.TableLayoutPanel()
        Me.lblGenauigkeitDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGenauigkeitDatum = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblSyncronisation = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSyncronisation = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblVerwendung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblWeitereBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtMonat = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblMonat = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblQuelle = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQuelle = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblSynonymeNummer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSynonymeNummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.Panel.SuspendLayout()
        Me.tlpContainer.SuspendLayout()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        CType(Me.HeaderBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderBeobachtungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderBeobachtungen.Panel.SuspendLayout()
        Me.HeaderBeobachtungen.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpTop.SuspendLayout()
        CType(Me.HeaderOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderOrt.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderOrt.Panel.SuspendLayout()
        Me.HeaderOrt.SuspendLayout()
        Me.tlpOrt.SuspendLayout()
        CType(Me.HeaderAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderAllgemein.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderAllgemein.Panel.SuspendLayout()
        Me.HeaderAllgemein.SuspendLayout()
        Me.tlpAllgemein.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel.Controls.Add(Me.tlpContainer)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(1011, 615)
        Me.Panel.TabIndex = 0
        '
        'tlpContainer
        '
        Me.tlpContainer.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpContainer.ColumnCount = 1
        Me.tlpContainer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContainer.Controls.Add(Me.PanelGrid, 0, 1)
        Me.tlpContainer.Controls.Add(Me.tlpTop, 0, 0)
        Me.tlpContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContainer.Location = New System.Drawing.Point(0, 0)
        Me.tlpContainer.Name = "tlpContainer"
        Me.tlpContainer.RowCount = 2
        Me.tlpContainer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 258.0!))
        Me.tlpContainer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpContainer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpContainer.Size = New System.Drawing.Size(1011, 615)
        Me.tlpContainer.TabIndex = 2
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.HeaderBeobachtungen)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(6, 261)
        Me.PanelGrid.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Size = New System.Drawing.Size(999, 351)
        Me.PanelGrid.TabIndex = 5
        '
        'HeaderBeobachtungen
        '
        Me.HeaderBeobachtungen.AllowButtonSpecToolTips = True
        Me.HeaderBeobachtungen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdBeobachtungAdd, Me.cmdBeobachtungAddNegativ, Me.cmdBeobachtungAddNichtKartiert, Me.cmdColumnSelector, Me.cmdRefreshList})
        Me.HeaderBeobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderBeobachtungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBeobachtungen.HeaderVisibleSecondary = False
        Me.HeaderBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBeobachtungen.Name = "HeaderBeobachtungen"
        '
        'HeaderBeobachtungen.Panel
        '
        Me.HeaderBeobachtungen.Panel.Controls.Add(Me.GridGroupingControl)
        Me.HeaderBeobachtungen.Size = New System.Drawing.Size(999, 351)
        Me.HeaderBeobachtungen.TabIndex = 1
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
        Me.cmdBeobachtungAddNegativ.UniqueName = "46a6c5233adc4a259018f54f828014e2"
        '
        'cmdBeobachtungAddNichtKartiert
        '
        Me.cmdBeobachtungAddNichtKartiert.ToolTipTitle = "Nicht kartierte Art erfassen"
        Me.cmdBeobachtungAddNichtKartiert.UniqueName = "a9d3010230734bfda8e30fc1e6cb28d1"
        '
        'cmdColumnSelector
        '
        Me.cmdColumnSelector.ToolTipTitle = "Spaltenkonfiguration öffnen"
        Me.cmdColumnSelector.UniqueName = "899CF7AAE73B49757183C0C91F7F694E"
        '
        'cmdRefreshList
        '
        Me.cmdRefreshList.ToolTipTitle = "Liste neu laden"
        Me.cmdRefreshList.UniqueName = "956B76C50ADB487BC091A9EE201224F3"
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
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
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
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControl.Size = New System.Drawing.Size(997, 328)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 0
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.887"
        '
        'tlpTop
        '
        Me.tlpTop.ColumnCount = 2
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.Controls.Add(Me.HeaderOrt, 0, 0)
        Me.tlpTop.Controls.Add(Me.HeaderAllgemein, 0, 0)
        Me.tlpTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTop.Location = New System.Drawing.Point(3, 3)
        Me.tlpTop.Name = "tlpTop"
        Me.tlpTop.RowCount = 1
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 252.0!))
        Me.tlpTop.Size = New System.Drawing.Size(1005, 252)
        Me.tlpTop.TabIndex = 0
        '
        'HeaderOrt
        '
        Me.HeaderOrt.AllowButtonSpecToolTips = True
        Me.HeaderOrt.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdOrtMenu, Me.cmdOrtRasterAssistent, Me.cmdOrtCoordsCode, Me.cmdOrtSearch, Me.cmdOrtShowMap})
        Me.HeaderOrt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderOrt.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrt.HeaderVisibleSecondary = False
        Me.HeaderOrt.Location = New System.Drawing.Point(505, 3)
        Me.HeaderOrt.Name = "HeaderOrt"
        '
        'HeaderOrt.Panel
        '
        Me.HeaderOrt.Panel.Controls.Add(Me.tlpOrt)
        Me.HeaderOrt.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderOrt.Size = New System.Drawing.Size(497, 246)
        Me.HeaderOrt.TabIndex = 3
        Me.HeaderOrt.ValuesPrimary.Heading = "Ort"
        Me.HeaderOrt.ValuesPrimary.Image = Nothing
        '
        'cmdOrtMenu
        '
        Me.cmdOrtMenu.ToolTipBody = "Weitere Funktionen"
        Me.cmdOrtMenu.UniqueName = "72645054CC3944A0FBA13D94C6DCA859"
        '
        'cmdOrtRasterAssistent
        '
        Me.cmdOrtRasterAssistent.ToolTipBody = "Raster- und Koordinatenassistent öffnen"
        Me.cmdOrtRasterAssistent.UniqueName = "4DC717E8213A463416A426657154DDB5"
        '
        'cmdOrtCoordsCode
        '
        Me.cmdOrtCoordsCode.ToolTipTitle = "Koordinaten aus Code übernehmen"
        Me.cmdOrtCoordsCode.UniqueName = "bdd2ec79660140909f75bc845b8c1416"
        '
        'cmdOrtSearch
        '
        Me.cmdOrtSearch.ToolTipBody = "Ort suchen"
        Me.cmdOrtSearch.UniqueName = "FA9F2BF30C104CF48D96DB5477452BF6"
        '
        'cmdOrtShowMap
        '
        Me.cmdOrtShowMap.ToolTipBody = "Öffnet die Kartenanzeige"
        Me.cmdOrtShowMap.UniqueName = "360ECAB6D0F341964CA1CB5C8BA698E3"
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
        Me.tlpOrt.Controls.Add(Me.txtRegion, 1, 4)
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
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpOrt.Size = New System.Drawing.Size(475, 203)
        Me.tlpOrt.TabIndex = 0
        '
        'txtShapeInfo
        '
        Me.txtShapeInfo.AccessibleName = "Label1"
        Me.txtShapeInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeInfo.AllowedChars = ""
        Me.txtShapeInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeInfo.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeInfo.ButtonImageUser = Nothing
        Me.txtShapeInfo.ButtonTabStop = False
        Me.txtShapeInfo.ButtonToolTip = ""
        Me.txtShapeInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtShapeInfo.ContextMenuInt = Nothing
        Me.txtShapeInfo.DisplayMember = ""
        Me.txtShapeInfo.DisplayText = ""
        Me.txtShapeInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtShapeInfo.DropDownWidth = 80
        Me.txtShapeInfo.EingabeToolTip = ""
        Me.txtShapeInfo.Einheit = "Label1"
        Me.txtShapeInfo.EinheitWidth = 30
        Me.txtShapeInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeInfo.FileDialog_FilterIndex = 1
        Me.txtShapeInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeInfo.FileDialog_ShowNewFolderButton = True
        Me.txtShapeInfo.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeInfo.IsButtonEnabled = True
        Me.txtShapeInfo.IsButtonVisible = False
        Me.txtShapeInfo.IsCheckForDistinctValues = True
        Me.txtShapeInfo.IsCheckForListItems = False
        Me.txtShapeInfo.IsDisableEvents = False
        Me.txtShapeInfo.IsEinheitVisible = False
        Me.txtShapeInfo.IsLabelBold = False
        Me.txtShapeInfo.IsLabelVisible = False
        Me.txtShapeInfo.IsMultiLine = False
        Me.txtShapeInfo.IsReadOnly = True
        Me.txtShapeInfo.IsShowActiveBackColor = False
        Me.txtShapeInfo.IsShowReadOnlyBackColor = True
        Me.txtShapeInfo.IsSorted = True
        Me.txtShapeInfo.IsUseAdjustWidthComboBox = True
        Me.txtShapeInfo.Label = "Label1"
        Me.txtShapeInfo.LabelWidth = 120
        Me.txtShapeInfo.Location = New System.Drawing.Point(337, 96)
        Me.txtShapeInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.txtShapeInfo.MaxLength = 32767
        Me.txtShapeInfo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeInfo.Name = "txtShapeInfo"
        Me.txtShapeInfo.OLEDBConnection = Nothing
        Me.txtShapeInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeInfo.SelectOnFocus = True
        Me.txtShapeInfo.SelectSQL = ""
        Me.txtShapeInfo.Size = New System.Drawing.Size(138, 21)
        Me.txtShapeInfo.TabIndex = 30
        Me.txtShapeInfo.TabStop = False
        Me.txtShapeInfo.TagExt = Nothing
        Me.txtShapeInfo.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeInfo.TextBackColor = System.Drawing.Color.White
        Me.txtShapeInfo.TextBorderColor = Nothing
        Me.txtShapeInfo.TextColor = System.Drawing.Color.Black
        Me.txtShapeInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeInfo.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeInfo.Value = ""
        Me.txtShapeInfo.ValueMember = ""
        '
        'lblShapeInfo
        '
        Me.lblShapeInfo.Location = New System.Drawing.Point(249, 96)
        Me.lblShapeInfo.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblShapeInfo.Name = "lblShapeInfo"
        Me.lblShapeInfo.Size = New System.Drawing.Size(70, 20)
        Me.lblShapeInfo.TabIndex = 29
        Me.lblShapeInfo.Values.Text = "Shape-Info"
        '
        'txtLAEA
        '
        Me.txtLAEA.AccessibleName = "Label1"
        Me.txtLAEA.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLAEA.AllowedChars = ""
        Me.txtLAEA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLAEA.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLAEA.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLAEA.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLAEA.ButtonImageUser = Nothing
        Me.txtLAEA.ButtonTabStop = False
        Me.txtLAEA.ButtonToolTip = ""
        Me.txtLAEA.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLAEA.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLAEA.ContextMenuInt = Nothing
        Me.txtLAEA.DisplayMember = ""
        Me.txtLAEA.DisplayText = ""
        Me.txtLAEA.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtLAEA.Label = "Label1"
        Me.txtLAEA.LabelWidth = 120
        Me.txtLAEA.Location = New System.Drawing.Point(100, 48)
        Me.txtLAEA.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLAEA.MaxLength = 32767
        Me.txtLAEA.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLAEA.Name = "txtLAEA"
        Me.txtLAEA.OLEDBConnection = Nothing
        Me.txtLAEA.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLAEA.SelectOnFocus = True
        Me.txtLAEA.SelectSQL = ""
        Me.txtLAEA.Size = New System.Drawing.Size(137, 21)
        Me.txtLAEA.TabIndex = 3
        Me.txtLAEA.TabStop = False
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
        'txtMTB
        '
        Me.txtMTB.AccessibleName = "Label1"
        Me.txtMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMTB.AllowedChars = ""
        Me.txtMTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMTB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMTB.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMTB.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMTB.ButtonImageUser = Nothing
        Me.txtMTB.ButtonTabStop = False
        Me.txtMTB.ButtonToolTip = ""
        Me.txtMTB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMTB.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMTB.ContextMenuInt = Nothing
        Me.txtMTB.DisplayMember = ""
        Me.txtMTB.DisplayText = ""
        Me.txtMTB.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtMTB.Label = "Label1"
        Me.txtMTB.LabelWidth = 120
        Me.txtMTB.Location = New System.Drawing.Point(100, 24)
        Me.txtMTB.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMTB.MaxLength = 32767
        Me.txtMTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.OLEDBConnection = Nothing
        Me.txtMTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMTB.SelectOnFocus = True
        Me.txtMTB.SelectSQL = ""
        Me.txtMTB.Size = New System.Drawing.Size(137, 21)
        Me.txtMTB.TabIndex = 1
        Me.txtMTB.TabStop = False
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
        'txtY
        '
        Me.txtY.AccessibleName = "Label1"
        Me.txtY.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtY.AllowedChars = ""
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
        Me.txtY.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtY.Label = "Label1"
        Me.txtY.LabelWidth = 120
        Me.txtY.Location = New System.Drawing.Point(337, 48)
        Me.txtY.Margin = New System.Windows.Forms.Padding(0)
        Me.txtY.MaxLength = 32767
        Me.txtY.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtY.Name = "txtY"
        Me.txtY.OLEDBConnection = Nothing
        Me.txtY.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtY.SelectOnFocus = True
        Me.txtY.SelectSQL = ""
        Me.txtY.Size = New System.Drawing.Size(138, 21)
        Me.txtY.TabIndex = 4
        Me.txtY.TabStop = False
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
        'txtX
        '
        Me.txtX.AccessibleName = "Label1"
        Me.txtX.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtX.AllowedChars = ""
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
        Me.txtX.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtX.Label = "Label1"
        Me.txtX.LabelWidth = 120
        Me.txtX.Location = New System.Drawing.Point(337, 24)
        Me.txtX.Margin = New System.Windows.Forms.Padding(0)
        Me.txtX.MaxLength = 32767
        Me.txtX.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtX.Name = "txtX"
        Me.txtX.OLEDBConnection = Nothing
        Me.txtX.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtX.SelectOnFocus = True
        Me.txtX.SelectSQL = ""
        Me.txtX.Size = New System.Drawing.Size(138, 21)
        Me.txtX.TabIndex = 2
        Me.txtX.TabStop = False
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
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleName = "Label1"
        Me.txtOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtOrtsbezeichnung.AllowedChars = ""
        Me.txtOrtsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrtsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrtsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOrtsbezeichnung.ButtonImageUser = Nothing
        Me.txtOrtsbezeichnung.ButtonTabStop = False
        Me.txtOrtsbezeichnung.ButtonToolTip = "Fundort suchen..."
        Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpOrt.SetColumnSpan(Me.txtOrtsbezeichnung, 3)
        Me.txtOrtsbezeichnung.ContextMenuInt = Nothing
        Me.txtOrtsbezeichnung.DisplayMember = ""
        Me.txtOrtsbezeichnung.DisplayText = ""
        Me.txtOrtsbezeichnung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtOrtsbezeichnung.IsButtonVisible = True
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
        Me.txtOrtsbezeichnung.Label = "Label1"
        Me.txtOrtsbezeichnung.LabelWidth = 120
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(100, 0)
        Me.txtOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtOrtsbezeichnung.MaxLength = 32767
        Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
        Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.SelectSQL = ""
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(375, 21)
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
        Me.txtHoehe.AccessibleName = "Label1"
        Me.txtHoehe.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtHoehe.AllowedChars = "0123456789-"
        Me.txtHoehe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHoehe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHoehe.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHoehe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtHoehe.ButtonImageUser = Nothing
        Me.txtHoehe.ButtonTabStop = False
        Me.txtHoehe.ButtonToolTip = "Höhe ermitteln..."
        Me.txtHoehe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHoehe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpOrt.SetColumnSpan(Me.txtHoehe, 3)
        Me.txtHoehe.ContextMenuInt = Nothing
        Me.txtHoehe.DisplayMember = ""
        Me.txtHoehe.DisplayText = ""
        Me.txtHoehe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHoehe.DropDownWidth = 80
        Me.txtHoehe.EingabeToolTip = ""
        Me.txtHoehe.Einheit = "m"
        Me.txtHoehe.EinheitWidth = 20
        Me.txtHoehe.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtHoehe.FileDialog_FilterIndex = 1
        Me.txtHoehe.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtHoehe.FileDialog_ShowNewFolderButton = True
        Me.txtHoehe.ForeColor = System.Drawing.Color.Coral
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
        Me.txtHoehe.Label = "Label1"
        Me.txtHoehe.LabelWidth = 120
        Me.txtHoehe.Location = New System.Drawing.Point(100, 120)
        Me.txtHoehe.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHoehe.MaxLength = 32767
        Me.txtHoehe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.OLEDBConnection = Nothing
        Me.txtHoehe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHoehe.SelectOnFocus = True
        Me.txtHoehe.SelectSQL = ""
        Me.txtHoehe.Size = New System.Drawing.Size(375, 21)
        Me.txtHoehe.TabIndex = 7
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
        'lblHoehe
        '
        Me.lblHoehe.Location = New System.Drawing.Point(3, 120)
        Me.lblHoehe.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHoehe.Name = "lblHoehe"
        Me.lblHoehe.Size = New System.Drawing.Size(40, 20)
        Me.lblHoehe.TabIndex = 26
        Me.lblHoehe.Values.Text = "Höhe"
        '
        'lblBiotop
        '
        Me.lblBiotop.Location = New System.Drawing.Point(3, 144)
        Me.lblBiotop.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBiotop.Name = "lblBiotop"
        Me.lblBiotop.Size = New System.Drawing.Size(47, 20)
        Me.lblBiotop.TabIndex = 25
        Me.lblBiotop.Values.Text = "Biotop"
        '
        'txtBiotop
        '
        Me.txtBiotop.AccessibleName = "Herkunft"
        Me.txtBiotop.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtBiotop.ButtonTabStop = False
        Me.txtBiotop.ButtonToolTip = "Biotop suchen..."
        Me.txtBiotop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpOrt.SetColumnSpan(Me.txtBiotop, 3)
        Me.txtBiotop.DataFilter = ""
        Me.txtBiotop.DataTable = Nothing
        Me.txtBiotop.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBiotop.DisplayMember = ""
        Me.txtBiotop.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBiotop.Label = "Herkunft"
        Me.txtBiotop.LabelWidth = 80
        Me.txtBiotop.ListTimerInterval = 200
        Me.txtBiotop.ListToolTipsDelay = 1000
        Me.txtBiotop.ListToolTipsPositionDelta_X = 10
        Me.txtBiotop.ListToolTipsPositionDelta_Y = 24
        Me.txtBiotop.Location = New System.Drawing.Point(100, 144)
        Me.txtBiotop.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBiotop.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.OnlySearchColumns = CType(resources.GetObject("txtBiotop.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.OwnerForm = Nothing
        Me.txtBiotop.PopupMinimumWidth = 300
        Me.txtBiotop.SearchInText = True
        Me.txtBiotop.SearchInValueMember = True
        Me.txtBiotop.SearchOnlyDisplayMember = False
        Me.txtBiotop.SelectOnFocus = True
        Me.txtBiotop.Size = New System.Drawing.Size(375, 24)
        Me.txtBiotop.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBiotop.SortedColumn = ""
        Me.txtBiotop.TabIndex = 8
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
        'txtToleranz
        '
        Me.txtToleranz.AccessibleName = "Beobachter"
        Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtToleranz.ButtonTabStop = False
        Me.txtToleranz.ButtonToolTip = "Toleranz suchen..."
        Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpOrt.SetColumnSpan(Me.txtToleranz, 3)
        Me.txtToleranz.DataFilter = ""
        Me.txtToleranz.DataTable = Nothing
        Me.txtToleranz.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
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
        Me.txtToleranz.Label = "Beobachter"
        Me.txtToleranz.LabelWidth = 80
        Me.txtToleranz.ListTimerInterval = 200
        Me.txtToleranz.ListToolTipsDelay = 1000
        Me.txtToleranz.ListToolTipsPositionDelta_X = 10
        Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
        Me.txtToleranz.Location = New System.Drawing.Point(100, 72)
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
        Me.txtToleranz.Size = New System.Drawing.Size(375, 24)
        Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtToleranz.SortedColumn = ""
        Me.txtToleranz.TabIndex = 5
        Me.txtToleranz.TagExt = Nothing
        Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBorderColor = Nothing
        Me.txtToleranz.TextColor = System.Drawing.Color.Black
        Me.txtToleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtToleranz.Ticks = CType(0, Long)
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtToleranz.Value = ""
        Me.txtToleranz.ValueMember = ""
        Me.txtToleranz.VisibleColumns = CType(resources.GetObject("txtToleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtToleranz.WatermarkText = ""
        '
        'lblX
        '
        Me.lblX.Location = New System.Drawing.Point(249, 24)
        Me.lblX.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(70, 20)
        Me.lblX.TabIndex = 11
        Me.lblX.Values.Text = "Rechtswert"
        '
        'lblY
        '
        Me.lblY.Location = New System.Drawing.Point(249, 48)
        Me.lblY.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(63, 20)
        Me.lblY.TabIndex = 10
        Me.lblY.Values.Text = "Hochwert"
        '
        'lblOrtsbezeichnung
        '
        Me.lblOrtsbezeichnung.Location = New System.Drawing.Point(3, 0)
        Me.lblOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtsbezeichnung.Name = "lblOrtsbezeichnung"
        Me.lblOrtsbezeichnung.Size = New System.Drawing.Size(54, 20)
        Me.lblOrtsbezeichnung.TabIndex = 7
        Me.lblOrtsbezeichnung.Values.Text = "Fundort"
        '
        'lblToleranz
        '
        Me.lblToleranz.Location = New System.Drawing.Point(3, 72)
        Me.lblToleranz.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblToleranz.Name = "lblToleranz"
        Me.lblToleranz.Size = New System.Drawing.Size(57, 20)
        Me.lblToleranz.TabIndex = 6
        Me.lblToleranz.Values.Text = "Toleranz"
        '
        'lblLAEA
        '
        Me.lblLAEA.Location = New System.Drawing.Point(3, 48)
        Me.lblLAEA.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLAEA.Name = "lblLAEA"
        Me.lblLAEA.Size = New System.Drawing.Size(76, 20)
        Me.lblLAEA.TabIndex = 5
        Me.lblLAEA.Values.Text = "LAEA Raster"
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleName = "Herkunft"
        Me.txtRegion.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtRegion.ButtonTabStop = False
        Me.txtRegion.ButtonToolTip = "Region suchen..."
        Me.txtRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion.DataFilter = ""
        Me.txtRegion.DataTable = Nothing
        Me.txtRegion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtRegion.DisplayMember = ""
        Me.txtRegion.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtRegion.Label = "Herkunft"
        Me.txtRegion.LabelWidth = 80
        Me.txtRegion.ListTimerInterval = 200
        Me.txtRegion.ListToolTipsDelay = 1000
        Me.txtRegion.ListToolTipsPositionDelta_X = 10
        Me.txtRegion.ListToolTipsPositionDelta_Y = 24
        Me.txtRegion.Location = New System.Drawing.Point(100, 96)
        Me.txtRegion.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.OnlySearchColumns = CType(resources.GetObject("txtRegion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegion.OwnerForm = Nothing
        Me.txtRegion.PopupMinimumWidth = 300
        Me.txtRegion.SearchInText = True
        Me.txtRegion.SearchInValueMember = True
        Me.txtRegion.SearchOnlyDisplayMember = False
        Me.txtRegion.SelectOnFocus = True
        Me.txtRegion.Size = New System.Drawing.Size(137, 24)
        Me.txtRegion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRegion.SortedColumn = ""
        Me.txtRegion.TabIndex = 6
        Me.txtRegion.TagExt = Nothing
        Me.txtRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion.TextBackColor = System.Drawing.Color.White
        Me.txtRegion.TextBorderColor = Nothing
        Me.txtRegion.TextColor = System.Drawing.Color.Black
        Me.txtRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion.Ticks = CType(0, Long)
        Me.txtRegion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtRegion.Value = ""
        Me.txtRegion.ValueMember = ""
        Me.txtRegion.VisibleColumns = CType(resources.GetObject("txtRegion.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegion.WatermarkText = ""
        '
        'lblMTB
        '
        Me.lblMTB.Location = New System.Drawing.Point(3, 24)
        Me.lblMTB.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMTB.Name = "lblMTB"
        Me.lblMTB.Size = New System.Drawing.Size(75, 20)
        Me.lblMTB.TabIndex = 4
        Me.lblMTB.Values.Text = "TK25 Raster"
        '
        'lblRegion
        '
        Me.lblRegion.Location = New System.Drawing.Point(3, 96)
        Me.lblRegion.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(49, 20)
        Me.lblRegion.TabIndex = 9
        Me.lblRegion.Values.Text = "Region"
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdLock, Me.cmdGotoEinzeldatensatz, Me.cmdGotoAddIn, Me.cmdAllgemeinMenu})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderAllgemein.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.HeaderVisibleSecondary = False
        Me.HeaderAllgemein.Location = New System.Drawing.Point(3, 3)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        '
        'HeaderAllgemein.Panel
        '
        Me.HeaderAllgemein.Panel.Controls.Add(Me.tlpAllgemein)
        Me.HeaderAllgemein.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderAllgemein.Size = New System.Drawing.Size(496, 246)
        Me.HeaderAllgemein.TabIndex = 0
        Me.HeaderAllgemein.ValuesPrimary.Heading = "Allgemeine Angaben"
        Me.HeaderAllgemein.ValuesPrimary.Image = Nothing
        '
        'cmdLock
        '
        Me.cmdLock.UniqueName = "93A16C5846EC4FD3CBA65C1E6AFAABCE"
        '
        'cmdGotoEinzeldatensatz
        '
        Me.cmdGotoEinzeldatensatz.ToolTipTitle = "Zum Einzeldatensatz wechseln"
        Me.cmdGotoEinzeldatensatz.UniqueName = "42CD6CC0C2E24BAFE396B7CE7F2111BD"
        '
        'cmdGotoAddIn
        '
        Me.cmdGotoAddIn.ToolTipTitle = "Zur Erweiterung für diesen Datensatz wechseln"
        Me.cmdGotoAddIn.UniqueName = "B493773B906B435038B83FB3F8FDC138"
        '
        'cmdAllgemeinMenu
        '
        Me.cmdAllgemeinMenu.ToolTipBody = "Weitere Funktionen"
        Me.cmdAllgemeinMenu.UniqueName = "D32FCE8994534C500EBE3F7EBF2760CC"
        '
        'tlpAllgemein
        '
        Me.tlpAllgemein.ColumnCount = 4
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAllgemein.Controls.Add(Me.lblGenauigkeitDatum, 0, 6)
        Me.tlpAllgemein.Controls.Add(Me.txtGenauigkeitDatum, 1, 6)
        Me.tlpAllgemein.Controls.Add(Me.lblSyncronisation, 2, 3)
        Me.tlpAllgemein.Controls.Add(Me.txtSyncronisation, 3, 3)
        Me.tlpAllgemein.Controls.Add(Me.txtVerwendung, 3, 5)
        Me.tlpAllgemein.Controls.Add(Me.lblVerwendung, 2, 5)
        Me.tlpAllgemein.Controls.Add(Me.lblHerausgabe, 0, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtHerausgabe, 1, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtWeitereBeobachter, 1, 4)
        Me.tlpAllgemein.Controls.Add(Me.lblWeitereBeobachter, 0, 4)
        Me.tlpAllgemein.Controls.Add(Me.txtMonat, 3, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblMonat, 2, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblHerkunft, 0, 3)
        Me.tlpAllgemein.Controls.Add(Me.lblQuelle, 0, 2)
        Me.tlpAllgemein.Controls.Add(Me.lblDatum, 0, 0)
        Me.tlpAllgemein.Controls.Add(Me.txtHerkunft, 1, 3)
        Me.tlpAllgemein.Controls.Add(Me.txtQuelle, 1, 2)
        Me.tlpAllgemein.Controls.Add(Me.txtBeobachter, 1, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblBeobachter, 0, 1)
        Me.tlpAllgemein.Controls.Add(Me.txtDatum, 1, 0)
        Me.tlpAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAllgemein.Location = New System.Drawing.Point(10, 10)
        Me.tlpAllgemein.Name = "tlpAllgemein"
        Me.tlpAllgemein.RowCount = 8
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.Size = New System.Drawing.Size(474, 203)
        Me.tlpAllgemein.TabIndex = 0
        '
        'lblGenauigkeitDatum
        '
        Me.lblGenauigkeitDatum.Location = New System.Drawing.Point(3, 144)
        Me.lblGenauigkeitDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGenauigkeitDatum.Name = "lblGenauigkeitDatum"
        Me.lblGenauigkeitDatum.Size = New System.Drawing.Size(97, 20)
        Me.lblGenauigkeitDatum.TabIndex = 30
        Me.lblGenauigkeitDatum.Values.Text = "Datumsgenauigkeit"
        '
        'txtGenauigkeitDatum
        '
        Me.txtGenauigkeitDatum.AccessibleName = "Beobachter"
        Me.txtGenauigkeitDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtGenauigkeitDatum.ButtonTabStop = False
        Me.txtGenauigkeitDatum.ButtonToolTip = "Datumsgenauigkeit suchen..."
        Me.txtGenauigkeitDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpAllgemein.SetColumnSpan(Me.txtGenauigkeitDatum, 3)
        Me.txtGenauigkeitDatum.DataFilter = ""
        Me.txtGenauigkeitDatum.DataTable = Nothing
        Me.txtGenauigkeitDatum.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtGenauigkeitDatum.DisplayMember = ""
        Me.txtGenauigkeitDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGenauigkeitDatum.ExcludeSearchColumns = CType(resources.GetObject("txtGenauigkeitDatum.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitDatum.InfoText = ""
        Me.txtGenauigkeitDatum.IsButtonEnabled = True
        Me.txtGenauigkeitDatum.IsClosePopupIfNone = True
        Me.txtGenauigkeitDatum.IsLabelBold = False
        Me.txtGenauigkeitDatum.IsLabelVisible = False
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
        Me.txtGenauigkeitDatum.Label = "Beobachter"
        Me.txtGenauigkeitDatum.LabelWidth = 80
        Me.txtGenauigkeitDatum.ListTimerInterval = 200
        Me.txtGenauigkeitDatum.ListToolTipsDelay = 1000
        Me.txtGenauigkeitDatum.ListToolTipsPositionDelta_X = 10
        Me.txtGenauigkeitDatum.ListToolTipsPositionDelta_Y = 24
        Me.txtGenauigkeitDatum.Location = New System.Drawing.Point(100, 144)
        Me.txtGenauigkeitDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGenauigkeitDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenauigkeitDatum.Name = "txtGenauigkeitDatum"
        Me.txtGenauigkeitDatum.OnlySearchColumns = CType(resources.GetObject("txtGenauigkeitDatum.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitDatum.OwnerForm = Nothing
        Me.txtGenauigkeitDatum.PopupMinimumWidth = 300
        Me.txtGenauigkeitDatum.SearchInText = True
        Me.txtGenauigkeitDatum.SearchInValueMember = True
        Me.txtGenauigkeitDatum.SearchOnlyDisplayMember = False
        Me.txtGenauigkeitDatum.SelectOnFocus = True
        Me.txtGenauigkeitDatum.Size = New System.Drawing.Size(374, 24)
        Me.txtGenauigkeitDatum.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGenauigkeitDatum.SortedColumn = ""
        Me.txtGenauigkeitDatum.TabIndex = 2
        Me.txtGenauigkeitDatum.TagExt = Nothing
        Me.txtGenauigkeitDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitDatum.TextBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitDatum.TextBorderColor = Nothing
        Me.txtGenauigkeitDatum.TextColor = System.Drawing.Color.Black
        Me.txtGenauigkeitDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGenauigkeitDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGenauigkeitDatum.Ticks = CType(0, Long)
        Me.txtGenauigkeitDatum.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtGenauigkeitDatum.Value = ""
        Me.txtGenauigkeitDatum.ValueMember = ""
        Me.txtGenauigkeitDatum.VisibleColumns = CType(resources.GetObject("txtGenauigkeitDatum.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenauigkeitDatum.WatermarkText = ""
        '
        'lblSyncronisation
        '
        Me.lblSyncronisation.Location = New System.Drawing.Point(249, 72)
        Me.lblSyncronisation.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblSyncronisation.Name = "lblSyncronisation"
        Me.lblSyncronisation.Size = New System.Drawing.Size(88, 20)
        Me.lblSyncronisation.TabIndex = 28
        Me.lblSyncronisation.Values.Text = "Synchronisation"
        '
        'txtSyncronisation
        '
        Me.txtSyncronisation.AccessibleName = "Beobachter"
        Me.txtSyncronisation.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtSyncronisation.ButtonTabStop = False
        Me.txtSyncronisation.ButtonToolTip = "Synchronisation suchen..."
        Me.txtSyncronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSyncronisation.DataFilter = ""
        Me.txtSyncronisation.DataTable = Nothing
        Me.txtSyncronisation.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtSyncronisation.DisplayMember = ""
        Me.txtSyncronisation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSyncronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSyncronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSyncronisation.InfoText = ""
        Me.txtSyncronisation.IsButtonEnabled = True
        Me.txtSyncronisation.IsClosePopupIfNone = True
        Me.txtSyncronisation.IsLabelBold = False
        Me.txtSyncronisation.IsLabelVisible = False
        Me.txtSyncronisation.IsOpenPopupIfNone = True
        Me.txtSyncronisation.IsReadOnly = False
        Me.txtSyncronisation.IsResetTextOnValidate = True
        Me.txtSyncronisation.IsShowActiveBackColor = False
        Me.txtSyncronisation.IsShowAllIfNone = True
        Me.txtSyncronisation.IsShowAllIfOnlyOneLeft = False
        Me.txtSyncronisation.IsShowInfoTextTooltip = False
        Me.txtSyncronisation.IsShowListToolTips = True
        Me.txtSyncronisation.IsShowReadOnlyBackColor = True
        Me.txtSyncronisation.IsSorted = True
        Me.txtSyncronisation.Label = "Beobachter"
        Me.txtSyncronisation.LabelWidth = 80
        Me.txtSyncronisation.ListTimerInterval = 200
        Me.txtSyncronisation.ListToolTipsDelay = 1000
        Me.txtSyncronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSyncronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSyncronisation.Location = New System.Drawing.Point(337, 72)
        Me.txtSyncronisation.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSyncronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSyncronisation.Name = "txtSyncronisation"
        Me.txtSyncronisation.OnlySearchColumns = CType(resources.GetObject("txtSyncronisation.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSyncronisation.OwnerForm = Nothing
        Me.txtSyncronisation.PopupMinimumWidth = 300
        Me.txtSyncronisation.SearchInText = True
        Me.txtSyncronisation.SearchInValueMember = True
        Me.txtSyncronisation.SearchOnlyDisplayMember = False
        Me.txtSyncronisation.SelectOnFocus = True
        Me.txtSyncronisation.Size = New System.Drawing.Size(137, 24)
        Me.txtSyncronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSyncronisation.SortedColumn = ""
        Me.txtSyncronisation.TabIndex = 7
        Me.txtSyncronisation.TagExt = Nothing
        Me.txtSyncronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSyncronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSyncronisation.TextBorderColor = Nothing
        Me.txtSyncronisation.TextColor = System.Drawing.Color.Black
        Me.txtSyncronisation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSyncronisation.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSyncronisation.Ticks = CType(0, Long)
        Me.txtSyncronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtSyncronisation.Value = ""
        Me.txtSyncronisation.ValueMember = ""
        Me.txtSyncronisation.VisibleColumns = CType(resources.GetObject("txtSyncronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSyncronisation.WatermarkText = ""
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleName = "Herkunft"
        Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtVerwendung.ButtonTabStop = False
        Me.txtVerwendung.ButtonToolTip = "Verwendung suchen..."
        Me.txtVerwendung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerwendung.DataFilter = ""
        Me.txtVerwendung.DataTable = Nothing
        Me.txtVerwendung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtVerwendung.DisplayMember = ""
        Me.txtVerwendung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtVerwendung.Label = "Herkunft"
        Me.txtVerwendung.LabelWidth = 80
        Me.txtVerwendung.ListTimerInterval = 200
        Me.txtVerwendung.ListToolTipsDelay = 1000
        Me.txtVerwendung.ListToolTipsPositionDelta_X = 10
        Me.txtVerwendung.ListToolTipsPositionDelta_Y = 24
        Me.txtVerwendung.Location = New System.Drawing.Point(337, 120)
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
        Me.txtVerwendung.Size = New System.Drawing.Size(137, 24)
        Me.txtVerwendung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerwendung.SortedColumn = ""
        Me.txtVerwendung.TabIndex = 9
        Me.txtVerwendung.TagExt = Nothing
        Me.txtVerwendung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBorderColor = Nothing
        Me.txtVerwendung.TextColor = System.Drawing.Color.Black
        Me.txtVerwendung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerwendung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerwendung.Ticks = CType(0, Long)
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtVerwendung.Value = ""
        Me.txtVerwendung.ValueMember = ""
        Me.txtVerwendung.VisibleColumns = CType(resources.GetObject("txtVerwendung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.WatermarkText = ""
        '
        'lblVerwendung
        '
        Me.lblVerwendung.Location = New System.Drawing.Point(249, 120)
        Me.lblVerwendung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblVerwendung.Name = "lblVerwendung"
        Me.lblVerwendung.Size = New System.Drawing.Size(80, 20)
        Me.lblVerwendung.TabIndex = 25
        Me.lblVerwendung.Values.Text = "Verwendung"
        '
        'lblHerausgabe
        '
        Me.lblHerausgabe.Location = New System.Drawing.Point(3, 120)
        Me.lblHerausgabe.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerausgabe.Name = "lblHerausgabe"
        Me.lblHerausgabe.Size = New System.Drawing.Size(76, 20)
        Me.lblHerausgabe.TabIndex = 24
        Me.lblHerausgabe.Values.Text = "Herausgabe"
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleName = "Herkunft"
        Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtHerausgabe.ButtonTabStop = False
        Me.txtHerausgabe.ButtonToolTip = "Herkunft suchen..."
        Me.txtHerausgabe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerausgabe.DataFilter = ""
        Me.txtHerausgabe.DataTable = Nothing
        Me.txtHerausgabe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtHerausgabe.DisplayMember = ""
        Me.txtHerausgabe.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtHerausgabe.Label = "Herkunft"
        Me.txtHerausgabe.LabelWidth = 80
        Me.txtHerausgabe.ListTimerInterval = 200
        Me.txtHerausgabe.ListToolTipsDelay = 1000
        Me.txtHerausgabe.ListToolTipsPositionDelta_X = 10
        Me.txtHerausgabe.ListToolTipsPositionDelta_Y = 24
        Me.txtHerausgabe.Location = New System.Drawing.Point(100, 120)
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
        Me.txtHerausgabe.Size = New System.Drawing.Size(137, 24)
        Me.txtHerausgabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerausgabe.SortedColumn = ""
        Me.txtHerausgabe.TabIndex = 8
        Me.txtHerausgabe.TagExt = Nothing
        Me.txtHerausgabe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBorderColor = Nothing
        Me.txtHerausgabe.TextColor = System.Drawing.Color.Black
        Me.txtHerausgabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerausgabe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerausgabe.Ticks = CType(0, Long)
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHerausgabe.Value = ""
        Me.txtHerausgabe.ValueMember = ""
        Me.txtHerausgabe.VisibleColumns = CType(resources.GetObject("txtHerausgabe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.WatermarkText = ""
        '
        'txtWeitereBeobachter
        '
        Me.txtWeitereBeobachter.AccessibleName = "Label1"
        Me.txtWeitereBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWeitereBeobachter.AllowedChars = ""
        Me.txtWeitereBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWeitereBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWeitereBeobachter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWeitereBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWeitereBeobachter.ButtonImageUser = Nothing
        Me.txtWeitereBeobachter.ButtonTabStop = False
        Me.txtWeitereBeobachter.ButtonToolTip = ""
        Me.txtWeitereBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeitereBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAllgemein.SetColumnSpan(Me.txtWeitereBeobachter, 3)
        Me.txtWeitereBeobachter.ContextMenuInt = Nothing
        Me.txtWeitereBeobachter.DisplayMember = ""
        Me.txtWeitereBeobachter.DisplayText = ""
        Me.txtWeitereBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWeitereBeobachter.DropDownWidth = 80
        Me.txtWeitereBeobachter.EingabeToolTip = ""
        Me.txtWeitereBeobachter.Einheit = "Label1"
        Me.txtWeitereBeobachter.EinheitWidth = 30
        Me.txtWeitereBeobachter.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWeitereBeobachter.FileDialog_FilterIndex = 1
        Me.txtWeitereBeobachter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWeitereBeobachter.FileDialog_ShowNewFolderButton = True
        Me.txtWeitereBeobachter.ForeColor = System.Drawing.Color.Coral
        Me.txtWeitereBeobachter.IsButtonEnabled = True
        Me.txtWeitereBeobachter.IsButtonVisible = False
        Me.txtWeitereBeobachter.IsCheckForDistinctValues = True
        Me.txtWeitereBeobachter.IsCheckForListItems = False
        Me.txtWeitereBeobachter.IsDisableEvents = False
        Me.txtWeitereBeobachter.IsEinheitVisible = False
        Me.txtWeitereBeobachter.IsLabelBold = False
        Me.txtWeitereBeobachter.IsLabelVisible = False
        Me.txtWeitereBeobachter.IsMultiLine = False
        Me.txtWeitereBeobachter.IsReadOnly = False
        Me.txtWeitereBeobachter.IsShowActiveBackColor = False
        Me.txtWeitereBeobachter.IsShowReadOnlyBackColor = True
        Me.txtWeitereBeobachter.IsSorted = False
        Me.txtWeitereBeobachter.IsUseAdjustWidthComboBox = True
        Me.txtWeitereBeobachter.Label = "Label1"
        Me.txtWeitereBeobachter.LabelWidth = 120
        Me.txtWeitereBeobachter.Location = New System.Drawing.Point(100, 96)
        Me.txtWeitereBeobachter.Margin = New System.Windows.Forms.Padding(0)
        Me.txtWeitereBeobachter.MaxLength = 32767
        Me.txtWeitereBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
        Me.txtWeitereBeobachter.OLEDBConnection = Nothing
        Me.txtWeitereBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWeitereBeobachter.SelectOnFocus = True
        Me.txtWeitereBeobachter.SelectSQL = ""
        Me.txtWeitereBeobachter.Size = New System.Drawing.Size(374, 21)
        Me.txtWeitereBeobachter.TabIndex = 4
        Me.txtWeitereBeobachter.TagExt = Nothing
        Me.txtWeitereBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWeitereBeobachter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWeitereBeobachter.TextBackColor = System.Drawing.Color.White
        Me.txtWeitereBeobachter.TextBorderColor = Nothing
        Me.txtWeitereBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtWeitereBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWeitereBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWeitereBeobachter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWeitereBeobachter.Value = ""
        Me.txtWeitereBeobachter.ValueMember = ""
        '
        'lblWeitereBeobachter
        '
        Me.lblWeitereBeobachter.Location = New System.Drawing.Point(3, 96)
        Me.lblWeitereBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblWeitereBeobachter.Name = "lblWeitereBeobachter"
        Me.lblWeitereBeobachter.Size = New System.Drawing.Size(87, 20)
        Me.lblWeitereBeobachter.TabIndex = 8
        Me.lblWeitereBeobachter.Values.Text = "Weitere Beob."
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleName = "Label1"
        Me.txtMonat.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMonat.AllowedChars = ""
        Me.txtMonat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMonat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMonat.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMonat.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMonat.ButtonImageUser = Nothing
        Me.txtMonat.ButtonTabStop = False
        Me.txtMonat.ButtonToolTip = ""
        Me.txtMonat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMonat.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMonat.ContextMenuInt = Nothing
        Me.txtMonat.DisplayMember = ""
        Me.txtMonat.DisplayText = ""
        Me.txtMonat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMonat.DropDownWidth = 80
        Me.txtMonat.EingabeToolTip = ""
        Me.txtMonat.Einheit = "Label1"
        Me.txtMonat.EinheitWidth = 30
        Me.txtMonat.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMonat.FileDialog_FilterIndex = 1
        Me.txtMonat.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMonat.FileDialog_ShowNewFolderButton = True
        Me.txtMonat.ForeColor = System.Drawing.Color.Coral
        Me.txtMonat.IsButtonEnabled = True
        Me.txtMonat.IsButtonVisible = False
        Me.txtMonat.IsCheckForDistinctValues = True
        Me.txtMonat.IsCheckForListItems = False
        Me.txtMonat.IsDisableEvents = False
        Me.txtMonat.IsEinheitVisible = False
        Me.txtMonat.IsLabelBold = False
        Me.txtMonat.IsLabelVisible = False
        Me.txtMonat.IsMultiLine = False
        Me.txtMonat.IsReadOnly = False
        Me.txtMonat.IsShowActiveBackColor = False
        Me.txtMonat.IsShowReadOnlyBackColor = True
        Me.txtMonat.IsSorted = True
        Me.txtMonat.IsUseAdjustWidthComboBox = True
        Me.txtMonat.Label = "Label1"
        Me.txtMonat.LabelWidth = 120
        Me.txtMonat.Location = New System.Drawing.Point(337, 0)
        Me.txtMonat.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMonat.MaxLength = 32767
        Me.txtMonat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.OLEDBConnection = Nothing
        Me.txtMonat.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMonat.SelectOnFocus = True
        Me.txtMonat.SelectSQL = ""
        Me.txtMonat.Size = New System.Drawing.Size(137, 21)
        Me.txtMonat.TabIndex = 1
        Me.txtMonat.TagExt = Nothing
        Me.txtMonat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMonat.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMonat.TextBackColor = System.Drawing.Color.White
        Me.txtMonat.TextBorderColor = Nothing
        Me.txtMonat.TextColor = System.Drawing.Color.Black
        Me.txtMonat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMonat.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMonat.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMonat.Value = ""
        Me.txtMonat.ValueMember = ""
        '
        'lblMonat
        '
        Me.lblMonat.Location = New System.Drawing.Point(249, 0)
        Me.lblMonat.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblMonat.Name = "lblMonat"
        Me.lblMonat.Size = New System.Drawing.Size(73, 20)
        Me.lblMonat.TabIndex = 0
        Me.lblMonat.Values.Text = "Monat/Jahr"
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
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(3, 0)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 7
        Me.lblDatum.Values.Text = "Datum"
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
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
        Me.txtHerkunft.Size = New System.Drawing.Size(137, 24)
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
        Me.txtHerkunft.Ticks = CType(0, Long)
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'txtQuelle
        '
        Me.txtQuelle.AccessibleName = "Quelle"
        Me.txtQuelle.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtQuelle.ButtonTabStop = False
        Me.txtQuelle.ButtonToolTip = "Quelle suchen..."
        Me.txtQuelle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpAllgemein.SetColumnSpan(Me.txtQuelle, 3)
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
        Me.txtQuelle.Size = New System.Drawing.Size(374, 24)
        Me.txtQuelle.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuelle.SortedColumn = ""
        Me.txtQuelle.TabIndex = 5
        Me.txtQuelle.TagExt = Nothing
        Me.txtQuelle.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQuelle.TextBackColor = System.Drawing.Color.White
        Me.txtQuelle.TextBorderColor = Nothing
        Me.txtQuelle.TextColor = System.Drawing.Color.Black
        Me.txtQuelle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQuelle.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQuelle.Ticks = CType(0, Long)
        Me.txtQuelle.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtQuelle.Value = ""
        Me.txtQuelle.ValueMember = ""
        Me.txtQuelle.VisibleColumns = CType(resources.GetObject("txtQuelle.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.WatermarkText = ""
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen..."
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpAllgemein.SetColumnSpan(Me.txtBeobachter, 3)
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
        Me.txtBeobachter.Size = New System.Drawing.Size(374, 24)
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
        Me.txtBeobachter.Ticks = CType(0, Long)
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
        Me.txtDatum.ButtonToolTip = ""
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
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(137, 21)
        Me.txtDatum.TabIndex = 0
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextBorderColor = Nothing
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'lblSynonymeNummer
        '
        Me.lblSynonymeNummer.Location = New System.Drawing.Point(3, 168)
        Me.lblSynonymeNummer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSynonymeNummer.Name = "lblSynonymeNummer"
        Me.lblSynonymeNummer.Size = New System.Drawing.Size(97, 20)
        Me.lblSynonymeNummer.TabIndex = 31
        Me.lblSynonymeNummer.Values.Text = "Synonyme/Nummer"
        '
        'txtSynonymeNummer
        '
        Me.txtSynonymeNummer.AccessibleName = "Label1"
        Me.txtSynonymeNummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSynonymeNummer.AllowedChars = ""
        Me.txtSynonymeNummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSynonymeNummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSynonymeNummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSynonymeNummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSynonymeNummer.ButtonImageUser = Nothing
        Me.txtSynonymeNummer.ButtonTabStop = False
        Me.txtSynonymeNummer.ButtonToolTip = ""
        Me.txtSynonymeNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSynonymeNummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpOrt.SetColumnSpan(Me.txtSynonymeNummer, 3)
        Me.txtSynonymeNummer.ContextMenuInt = Nothing
        Me.txtSynonymeNummer.DisplayMember = ""
        Me.txtSynonymeNummer.DisplayText = ""
        Me.txtSynonymeNummer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSynonymeNummer.DropDownWidth = 80
        Me.txtSynonymeNummer.EingabeToolTip = ""
        Me.txtSynonymeNummer.Einheit = "Label1"
        Me.txtSynonymeNummer.EinheitWidth = 30
        Me.txtSynonymeNummer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSynonymeNummer.FileDialog_FilterIndex = 1
        Me.txtSynonymeNummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSynonymeNummer.FileDialog_ShowNewFolderButton = True
        Me.txtSynonymeNummer.ForeColor = System.Drawing.Color.Coral
        Me.txtSynonymeNummer.IsButtonEnabled = True
        Me.txtSynonymeNummer.IsButtonVisible = False
        Me.txtSynonymeNummer.IsCheckForDistinctValues = True
        Me.txtSynonymeNummer.IsCheckForListItems = False
        Me.txtSynonymeNummer.IsDisableEvents = False
        Me.txtSynonymeNummer.IsEinheitVisible = False
        Me.txtSynonymeNummer.IsLabelBold = False
        Me.txtSynonymeNummer.IsLabelVisible = False
        Me.txtSynonymeNummer.IsMultiLine = False
        Me.txtSynonymeNummer.IsReadOnly = True
        Me.txtSynonymeNummer.IsShowActiveBackColor = False
        Me.txtSynonymeNummer.IsShowReadOnlyBackColor = True
        Me.txtSynonymeNummer.IsSorted = True
        Me.txtSynonymeNummer.IsUseAdjustWidthComboBox = True
        Me.txtSynonymeNummer.Label = "Label1"
        Me.txtSynonymeNummer.LabelWidth = 120
        Me.txtSynonymeNummer.Location = New System.Drawing.Point(100, 168)
        Me.txtSynonymeNummer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSynonymeNummer.MaxLength = 32767
        Me.txtSynonymeNummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSynonymeNummer.Name = "txtSynonymeNummer"
        Me.txtSynonymeNummer.OLEDBConnection = Nothing
        Me.txtSynonymeNummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSynonymeNummer.SelectOnFocus = True
        Me.txtSynonymeNummer.SelectSQL = ""
        Me.txtSynonymeNummer.Size = New System.Drawing.Size(375, 21)
        Me.txtSynonymeNummer.TabIndex = 32
        Me.txtSynonymeNummer.TabStop = False
        Me.txtSynonymeNummer.TagExt = Nothing
        Me.txtSynonymeNummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSynonymeNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSynonymeNummer.TextBackColor = System.Drawing.Color.White
        Me.txtSynonymeNummer.TextBorderColor = Nothing
        Me.txtSynonymeNummer.TextColor = System.Drawing.Color.Black
        Me.txtSynonymeNummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSynonymeNummer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSynonymeNummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSynonymeNummer.Value = ""
        Me.txtSynonymeNummer.ValueMember = ""
        '
        'Gruppenbeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel)
        Me.Name = "Gruppenbeobachtung"
        Me.Size = New System.Drawing.Size(1011, 615)
        Me.Panel.ResumeLayout(False)
        Me.tlpContainer.ResumeLayout(False)
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.HeaderBeobachtungen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBeobachtungen.Panel.ResumeLayout(False)
        CType(Me.HeaderBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBeobachtungen.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpTop.ResumeLayout(False)
        CType(Me.HeaderOrt.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrt.Panel.ResumeLayout(False)
        CType(Me.HeaderOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrt.ResumeLayout(False)
        Me.tlpOrt.ResumeLayout(False)
        Me.tlpOrt.PerformLayout()
        CType(Me.HeaderAllgemein.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderAllgemein.Panel.ResumeLayout(False)
        CType(Me.HeaderAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderAllgemein.ResumeLayout(False)
        Me.tlpAllgemein.ResumeLayout(False)
        Me.tlpAllgemein.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
