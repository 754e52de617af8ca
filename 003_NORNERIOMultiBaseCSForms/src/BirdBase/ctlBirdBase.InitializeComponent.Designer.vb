Namespace BirdBase
Partial Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBirdBase))
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitterDaten = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitterEingabeLeft = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelDataDatenBottomLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Alias = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup4 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControlAlias = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelDataMiddleLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Ortsdaten = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEditOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtOrt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtToleranz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKoordinaten = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRichtungskorrektur = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataTopLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Allgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdShowInMapBeringung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowInMapFlugstrecke = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdMenuAllgemein = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGenauigkeitDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBeringer = New NORNERIO.Standard.Controls.Eingabe()
        Me.SplitterEingabeRight = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelDataDatenBottomMiddle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Verweise = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdRemoveDuplicateVerweise = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControlVerweise = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelDataMiddleMiddle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Statusangaben = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBStatus1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBStatus4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBStatus2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBStatus3 = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataTopMiddle = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Art = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdMenuArt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtGeschlecht = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWirtsvogel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAlter = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataDatenBottomRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Bemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataMiddleRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Sonderkennzeichen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup6 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtSonderkennzeichen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSonderkennzeichenInhalt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSonderkennzeichenArt = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataTopRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup7 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtMuskel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFett = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGewicht = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTeilfederlaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFluegellaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelDataWiederfunde = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupWiederfunde = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdAddWiederfund = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdReloadList = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.CtlBirdBaseDetails = New NORNERIO.MultiBaseCS.Forms.BirdBase.ctlBirdBaseDetails()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageListDruckIcons = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.SplitterDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterDaten.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterDaten.Panel1.SuspendLayout()
        CType(Me.SplitterDaten.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterDaten.Panel2.SuspendLayout()
        Me.SplitterDaten.SuspendLayout()
        CType(Me.SplitterEingabeLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterEingabeLeft.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterEingabeLeft.Panel1.SuspendLayout()
        CType(Me.SplitterEingabeLeft.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterEingabeLeft.Panel2.SuspendLayout()
        Me.SplitterEingabeLeft.SuspendLayout()
        CType(Me.PanelDataDatenBottomLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataDatenBottomLeft.SuspendLayout()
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
        CType(Me.SplitterEingabeRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterEingabeRight.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterEingabeRight.Panel1.SuspendLayout()
        CType(Me.SplitterEingabeRight.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterEingabeRight.Panel2.SuspendLayout()
        Me.SplitterEingabeRight.SuspendLayout()
        CType(Me.PanelDataDatenBottomMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataDatenBottomMiddle.SuspendLayout()
        CType(Me.Header_Verweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Verweise.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Verweise.Panel.SuspendLayout()
        Me.Header_Verweise.SuspendLayout()
        CType(Me.GridGroupingControlVerweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelDataMiddleMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataMiddleMiddle.SuspendLayout()
        CType(Me.Header_Statusangaben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Statusangaben.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Statusangaben.Panel.SuspendLayout()
        Me.Header_Statusangaben.SuspendLayout()
        CType(Me.PanelDataTopMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataTopMiddle.SuspendLayout()
        CType(Me.Header_Art, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Art.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Art.Panel.SuspendLayout()
        Me.Header_Art.SuspendLayout()
        CType(Me.PanelDataDatenBottomRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataDatenBottomRight.SuspendLayout()
        CType(Me.Header_Bemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Bemerkungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Bemerkungen.Panel.SuspendLayout()
        Me.Header_Bemerkungen.SuspendLayout()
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
        CType(Me.PanelDataWiederfunde, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataWiederfunde.SuspendLayout()
        CType(Me.HeaderGroupWiederfunde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupWiederfunde.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupWiederfunde.Panel.SuspendLayout()
        Me.HeaderGroupWiederfunde.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.SplitterMain.Panel1.Controls.Add(Me.SplitterDaten)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.CtlBirdBaseDetails)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Panel2MinSize = 250
        Me.SplitterMain.Size = New System.Drawing.Size(1098, 702)
        Me.SplitterMain.SplitterDistance = 778
        Me.SplitterMain.TabIndex = 0
        '
        'SplitterDaten
        '
        Me.SplitterDaten.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterDaten.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterDaten.Location = New System.Drawing.Point(0, 0)
        Me.SplitterDaten.Name = "SplitterDaten"
        Me.SplitterDaten.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterDaten.Panel1
        '
        Me.SplitterDaten.Panel1.Controls.Add(Me.SplitterEingabeLeft)
        Me.SplitterDaten.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'SplitterDaten.Panel2
        '
        Me.SplitterDaten.Panel2.Controls.Add(Me.PanelDataWiederfunde)
        Me.SplitterDaten.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterDaten.Panel2MinSize = 150
        Me.SplitterDaten.Size = New System.Drawing.Size(778, 702)
        Me.SplitterDaten.SplitterDistance = 453
        Me.SplitterDaten.TabIndex = 7
        '
        'SplitterEingabeLeft
        '
        Me.SplitterEingabeLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterEingabeLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterEingabeLeft.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterEingabeLeft.Location = New System.Drawing.Point(0, 0)
        Me.SplitterEingabeLeft.Name = "SplitterEingabeLeft"
        '
        'SplitterEingabeLeft.Panel1
        '
        Me.SplitterEingabeLeft.Panel1.Controls.Add(Me.PanelDataDatenBottomLeft)
        Me.SplitterEingabeLeft.Panel1.Controls.Add(Me.PanelDataMiddleLeft)
        Me.SplitterEingabeLeft.Panel1.Controls.Add(Me.PanelDataTopLeft)
        Me.SplitterEingabeLeft.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterEingabeLeft.Panel1MinSize = 100
        '
        'SplitterEingabeLeft.Panel2
        '
        Me.SplitterEingabeLeft.Panel2.Controls.Add(Me.SplitterEingabeRight)
        Me.SplitterEingabeLeft.Panel2MinSize = 200
        Me.SplitterEingabeLeft.Size = New System.Drawing.Size(778, 453)
        Me.SplitterEingabeLeft.SplitterDistance = 259
        Me.SplitterEingabeLeft.TabIndex = 4
        '
        'PanelDataDatenBottomLeft
        '
        Me.PanelDataDatenBottomLeft.Controls.Add(Me.Header_Alias)
        Me.PanelDataDatenBottomLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataDatenBottomLeft.Location = New System.Drawing.Point(0, 315)
        Me.PanelDataDatenBottomLeft.Name = "PanelDataDatenBottomLeft"
        Me.PanelDataDatenBottomLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataDatenBottomLeft.Size = New System.Drawing.Size(259, 138)
        Me.PanelDataDatenBottomLeft.TabIndex = 13
        '
        'Header_Alias
        '
        Me.Header_Alias.AllowButtonSpecToolTips = True
        Me.Header_Alias.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup4})
        Me.Header_Alias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Alias.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Alias.HeaderVisibleSecondary = False
        Me.Header_Alias.Location = New System.Drawing.Point(0, 0)
        Me.Header_Alias.Name = "Header_Alias"
        '
        'Header_Alias.Panel
        '
        Me.Header_Alias.Panel.Controls.Add(Me.GridGroupingControlAlias)
        Me.Header_Alias.Size = New System.Drawing.Size(259, 138)
        Me.Header_Alias.TabIndex = 0
        Me.Header_Alias.ValuesPrimary.Heading = "Alle Um- & Zusatzberingungen"
        Me.Header_Alias.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup4
        '
        Me.ButtonSpecHeaderGroup4.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup4.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup4.UniqueName = "E43DD339875143EB71AEDA3E49CA1E4A"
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
        ' set aside: GridGroupingEx.eFilterBarModus has no ModeSyncfusion: Me.GridGroupingControlAlias.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.ModeSyncfusion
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
        ' set aside: GridGroupingEx.eListItemFont has no Font9: Me.GridGroupingControlAlias.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.Font9
        ' set aside: GridGroupingEx.eListItemSize has no Size3: Me.GridGroupingControlAlias.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Size3
        Me.GridGroupingControlAlias.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControlAlias.MaxRowsFilterBar = 50000
        Me.GridGroupingControlAlias.MultiSelect = True
        Me.GridGroupingControlAlias.Name = "GridGroupingControlAlias"
        Me.GridGroupingControlAlias.RegistryName = ""
        Me.GridGroupingControlAlias.RegistryType = ""
        Me.GridGroupingControlAlias.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlAlias.SelectionTextColor = System.Drawing.Color.Black
        ' set aside: GridShowCurrentCellBorder has no HideFlashTransient: Me.GridGroupingControlAlias.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.HideFlashTransient
        Me.GridGroupingControlAlias.Size = New System.Drawing.Size(257, 111)
        Me.GridGroupingControlAlias.StandardColumns = CType(resources.GetObject("GridGroupingControlAlias.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlAlias.TabIndex = 7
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
        Me.PanelDataMiddleLeft.Location = New System.Drawing.Point(0, 158)
        Me.PanelDataMiddleLeft.Name = "PanelDataMiddleLeft"
        Me.PanelDataMiddleLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataMiddleLeft.Size = New System.Drawing.Size(259, 157)
        Me.PanelDataMiddleLeft.TabIndex = 2
        Me.PanelDataMiddleLeft.TabStop = True
        '
        'Header_Ortsdaten
        '
        Me.Header_Ortsdaten.AllowButtonSpecToolTips = True
        Me.Header_Ortsdaten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEditOrt})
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
        Me.Header_Ortsdaten.Size = New System.Drawing.Size(259, 157)
        Me.Header_Ortsdaten.TabIndex = 0
        Me.Header_Ortsdaten.ValuesPrimary.Heading = "Ortsdaten"
        Me.Header_Ortsdaten.ValuesPrimary.Image = Nothing
        '
        'cmdEditOrt
        '
        Me.cmdEditOrt.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdEditOrt.ToolTipTitle = "Ort bearbeiten..."
        Me.cmdEditOrt.UniqueName = "3C2C676EEDEB43322C8AA1019A018F66"
        '
        'txtOrt
        '
        Me.txtOrt.AccessibleName = "Beringungsort"
        Me.txtOrt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtOrt.AllowedChars = ""
        Me.txtOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrt.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtOrt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtOrt.ButtonImageUser = Nothing
        Me.txtOrt.ButtonTabStop = False
        Me.txtOrt.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtOrt.IsButtonVisible = False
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
        Me.txtOrt.Label = "Beringungsort"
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
        Me.txtOrt.Size = New System.Drawing.Size(235, 21)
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
        Me.txtToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtToleranz.AllowedChars = ""
        Me.txtToleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToleranz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtToleranz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtToleranz.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtToleranz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtToleranz.ButtonImageUser = Nothing
        Me.txtToleranz.ButtonTabStop = False
        Me.txtToleranz.ButtonToolTip = ""
        Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtToleranz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtToleranz.ContextMenuInt = Nothing
        Me.txtToleranz.DisplayMember = ""
        Me.txtToleranz.DisplayText = ""
        Me.txtToleranz.DropDownWidth = 80
        Me.txtToleranz.EingabeToolTip = ""
        Me.txtToleranz.Einheit = "Label1"
        Me.txtToleranz.EinheitWidth = 30
        Me.txtToleranz.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtToleranz.FileDialog_FilterIndex = 1
        Me.txtToleranz.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtToleranz.FileDialog_ShowNewFolderButton = True
        Me.txtToleranz.ForeColor = System.Drawing.Color.Coral
        Me.txtToleranz.IsButtonEnabled = True
        Me.txtToleranz.IsButtonVisible = False
        Me.txtToleranz.IsCheckForDistinctValues = True
        Me.txtToleranz.IsCheckForListItems = False
        Me.txtToleranz.IsDisableEvents = False
        Me.txtToleranz.IsEinheitVisible = False
        Me.txtToleranz.IsLabelBold = False
        Me.txtToleranz.IsLabelVisible = True
        Me.txtToleranz.IsMultiLine = False
        Me.txtToleranz.IsReadOnly = True
        Me.txtToleranz.IsShowActiveBackColor = False
        Me.txtToleranz.IsShowReadOnlyBackColor = True
        Me.txtToleranz.IsSorted = True
        Me.txtToleranz.IsUseAdjustWidthComboBox = True
        Me.txtToleranz.Label = "Toleranz"
        Me.txtToleranz.LabelWidth = 130
        Me.txtToleranz.Location = New System.Drawing.Point(11, 103)
        Me.txtToleranz.Margin = New System.Windows.Forms.Padding(1)
        Me.txtToleranz.MaxLength = 32767
        Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.OLEDBConnection = Nothing
        Me.txtToleranz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtToleranz.SelectOnFocus = True
        Me.txtToleranz.SelectSQL = ""
        Me.txtToleranz.Size = New System.Drawing.Size(235, 21)
        Me.txtToleranz.TabIndex = 4
        Me.txtToleranz.TagExt = Nothing
        Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtToleranz.TextBackColor = System.Drawing.Color.White
        Me.txtToleranz.TextBorderColor = Nothing
        Me.txtToleranz.TextColor = System.Drawing.Color.Black
        Me.txtToleranz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtToleranz.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtToleranz.Value = ""
        Me.txtToleranz.ValueMember = ""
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
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtOrtsbezeichnung.ButtonImageUser = Nothing
        Me.txtOrtsbezeichnung.ButtonTabStop = False
        Me.txtOrtsbezeichnung.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(235, 21)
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
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtKoordinaten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtKoordinaten.ButtonImageUser = Nothing
        Me.txtKoordinaten.ButtonTabStop = False
        Me.txtKoordinaten.ButtonToolTip = "Abweichende Koordinate erfassen"
        Me.txtKoordinaten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKoordinaten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtKoordinaten.Size = New System.Drawing.Size(235, 21)
        Me.txtKoordinaten.TabIndex = 2
        Me.txtKoordinaten.TabStop = False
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
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtRichtungskorrektur.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtRichtungskorrektur.ButtonImageUser = Nothing
        Me.txtRichtungskorrektur.ButtonTabStop = False
        Me.txtRichtungskorrektur.ButtonToolTip = "Richtungskorrektur erfassen"
        Me.txtRichtungskorrektur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRichtungskorrektur.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtRichtungskorrektur.Size = New System.Drawing.Size(235, 21)
        Me.txtRichtungskorrektur.TabIndex = 3
        Me.txtRichtungskorrektur.TabStop = False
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
        Me.PanelDataTopLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataTopLeft.Size = New System.Drawing.Size(259, 158)
        Me.PanelDataTopLeft.TabIndex = 1
        Me.PanelDataTopLeft.TabStop = True
        '
        'Header_Allgemein
        '
        Me.Header_Allgemein.AllowButtonSpecToolTips = True
        Me.Header_Allgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdShowInMapBeringung, Me.cmdShowInMapFlugstrecke, Me.cmdMenuAllgemein})
        Me.Header_Allgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Allgemein.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Allgemein.HeaderVisibleSecondary = False
        Me.Header_Allgemein.Location = New System.Drawing.Point(0, 0)
        Me.Header_Allgemein.Name = "Header_Allgemein"
        '
        'Header_Allgemein.Panel
        '
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtDatum)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtHerkunft)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtRingnummer)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtGenauigkeitDatum)
        Me.Header_Allgemein.Panel.Controls.Add(Me.txtBeringer)
        Me.Header_Allgemein.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Allgemein.Size = New System.Drawing.Size(259, 158)
        Me.Header_Allgemein.TabIndex = 0
        Me.Header_Allgemein.ValuesPrimary.Heading = "Beringungsdaten"
        Me.Header_Allgemein.ValuesPrimary.Image = Nothing
        '
        'cmdShowInMapBeringung
        '
        Me.cmdShowInMapBeringung.ToolTipTitle = "Beringungsort in Karte anzeigen"
        Me.cmdShowInMapBeringung.UniqueName = "807409927D6A4702FC8653E8C1A213D7"
        '
        'cmdShowInMapFlugstrecke
        '
        Me.cmdShowInMapFlugstrecke.ToolTipTitle = "Flugstrecke in Karte anzeigen"
        Me.cmdShowInMapFlugstrecke.UniqueName = "ECCA57E03FBA4A4A7397C444CBDA6252"
        '
        'cmdMenuAllgemein
        '
        Me.cmdMenuAllgemein.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdMenuAllgemein.UniqueName = "FE17FAE1DB00444D579D4580727BC257"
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
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtDatum.ButtonImageUser = Nothing
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = ""
        Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtDatum.IsButtonVisible = False
        Me.txtDatum.IsCheckForDistinctValues = True
        Me.txtDatum.IsCheckForListItems = False
        Me.txtDatum.IsDisableEvents = False
        Me.txtDatum.IsEinheitVisible = False
        Me.txtDatum.IsLabelBold = False
        Me.txtDatum.IsLabelVisible = True
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = True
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
        Me.txtDatum.Size = New System.Drawing.Size(235, 21)
        Me.txtDatum.TabIndex = 2
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextBorderColor = Nothing
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.DatumUhrzeit
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Programm / Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtHerkunft.AllowedChars = ""
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHerkunft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHerkunft.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtHerkunft.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtHerkunft.ButtonImageUser = Nothing
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = ""
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtHerkunft.ContextMenuInt = Nothing
        Me.txtHerkunft.DisplayMember = ""
        Me.txtHerkunft.DisplayText = ""
        Me.txtHerkunft.DropDownWidth = 80
        Me.txtHerkunft.EingabeToolTip = ""
        Me.txtHerkunft.Einheit = "Label1"
        Me.txtHerkunft.EinheitWidth = 30
        Me.txtHerkunft.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtHerkunft.FileDialog_FilterIndex = 1
        Me.txtHerkunft.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtHerkunft.FileDialog_ShowNewFolderButton = True
        Me.txtHerkunft.ForeColor = System.Drawing.Color.Coral
        Me.txtHerkunft.IsButtonEnabled = True
        Me.txtHerkunft.IsButtonVisible = False
        Me.txtHerkunft.IsCheckForDistinctValues = True
        Me.txtHerkunft.IsCheckForListItems = False
        Me.txtHerkunft.IsDisableEvents = False
        Me.txtHerkunft.IsEinheitVisible = False
        Me.txtHerkunft.IsLabelBold = False
        Me.txtHerkunft.IsLabelVisible = True
        Me.txtHerkunft.IsMultiLine = False
        Me.txtHerkunft.IsReadOnly = True
        Me.txtHerkunft.IsShowActiveBackColor = False
        Me.txtHerkunft.IsShowReadOnlyBackColor = True
        Me.txtHerkunft.IsSorted = True
        Me.txtHerkunft.IsUseAdjustWidthComboBox = True
        Me.txtHerkunft.Label = "Programm / Herkunft"
        Me.txtHerkunft.LabelWidth = 130
        Me.txtHerkunft.Location = New System.Drawing.Point(11, 103)
        Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(1)
        Me.txtHerkunft.MaxLength = 32767
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OLEDBConnection = Nothing
        Me.txtHerkunft.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.SelectSQL = ""
        Me.txtHerkunft.Size = New System.Drawing.Size(235, 21)
        Me.txtHerkunft.TabIndex = 4
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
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
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtRingnummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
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
        Me.txtRingnummer.Size = New System.Drawing.Size(235, 21)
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
        Me.txtGenauigkeitDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGenauigkeitDatum.AllowedChars = ""
        Me.txtGenauigkeitDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenauigkeitDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGenauigkeitDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGenauigkeitDatum.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtGenauigkeitDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtGenauigkeitDatum.ButtonImageUser = Nothing
        Me.txtGenauigkeitDatum.ButtonTabStop = False
        Me.txtGenauigkeitDatum.ButtonToolTip = ""
        Me.txtGenauigkeitDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGenauigkeitDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGenauigkeitDatum.ContextMenuInt = Nothing
        Me.txtGenauigkeitDatum.DisplayMember = ""
        Me.txtGenauigkeitDatum.DisplayText = ""
        Me.txtGenauigkeitDatum.DropDownWidth = 80
        Me.txtGenauigkeitDatum.EingabeToolTip = ""
        Me.txtGenauigkeitDatum.Einheit = "Label1"
        Me.txtGenauigkeitDatum.EinheitWidth = 30
        Me.txtGenauigkeitDatum.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGenauigkeitDatum.FileDialog_FilterIndex = 1
        Me.txtGenauigkeitDatum.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGenauigkeitDatum.FileDialog_ShowNewFolderButton = True
        Me.txtGenauigkeitDatum.ForeColor = System.Drawing.Color.Coral
        Me.txtGenauigkeitDatum.IsButtonEnabled = True
        Me.txtGenauigkeitDatum.IsButtonVisible = False
        Me.txtGenauigkeitDatum.IsCheckForDistinctValues = True
        Me.txtGenauigkeitDatum.IsCheckForListItems = False
        Me.txtGenauigkeitDatum.IsDisableEvents = False
        Me.txtGenauigkeitDatum.IsEinheitVisible = False
        Me.txtGenauigkeitDatum.IsLabelBold = False
        Me.txtGenauigkeitDatum.IsLabelVisible = True
        Me.txtGenauigkeitDatum.IsMultiLine = False
        Me.txtGenauigkeitDatum.IsReadOnly = True
        Me.txtGenauigkeitDatum.IsShowActiveBackColor = False
        Me.txtGenauigkeitDatum.IsShowReadOnlyBackColor = True
        Me.txtGenauigkeitDatum.IsSorted = True
        Me.txtGenauigkeitDatum.IsUseAdjustWidthComboBox = True
        Me.txtGenauigkeitDatum.Label = "Datumsgenauigkeit"
        Me.txtGenauigkeitDatum.LabelWidth = 130
        Me.txtGenauigkeitDatum.Location = New System.Drawing.Point(11, 80)
        Me.txtGenauigkeitDatum.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGenauigkeitDatum.MaxLength = 32767
        Me.txtGenauigkeitDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenauigkeitDatum.Name = "txtGenauigkeitDatum"
        Me.txtGenauigkeitDatum.OLEDBConnection = Nothing
        Me.txtGenauigkeitDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGenauigkeitDatum.SelectOnFocus = True
        Me.txtGenauigkeitDatum.SelectSQL = ""
        Me.txtGenauigkeitDatum.Size = New System.Drawing.Size(235, 21)
        Me.txtGenauigkeitDatum.TabIndex = 3
        Me.txtGenauigkeitDatum.TagExt = Nothing
        Me.txtGenauigkeitDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGenauigkeitDatum.TextBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitDatum.TextBorderColor = Nothing
        Me.txtGenauigkeitDatum.TextColor = System.Drawing.Color.Black
        Me.txtGenauigkeitDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGenauigkeitDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGenauigkeitDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGenauigkeitDatum.Value = ""
        Me.txtGenauigkeitDatum.ValueMember = ""
        '
        'txtBeringer
        '
        Me.txtBeringer.AccessibleName = "Beringer"
        Me.txtBeringer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBeringer.AllowedChars = ""
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeringer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeringer.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtBeringer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtBeringer.ButtonImageUser = Nothing
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = ""
        Me.txtBeringer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBeringer.ContextMenuInt = Nothing
        Me.txtBeringer.DisplayMember = ""
        Me.txtBeringer.DisplayText = ""
        Me.txtBeringer.DropDownWidth = 80
        Me.txtBeringer.EingabeToolTip = ""
        Me.txtBeringer.Einheit = "Label1"
        Me.txtBeringer.EinheitWidth = 30
        Me.txtBeringer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBeringer.FileDialog_FilterIndex = 1
        Me.txtBeringer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBeringer.FileDialog_ShowNewFolderButton = True
        Me.txtBeringer.ForeColor = System.Drawing.Color.Coral
        Me.txtBeringer.IsButtonEnabled = True
        Me.txtBeringer.IsButtonVisible = False
        Me.txtBeringer.IsCheckForDistinctValues = True
        Me.txtBeringer.IsCheckForListItems = False
        Me.txtBeringer.IsDisableEvents = False
        Me.txtBeringer.IsEinheitVisible = False
        Me.txtBeringer.IsLabelBold = False
        Me.txtBeringer.IsLabelVisible = True
        Me.txtBeringer.IsMultiLine = False
        Me.txtBeringer.IsReadOnly = True
        Me.txtBeringer.IsShowActiveBackColor = False
        Me.txtBeringer.IsShowReadOnlyBackColor = True
        Me.txtBeringer.IsSorted = True
        Me.txtBeringer.IsUseAdjustWidthComboBox = True
        Me.txtBeringer.Label = "Beringer"
        Me.txtBeringer.LabelWidth = 130
        Me.txtBeringer.Location = New System.Drawing.Point(11, 34)
        Me.txtBeringer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBeringer.MaxLength = 32767
        Me.txtBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.OLEDBConnection = Nothing
        Me.txtBeringer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.SelectSQL = ""
        Me.txtBeringer.Size = New System.Drawing.Size(235, 21)
        Me.txtBeringer.TabIndex = 1
        Me.txtBeringer.TagExt = Nothing
        Me.txtBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeringer.TextBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBorderColor = Nothing
        Me.txtBeringer.TextColor = System.Drawing.Color.Black
        Me.txtBeringer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeringer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeringer.Value = ""
        Me.txtBeringer.ValueMember = ""
        '
        'SplitterEingabeRight
        '
        Me.SplitterEingabeRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterEingabeRight.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterEingabeRight.Location = New System.Drawing.Point(0, 0)
        Me.SplitterEingabeRight.Name = "SplitterEingabeRight"
        '
        'SplitterEingabeRight.Panel1
        '
        Me.SplitterEingabeRight.Panel1.Controls.Add(Me.PanelDataDatenBottomMiddle)
        Me.SplitterEingabeRight.Panel1.Controls.Add(Me.PanelDataMiddleMiddle)
        Me.SplitterEingabeRight.Panel1.Controls.Add(Me.PanelDataTopMiddle)
        Me.SplitterEingabeRight.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterEingabeRight.Panel1MinSize = 100
        '
        'SplitterEingabeRight.Panel2
        '
        Me.SplitterEingabeRight.Panel2.Controls.Add(Me.PanelDataDatenBottomRight)
        Me.SplitterEingabeRight.Panel2.Controls.Add(Me.PanelDataMiddleRight)
        Me.SplitterEingabeRight.Panel2.Controls.Add(Me.PanelDataTopRight)
        Me.SplitterEingabeRight.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterEingabeRight.Panel2MinSize = 100
        Me.SplitterEingabeRight.Size = New System.Drawing.Size(514, 453)
        Me.SplitterEingabeRight.SplitterDistance = 170
        Me.SplitterEingabeRight.TabIndex = 5
        '
        'PanelDataDatenBottomMiddle
        '
        Me.PanelDataDatenBottomMiddle.Controls.Add(Me.Header_Verweise)
        Me.PanelDataDatenBottomMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataDatenBottomMiddle.Location = New System.Drawing.Point(0, 315)
        Me.PanelDataDatenBottomMiddle.Name = "PanelDataDatenBottomMiddle"
        Me.PanelDataDatenBottomMiddle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataDatenBottomMiddle.Size = New System.Drawing.Size(170, 138)
        Me.PanelDataDatenBottomMiddle.TabIndex = 14
        '
        'Header_Verweise
        '
        Me.Header_Verweise.AllowButtonSpecToolTips = True
        Me.Header_Verweise.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdRemoveDuplicateVerweise})
        Me.Header_Verweise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Verweise.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Verweise.HeaderVisibleSecondary = False
        Me.Header_Verweise.Location = New System.Drawing.Point(0, 0)
        Me.Header_Verweise.Name = "Header_Verweise"
        '
        'Header_Verweise.Panel
        '
        Me.Header_Verweise.Panel.Controls.Add(Me.GridGroupingControlVerweise)
        Me.Header_Verweise.Size = New System.Drawing.Size(170, 138)
        Me.Header_Verweise.TabIndex = 0
        Me.Header_Verweise.ValuesPrimary.Heading = "Alle Nestverweise"
        Me.Header_Verweise.ValuesPrimary.Image = Nothing
        '
        'cmdRemoveDuplicateVerweise
        '
        Me.cmdRemoveDuplicateVerweise.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdRemoveDuplicateVerweise.ToolTipTitle = "Doppelte Nestverweise nicht anzeigen"
        Me.cmdRemoveDuplicateVerweise.UniqueName = "C153768578CE4B4E5B81F38C0D6046A3"
        '
        'GridGroupingControlVerweise
        '
        Me.GridGroupingControlVerweise.AllColumns = CType(resources.GetObject("GridGroupingControlVerweise.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlVerweise.AllowDropDBFFiles = False
        Me.GridGroupingControlVerweise.AllowUserEditColumnPositions = True
        Me.GridGroupingControlVerweise.AllowUserResizeColumns = True
        Me.GridGroupingControlVerweise.AllowUserResizeRows = False
        Me.GridGroupingControlVerweise.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControlVerweise.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlVerweise.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControlVerweise.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControlVerweise.AppTitle = ""
        Me.GridGroupingControlVerweise.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControlVerweise.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControlVerweise.ColumnCaptions = CType(resources.GetObject("GridGroupingControlVerweise.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControlVerweise.ColumnMinWidth = 100
        Me.GridGroupingControlVerweise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControlVerweise.ExcludeColumns = CType(resources.GetObject("GridGroupingControlVerweise.ExcludeColumns"), System.Collections.Generic.List(Of String))
        ' set aside: GridGroupingEx.eFilterBarModus has no ModeSyncfusion: Me.GridGroupingControlVerweise.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.ModeSyncfusion
        Me.GridGroupingControlVerweise.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControlVerweise.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControlVerweise.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControlVerweise.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControlVerweise.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControlVerweise.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControlVerweise.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControlVerweise.IsCanEditCell = False
        Me.GridGroupingControlVerweise.IsReadOnly = False
        Me.GridGroupingControlVerweise.IsSetColumnsCaptions = True
        Me.GridGroupingControlVerweise.IsSetColumnsPosition = True
        Me.GridGroupingControlVerweise.IsSetColumnsWidth = True
        Me.GridGroupingControlVerweise.IsSetVisibleColumns = True
        Me.GridGroupingControlVerweise.IsShowFilterBar = False
        Me.GridGroupingControlVerweise.IsToolTipVisible = True
        Me.GridGroupingControlVerweise.IsUseAlternatingRowColor = True
        Me.GridGroupingControlVerweise.IsUseAutoColumnWidths = False
        Me.GridGroupingControlVerweise.IsUseGridLines = False
        Me.GridGroupingControlVerweise.IsUseInternColumnRemove = False
        Me.GridGroupingControlVerweise.IsUseInternColumnSelection = False
        ' set aside: GridGroupingEx.eListItemFont has no Font9: Me.GridGroupingControlVerweise.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.Font9
        ' set aside: GridGroupingEx.eListItemSize has no Size3: Me.GridGroupingControlVerweise.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Size3
        Me.GridGroupingControlVerweise.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControlVerweise.MaxRowsFilterBar = 50000
        Me.GridGroupingControlVerweise.MultiSelect = True
        Me.GridGroupingControlVerweise.Name = "GridGroupingControlVerweise"
        Me.GridGroupingControlVerweise.RegistryName = ""
        Me.GridGroupingControlVerweise.RegistryType = ""
        Me.GridGroupingControlVerweise.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlVerweise.SelectionTextColor = System.Drawing.Color.Black
        ' set aside: GridShowCurrentCellBorder has no HideFlashTransient: Me.GridGroupingControlVerweise.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.HideFlashTransient
        Me.GridGroupingControlVerweise.Size = New System.Drawing.Size(168, 111)
        Me.GridGroupingControlVerweise.StandardColumns = CType(resources.GetObject("GridGroupingControlVerweise.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlVerweise.TabIndex = 7
        Me.GridGroupingControlVerweise.Text = "GridGroupingEx1"
        Me.GridGroupingControlVerweise.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControlVerweise.TopRowIndex = 2
        Me.GridGroupingControlVerweise.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControlVerweise.VersionInfo = "1.0.5.968"
        Me.GridGroupingControlVerweise.WantTabKey = False
        '
        'PanelDataMiddleMiddle
        '
        Me.PanelDataMiddleMiddle.Controls.Add(Me.Header_Statusangaben)
        Me.PanelDataMiddleMiddle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataMiddleMiddle.Location = New System.Drawing.Point(0, 158)
        Me.PanelDataMiddleMiddle.Name = "PanelDataMiddleMiddle"
        Me.PanelDataMiddleMiddle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataMiddleMiddle.Size = New System.Drawing.Size(170, 157)
        Me.PanelDataMiddleMiddle.TabIndex = 4
        Me.PanelDataMiddleMiddle.TabStop = True
        '
        'Header_Statusangaben
        '
        Me.Header_Statusangaben.AllowButtonSpecToolTips = True
        Me.Header_Statusangaben.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.Header_Statusangaben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Statusangaben.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Statusangaben.HeaderVisibleSecondary = False
        Me.Header_Statusangaben.Location = New System.Drawing.Point(0, 0)
        Me.Header_Statusangaben.Name = "Header_Statusangaben"
        '
        'Header_Statusangaben.Panel
        '
        Me.Header_Statusangaben.Panel.Controls.Add(Me.txtQualitaet)
        Me.Header_Statusangaben.Panel.Controls.Add(Me.txtBStatus1)
        Me.Header_Statusangaben.Panel.Controls.Add(Me.txtBStatus4)
        Me.Header_Statusangaben.Panel.Controls.Add(Me.txtBStatus2)
        Me.Header_Statusangaben.Panel.Controls.Add(Me.txtBStatus3)
        Me.Header_Statusangaben.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Statusangaben.Size = New System.Drawing.Size(170, 157)
        Me.Header_Statusangaben.TabIndex = 0
        Me.Header_Statusangaben.ValuesPrimary.Heading = "Statusangaben"
        Me.Header_Statusangaben.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup1.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup1.UniqueName = "C2FC29DCF12A48385D94CB3D005829C3"
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtQualitaet.AllowedChars = ""
        Me.txtQualitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtQualitaet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtQualitaet.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtQualitaet.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtQualitaet.ButtonImageUser = Nothing
        Me.txtQualitaet.ButtonTabStop = False
        Me.txtQualitaet.ButtonToolTip = ""
        Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaet.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtQualitaet.ContextMenuInt = Nothing
        Me.txtQualitaet.DisplayMember = ""
        Me.txtQualitaet.DisplayText = ""
        Me.txtQualitaet.DropDownWidth = 80
        Me.txtQualitaet.EingabeToolTip = ""
        Me.txtQualitaet.Einheit = "Label1"
        Me.txtQualitaet.EinheitWidth = 30
        Me.txtQualitaet.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtQualitaet.FileDialog_FilterIndex = 1
        Me.txtQualitaet.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtQualitaet.FileDialog_ShowNewFolderButton = True
        Me.txtQualitaet.ForeColor = System.Drawing.Color.Coral
        Me.txtQualitaet.IsButtonEnabled = True
        Me.txtQualitaet.IsButtonVisible = False
        Me.txtQualitaet.IsCheckForDistinctValues = True
        Me.txtQualitaet.IsCheckForListItems = False
        Me.txtQualitaet.IsDisableEvents = False
        Me.txtQualitaet.IsEinheitVisible = False
        Me.txtQualitaet.IsLabelBold = False
        Me.txtQualitaet.IsLabelVisible = True
        Me.txtQualitaet.IsMultiLine = False
        Me.txtQualitaet.IsReadOnly = True
        Me.txtQualitaet.IsShowActiveBackColor = False
        Me.txtQualitaet.IsShowReadOnlyBackColor = True
        Me.txtQualitaet.IsSorted = True
        Me.txtQualitaet.IsUseAdjustWidthComboBox = True
        Me.txtQualitaet.Label = "Qualität"
        Me.txtQualitaet.LabelWidth = 85
        Me.txtQualitaet.Location = New System.Drawing.Point(11, 103)
        Me.txtQualitaet.Margin = New System.Windows.Forms.Padding(1)
        Me.txtQualitaet.MaxLength = 32767
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.OLEDBConnection = Nothing
        Me.txtQualitaet.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtQualitaet.SelectOnFocus = True
        Me.txtQualitaet.SelectSQL = ""
        Me.txtQualitaet.Size = New System.Drawing.Size(146, 21)
        Me.txtQualitaet.TabIndex = 4
        Me.txtQualitaet.TagExt = Nothing
        Me.txtQualitaet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQualitaet.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtQualitaet.TextBackColor = System.Drawing.Color.White
        Me.txtQualitaet.TextBorderColor = Nothing
        Me.txtQualitaet.TextColor = System.Drawing.Color.Black
        Me.txtQualitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQualitaet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQualitaet.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtQualitaet.Value = ""
        Me.txtQualitaet.ValueMember = ""
        '
        'txtBStatus1
        '
        Me.txtBStatus1.AccessibleName = "BStatus 1"
        Me.txtBStatus1.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBStatus1.AllowedChars = ""
        Me.txtBStatus1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBStatus1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBStatus1.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtBStatus1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtBStatus1.ButtonImageUser = Nothing
        Me.txtBStatus1.ButtonTabStop = False
        Me.txtBStatus1.ButtonToolTip = ""
        Me.txtBStatus1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBStatus1.ContextMenuInt = Nothing
        Me.txtBStatus1.DisplayMember = ""
        Me.txtBStatus1.DisplayText = ""
        Me.txtBStatus1.DropDownWidth = 80
        Me.txtBStatus1.EingabeToolTip = ""
        Me.txtBStatus1.Einheit = "Label1"
        Me.txtBStatus1.EinheitWidth = 30
        Me.txtBStatus1.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBStatus1.FileDialog_FilterIndex = 1
        Me.txtBStatus1.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBStatus1.FileDialog_ShowNewFolderButton = True
        Me.txtBStatus1.ForeColor = System.Drawing.Color.Coral
        Me.txtBStatus1.IsButtonEnabled = True
        Me.txtBStatus1.IsButtonVisible = False
        Me.txtBStatus1.IsCheckForDistinctValues = True
        Me.txtBStatus1.IsCheckForListItems = False
        Me.txtBStatus1.IsDisableEvents = False
        Me.txtBStatus1.IsEinheitVisible = False
        Me.txtBStatus1.IsLabelBold = False
        Me.txtBStatus1.IsLabelVisible = True
        Me.txtBStatus1.IsMultiLine = False
        Me.txtBStatus1.IsReadOnly = True
        Me.txtBStatus1.IsShowActiveBackColor = False
        Me.txtBStatus1.IsShowReadOnlyBackColor = True
        Me.txtBStatus1.IsSorted = True
        Me.txtBStatus1.IsUseAdjustWidthComboBox = True
        Me.txtBStatus1.Label = "BStatus 1"
        Me.txtBStatus1.LabelWidth = 85
        Me.txtBStatus1.Location = New System.Drawing.Point(11, 11)
        Me.txtBStatus1.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus1.MaxLength = 32767
        Me.txtBStatus1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus1.Name = "txtBStatus1"
        Me.txtBStatus1.OLEDBConnection = Nothing
        Me.txtBStatus1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBStatus1.SelectOnFocus = True
        Me.txtBStatus1.SelectSQL = ""
        Me.txtBStatus1.Size = New System.Drawing.Size(146, 21)
        Me.txtBStatus1.TabIndex = 0
        Me.txtBStatus1.TagExt = Nothing
        Me.txtBStatus1.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBStatus1.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus1.TextBorderColor = Nothing
        Me.txtBStatus1.TextColor = System.Drawing.Color.Black
        Me.txtBStatus1.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus1.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus1.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBStatus1.Value = ""
        Me.txtBStatus1.ValueMember = ""
        '
        'txtBStatus4
        '
        Me.txtBStatus4.AccessibleName = "BStatus 4"
        Me.txtBStatus4.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBStatus4.AllowedChars = ""
        Me.txtBStatus4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBStatus4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBStatus4.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtBStatus4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtBStatus4.ButtonImageUser = Nothing
        Me.txtBStatus4.ButtonTabStop = False
        Me.txtBStatus4.ButtonToolTip = ""
        Me.txtBStatus4.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBStatus4.ContextMenuInt = Nothing
        Me.txtBStatus4.DisplayMember = ""
        Me.txtBStatus4.DisplayText = ""
        Me.txtBStatus4.DropDownWidth = 80
        Me.txtBStatus4.EingabeToolTip = ""
        Me.txtBStatus4.Einheit = "Label1"
        Me.txtBStatus4.EinheitWidth = 30
        Me.txtBStatus4.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBStatus4.FileDialog_FilterIndex = 1
        Me.txtBStatus4.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBStatus4.FileDialog_ShowNewFolderButton = True
        Me.txtBStatus4.ForeColor = System.Drawing.Color.Coral
        Me.txtBStatus4.IsButtonEnabled = True
        Me.txtBStatus4.IsButtonVisible = False
        Me.txtBStatus4.IsCheckForDistinctValues = True
        Me.txtBStatus4.IsCheckForListItems = False
        Me.txtBStatus4.IsDisableEvents = False
        Me.txtBStatus4.IsEinheitVisible = False
        Me.txtBStatus4.IsLabelBold = False
        Me.txtBStatus4.IsLabelVisible = True
        Me.txtBStatus4.IsMultiLine = False
        Me.txtBStatus4.IsReadOnly = True
        Me.txtBStatus4.IsShowActiveBackColor = False
        Me.txtBStatus4.IsShowReadOnlyBackColor = True
        Me.txtBStatus4.IsSorted = True
        Me.txtBStatus4.IsUseAdjustWidthComboBox = True
        Me.txtBStatus4.Label = "BStatus 4"
        Me.txtBStatus4.LabelWidth = 85
        Me.txtBStatus4.Location = New System.Drawing.Point(11, 80)
        Me.txtBStatus4.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus4.MaxLength = 32767
        Me.txtBStatus4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus4.Name = "txtBStatus4"
        Me.txtBStatus4.OLEDBConnection = Nothing
        Me.txtBStatus4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBStatus4.SelectOnFocus = True
        Me.txtBStatus4.SelectSQL = ""
        Me.txtBStatus4.Size = New System.Drawing.Size(146, 21)
        Me.txtBStatus4.TabIndex = 3
        Me.txtBStatus4.TagExt = Nothing
        Me.txtBStatus4.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBStatus4.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus4.TextBorderColor = Nothing
        Me.txtBStatus4.TextColor = System.Drawing.Color.Black
        Me.txtBStatus4.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus4.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus4.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBStatus4.Value = ""
        Me.txtBStatus4.ValueMember = ""
        '
        'txtBStatus2
        '
        Me.txtBStatus2.AccessibleName = "Brutstatus"
        Me.txtBStatus2.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBStatus2.AllowedChars = ""
        Me.txtBStatus2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBStatus2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBStatus2.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtBStatus2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtBStatus2.ButtonImageUser = Nothing
        Me.txtBStatus2.ButtonTabStop = False
        Me.txtBStatus2.ButtonToolTip = ""
        Me.txtBStatus2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBStatus2.ContextMenuInt = Nothing
        Me.txtBStatus2.DisplayMember = ""
        Me.txtBStatus2.DisplayText = ""
        Me.txtBStatus2.DropDownWidth = 80
        Me.txtBStatus2.EingabeToolTip = ""
        Me.txtBStatus2.Einheit = "Label1"
        Me.txtBStatus2.EinheitWidth = 30
        Me.txtBStatus2.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBStatus2.FileDialog_FilterIndex = 1
        Me.txtBStatus2.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBStatus2.FileDialog_ShowNewFolderButton = True
        Me.txtBStatus2.ForeColor = System.Drawing.Color.Coral
        Me.txtBStatus2.IsButtonEnabled = True
        Me.txtBStatus2.IsButtonVisible = False
        Me.txtBStatus2.IsCheckForDistinctValues = True
        Me.txtBStatus2.IsCheckForListItems = False
        Me.txtBStatus2.IsDisableEvents = False
        Me.txtBStatus2.IsEinheitVisible = False
        Me.txtBStatus2.IsLabelBold = False
        Me.txtBStatus2.IsLabelVisible = True
        Me.txtBStatus2.IsMultiLine = False
        Me.txtBStatus2.IsReadOnly = True
        Me.txtBStatus2.IsShowActiveBackColor = False
        Me.txtBStatus2.IsShowReadOnlyBackColor = True
        Me.txtBStatus2.IsSorted = True
        Me.txtBStatus2.IsUseAdjustWidthComboBox = True
        Me.txtBStatus2.Label = "Brutstatus"
        Me.txtBStatus2.LabelWidth = 85
        Me.txtBStatus2.Location = New System.Drawing.Point(11, 34)
        Me.txtBStatus2.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus2.MaxLength = 32767
        Me.txtBStatus2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus2.Name = "txtBStatus2"
        Me.txtBStatus2.OLEDBConnection = Nothing
        Me.txtBStatus2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBStatus2.SelectOnFocus = True
        Me.txtBStatus2.SelectSQL = ""
        Me.txtBStatus2.Size = New System.Drawing.Size(146, 21)
        Me.txtBStatus2.TabIndex = 1
        Me.txtBStatus2.TagExt = Nothing
        Me.txtBStatus2.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBStatus2.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus2.TextBorderColor = Nothing
        Me.txtBStatus2.TextColor = System.Drawing.Color.Black
        Me.txtBStatus2.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus2.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus2.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBStatus2.Value = ""
        Me.txtBStatus2.ValueMember = ""
        '
        'txtBStatus3
        '
        Me.txtBStatus3.AccessibleName = "BStatus 3"
        Me.txtBStatus3.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBStatus3.AllowedChars = ""
        Me.txtBStatus3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBStatus3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBStatus3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBStatus3.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtBStatus3.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtBStatus3.ButtonImageUser = Nothing
        Me.txtBStatus3.ButtonTabStop = False
        Me.txtBStatus3.ButtonToolTip = ""
        Me.txtBStatus3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBStatus3.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBStatus3.ContextMenuInt = Nothing
        Me.txtBStatus3.DisplayMember = ""
        Me.txtBStatus3.DisplayText = ""
        Me.txtBStatus3.DropDownWidth = 80
        Me.txtBStatus3.EingabeToolTip = ""
        Me.txtBStatus3.Einheit = "Label1"
        Me.txtBStatus3.EinheitWidth = 30
        Me.txtBStatus3.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBStatus3.FileDialog_FilterIndex = 1
        Me.txtBStatus3.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBStatus3.FileDialog_ShowNewFolderButton = True
        Me.txtBStatus3.ForeColor = System.Drawing.Color.Coral
        Me.txtBStatus3.IsButtonEnabled = True
        Me.txtBStatus3.IsButtonVisible = False
        Me.txtBStatus3.IsCheckForDistinctValues = True
        Me.txtBStatus3.IsCheckForListItems = False
        Me.txtBStatus3.IsDisableEvents = False
        Me.txtBStatus3.IsEinheitVisible = False
        Me.txtBStatus3.IsLabelBold = False
        Me.txtBStatus3.IsLabelVisible = True
        Me.txtBStatus3.IsMultiLine = False
        Me.txtBStatus3.IsReadOnly = True
        Me.txtBStatus3.IsShowActiveBackColor = False
        Me.txtBStatus3.IsShowReadOnlyBackColor = True
        Me.txtBStatus3.IsSorted = True
        Me.txtBStatus3.IsUseAdjustWidthComboBox = True
        Me.txtBStatus3.Label = "BStatus 3"
        Me.txtBStatus3.LabelWidth = 85
        Me.txtBStatus3.Location = New System.Drawing.Point(11, 57)
        Me.txtBStatus3.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBStatus3.MaxLength = 32767
        Me.txtBStatus3.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBStatus3.Name = "txtBStatus3"
        Me.txtBStatus3.OLEDBConnection = Nothing
        Me.txtBStatus3.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBStatus3.SelectOnFocus = True
        Me.txtBStatus3.SelectSQL = ""
        Me.txtBStatus3.Size = New System.Drawing.Size(146, 21)
        Me.txtBStatus3.TabIndex = 2
        Me.txtBStatus3.TagExt = Nothing
        Me.txtBStatus3.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBStatus3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBStatus3.TextBackColor = System.Drawing.Color.White
        Me.txtBStatus3.TextBorderColor = Nothing
        Me.txtBStatus3.TextColor = System.Drawing.Color.Black
        Me.txtBStatus3.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBStatus3.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBStatus3.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBStatus3.Value = ""
        Me.txtBStatus3.ValueMember = ""
        '
        'PanelDataTopMiddle
        '
        Me.PanelDataTopMiddle.Controls.Add(Me.Header_Art)
        Me.PanelDataTopMiddle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataTopMiddle.Location = New System.Drawing.Point(0, 0)
        Me.PanelDataTopMiddle.Name = "PanelDataTopMiddle"
        Me.PanelDataTopMiddle.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataTopMiddle.Size = New System.Drawing.Size(170, 158)
        Me.PanelDataTopMiddle.TabIndex = 3
        Me.PanelDataTopMiddle.TabStop = True
        '
        'Header_Art
        '
        Me.Header_Art.AllowButtonSpecToolTips = True
        Me.Header_Art.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdMenuArt})
        Me.Header_Art.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Art.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Art.HeaderVisibleSecondary = False
        Me.Header_Art.Location = New System.Drawing.Point(0, 0)
        Me.Header_Art.Name = "Header_Art"
        '
        'Header_Art.Panel
        '
        Me.Header_Art.Panel.Controls.Add(Me.txtGeschlecht)
        Me.Header_Art.Panel.Controls.Add(Me.txtArt)
        Me.Header_Art.Panel.Controls.Add(Me.txtWirtsvogel)
        Me.Header_Art.Panel.Controls.Add(Me.txtAlter)
        Me.Header_Art.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Art.Size = New System.Drawing.Size(170, 158)
        Me.Header_Art.TabIndex = 0
        Me.Header_Art.ValuesPrimary.Heading = "Artspezifische Angaben"
        Me.Header_Art.ValuesPrimary.Image = Nothing
        '
        'cmdMenuArt
        '
        Me.cmdMenuArt.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdMenuArt.UniqueName = "ECCA57E03FBA4A4A7397C444CBDA6252"
        '
        'txtGeschlecht
        '
        Me.txtGeschlecht.AccessibleName = "Geschlecht"
        Me.txtGeschlecht.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeschlecht.AllowedChars = ""
        Me.txtGeschlecht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeschlecht.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeschlecht.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeschlecht.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtGeschlecht.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtGeschlecht.ButtonImageUser = Nothing
        Me.txtGeschlecht.ButtonTabStop = False
        Me.txtGeschlecht.ButtonToolTip = ""
        Me.txtGeschlecht.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeschlecht.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeschlecht.ContextMenuInt = Nothing
        Me.txtGeschlecht.DisplayMember = ""
        Me.txtGeschlecht.DisplayText = ""
        Me.txtGeschlecht.DropDownWidth = 80
        Me.txtGeschlecht.EingabeToolTip = ""
        Me.txtGeschlecht.Einheit = "Label1"
        Me.txtGeschlecht.EinheitWidth = 30
        Me.txtGeschlecht.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeschlecht.FileDialog_FilterIndex = 1
        Me.txtGeschlecht.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeschlecht.FileDialog_ShowNewFolderButton = True
        Me.txtGeschlecht.ForeColor = System.Drawing.Color.Coral
        Me.txtGeschlecht.IsButtonEnabled = True
        Me.txtGeschlecht.IsButtonVisible = False
        Me.txtGeschlecht.IsCheckForDistinctValues = True
        Me.txtGeschlecht.IsCheckForListItems = False
        Me.txtGeschlecht.IsDisableEvents = False
        Me.txtGeschlecht.IsEinheitVisible = False
        Me.txtGeschlecht.IsLabelBold = False
        Me.txtGeschlecht.IsLabelVisible = True
        Me.txtGeschlecht.IsMultiLine = False
        Me.txtGeschlecht.IsReadOnly = True
        Me.txtGeschlecht.IsShowActiveBackColor = False
        Me.txtGeschlecht.IsShowReadOnlyBackColor = True
        Me.txtGeschlecht.IsSorted = True
        Me.txtGeschlecht.IsUseAdjustWidthComboBox = True
        Me.txtGeschlecht.Label = "Geschlecht"
        Me.txtGeschlecht.LabelWidth = 85
        Me.txtGeschlecht.Location = New System.Drawing.Point(11, 57)
        Me.txtGeschlecht.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGeschlecht.MaxLength = 32767
        Me.txtGeschlecht.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeschlecht.Name = "txtGeschlecht"
        Me.txtGeschlecht.OLEDBConnection = Nothing
        Me.txtGeschlecht.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeschlecht.SelectOnFocus = True
        Me.txtGeschlecht.SelectSQL = ""
        Me.txtGeschlecht.Size = New System.Drawing.Size(146, 21)
        Me.txtGeschlecht.TabIndex = 2
        Me.txtGeschlecht.TagExt = Nothing
        Me.txtGeschlecht.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeschlecht.TextBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextBorderColor = Nothing
        Me.txtGeschlecht.TextColor = System.Drawing.Color.Black
        Me.txtGeschlecht.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeschlecht.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeschlecht.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeschlecht.Value = ""
        Me.txtGeschlecht.ValueMember = ""
        '
        'txtArt
        '
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtArt.AllowedChars = ""
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArt.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtArt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtArt.ButtonImageUser = Nothing
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtArt.ContextMenuInt = Nothing
        Me.txtArt.DisplayMember = ""
        Me.txtArt.DisplayText = ""
        Me.txtArt.DropDownWidth = 80
        Me.txtArt.EingabeToolTip = ""
        Me.txtArt.Einheit = "Label1"
        Me.txtArt.EinheitWidth = 30
        Me.txtArt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArt.FileDialog_FilterIndex = 1
        Me.txtArt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArt.FileDialog_ShowNewFolderButton = True
        Me.txtArt.ForeColor = System.Drawing.Color.Coral
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsButtonVisible = False
        Me.txtArt.IsCheckForDistinctValues = True
        Me.txtArt.IsCheckForListItems = False
        Me.txtArt.IsDisableEvents = False
        Me.txtArt.IsEinheitVisible = False
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsMultiLine = False
        Me.txtArt.IsReadOnly = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.IsUseAdjustWidthComboBox = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 85
        Me.txtArt.Location = New System.Drawing.Point(11, 11)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArt.MaxLength = 32767
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OLEDBConnection = Nothing
        Me.txtArt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.SelectSQL = ""
        Me.txtArt.Size = New System.Drawing.Size(146, 21)
        Me.txtArt.TabIndex = 0
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        '
        'txtWirtsvogel
        '
        Me.txtWirtsvogel.AccessibleName = "Wirtsvogel"
        Me.txtWirtsvogel.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWirtsvogel.AllowedChars = ""
        Me.txtWirtsvogel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWirtsvogel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWirtsvogel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWirtsvogel.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtWirtsvogel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtWirtsvogel.ButtonImageUser = Nothing
        Me.txtWirtsvogel.ButtonTabStop = False
        Me.txtWirtsvogel.ButtonToolTip = ""
        Me.txtWirtsvogel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWirtsvogel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWirtsvogel.ContextMenuInt = Nothing
        Me.txtWirtsvogel.DisplayMember = ""
        Me.txtWirtsvogel.DisplayText = ""
        Me.txtWirtsvogel.DropDownWidth = 80
        Me.txtWirtsvogel.EingabeToolTip = ""
        Me.txtWirtsvogel.Einheit = "Label1"
        Me.txtWirtsvogel.EinheitWidth = 30
        Me.txtWirtsvogel.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWirtsvogel.FileDialog_FilterIndex = 1
        Me.txtWirtsvogel.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWirtsvogel.FileDialog_ShowNewFolderButton = True
        Me.txtWirtsvogel.ForeColor = System.Drawing.Color.Coral
        Me.txtWirtsvogel.IsButtonEnabled = True
        Me.txtWirtsvogel.IsButtonVisible = False
        Me.txtWirtsvogel.IsCheckForDistinctValues = True
        Me.txtWirtsvogel.IsCheckForListItems = False
        Me.txtWirtsvogel.IsDisableEvents = False
        Me.txtWirtsvogel.IsEinheitVisible = False
        Me.txtWirtsvogel.IsLabelBold = False
        Me.txtWirtsvogel.IsLabelVisible = True
        Me.txtWirtsvogel.IsMultiLine = False
        Me.txtWirtsvogel.IsReadOnly = True
        Me.txtWirtsvogel.IsShowActiveBackColor = False
        Me.txtWirtsvogel.IsShowReadOnlyBackColor = True
        Me.txtWirtsvogel.IsSorted = True
        Me.txtWirtsvogel.IsUseAdjustWidthComboBox = True
        Me.txtWirtsvogel.Label = "Wirtsvogel"
        Me.txtWirtsvogel.LabelWidth = 85
        Me.txtWirtsvogel.Location = New System.Drawing.Point(11, 80)
        Me.txtWirtsvogel.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWirtsvogel.MaxLength = 32767
        Me.txtWirtsvogel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWirtsvogel.Name = "txtWirtsvogel"
        Me.txtWirtsvogel.OLEDBConnection = Nothing
        Me.txtWirtsvogel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWirtsvogel.SelectOnFocus = True
        Me.txtWirtsvogel.SelectSQL = ""
        Me.txtWirtsvogel.Size = New System.Drawing.Size(146, 21)
        Me.txtWirtsvogel.TabIndex = 3
        Me.txtWirtsvogel.TagExt = Nothing
        Me.txtWirtsvogel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWirtsvogel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWirtsvogel.TextBackColor = System.Drawing.Color.White
        Me.txtWirtsvogel.TextBorderColor = Nothing
        Me.txtWirtsvogel.TextColor = System.Drawing.Color.Black
        Me.txtWirtsvogel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWirtsvogel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWirtsvogel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWirtsvogel.Value = ""
        Me.txtWirtsvogel.ValueMember = ""
        '
        'txtAlter
        '
        Me.txtAlter.AccessibleName = "Alter"
        Me.txtAlter.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAlter.AllowedChars = ""
        Me.txtAlter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAlter.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtAlter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtAlter.ButtonImageUser = Nothing
        Me.txtAlter.ButtonTabStop = False
        Me.txtAlter.ButtonToolTip = ""
        Me.txtAlter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAlter.ContextMenuInt = Nothing
        Me.txtAlter.DisplayMember = ""
        Me.txtAlter.DisplayText = ""
        Me.txtAlter.DropDownWidth = 80
        Me.txtAlter.EingabeToolTip = ""
        Me.txtAlter.Einheit = "Label1"
        Me.txtAlter.EinheitWidth = 30
        Me.txtAlter.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAlter.FileDialog_FilterIndex = 1
        Me.txtAlter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAlter.FileDialog_ShowNewFolderButton = True
        Me.txtAlter.ForeColor = System.Drawing.Color.Coral
        Me.txtAlter.IsButtonEnabled = True
        Me.txtAlter.IsButtonVisible = False
        Me.txtAlter.IsCheckForDistinctValues = True
        Me.txtAlter.IsCheckForListItems = False
        Me.txtAlter.IsDisableEvents = False
        Me.txtAlter.IsEinheitVisible = False
        Me.txtAlter.IsLabelBold = False
        Me.txtAlter.IsLabelVisible = True
        Me.txtAlter.IsMultiLine = False
        Me.txtAlter.IsReadOnly = True
        Me.txtAlter.IsShowActiveBackColor = False
        Me.txtAlter.IsShowReadOnlyBackColor = True
        Me.txtAlter.IsSorted = True
        Me.txtAlter.IsUseAdjustWidthComboBox = True
        Me.txtAlter.Label = "Alter"
        Me.txtAlter.LabelWidth = 85
        Me.txtAlter.Location = New System.Drawing.Point(11, 34)
        Me.txtAlter.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAlter.MaxLength = 32767
        Me.txtAlter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.OLEDBConnection = Nothing
        Me.txtAlter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAlter.SelectOnFocus = True
        Me.txtAlter.SelectSQL = ""
        Me.txtAlter.Size = New System.Drawing.Size(146, 21)
        Me.txtAlter.TabIndex = 1
        Me.txtAlter.TagExt = Nothing
        Me.txtAlter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlter.TextBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBorderColor = Nothing
        Me.txtAlter.TextColor = System.Drawing.Color.Black
        Me.txtAlter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAlter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAlter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAlter.Value = ""
        Me.txtAlter.ValueMember = ""
        '
        'PanelDataDatenBottomRight
        '
        Me.PanelDataDatenBottomRight.Controls.Add(Me.Header_Bemerkungen)
        Me.PanelDataDatenBottomRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataDatenBottomRight.Location = New System.Drawing.Point(0, 315)
        Me.PanelDataDatenBottomRight.Name = "PanelDataDatenBottomRight"
        Me.PanelDataDatenBottomRight.Size = New System.Drawing.Size(339, 138)
        Me.PanelDataDatenBottomRight.TabIndex = 7
        Me.PanelDataDatenBottomRight.TabStop = True
        '
        'Header_Bemerkungen
        '
        Me.Header_Bemerkungen.AllowButtonSpecToolTips = True
        Me.Header_Bemerkungen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup3})
        Me.Header_Bemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Bemerkungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Bemerkungen.HeaderVisibleSecondary = False
        Me.Header_Bemerkungen.Location = New System.Drawing.Point(0, 0)
        Me.Header_Bemerkungen.Name = "Header_Bemerkungen"
        '
        'Header_Bemerkungen.Panel
        '
        Me.Header_Bemerkungen.Panel.Controls.Add(Me.txtBemerkung)
        Me.Header_Bemerkungen.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Bemerkungen.Size = New System.Drawing.Size(339, 138)
        Me.Header_Bemerkungen.TabIndex = 0
        Me.Header_Bemerkungen.ValuesPrimary.Heading = "Bemerkung"
        Me.Header_Bemerkungen.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup3
        '
        Me.ButtonSpecHeaderGroup3.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup3.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup3.UniqueName = "676995C360A948E627B2B4407B722273"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtBemerkung.ButtonImageUser = Nothing
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBemerkung.IsLabelVisible = False
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = True
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 130
        Me.txtBemerkung.Location = New System.Drawing.Point(10, 10)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(317, 91)
        Me.txtBemerkung.TabIndex = 0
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
        'PanelDataMiddleRight
        '
        Me.PanelDataMiddleRight.Controls.Add(Me.Header_Sonderkennzeichen)
        Me.PanelDataMiddleRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataMiddleRight.Location = New System.Drawing.Point(0, 158)
        Me.PanelDataMiddleRight.Name = "PanelDataMiddleRight"
        Me.PanelDataMiddleRight.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataMiddleRight.Size = New System.Drawing.Size(339, 157)
        Me.PanelDataMiddleRight.TabIndex = 6
        Me.PanelDataMiddleRight.TabStop = True
        '
        'Header_Sonderkennzeichen
        '
        Me.Header_Sonderkennzeichen.AllowButtonSpecToolTips = True
        Me.Header_Sonderkennzeichen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup6})
        Me.Header_Sonderkennzeichen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Sonderkennzeichen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Sonderkennzeichen.HeaderVisibleSecondary = False
        Me.Header_Sonderkennzeichen.Location = New System.Drawing.Point(0, 0)
        Me.Header_Sonderkennzeichen.Name = "Header_Sonderkennzeichen"
        '
        'Header_Sonderkennzeichen.Panel
        '
        Me.Header_Sonderkennzeichen.Panel.Controls.Add(Me.txtSonderkennzeichen)
        Me.Header_Sonderkennzeichen.Panel.Controls.Add(Me.txtSonderkennzeichenInhalt)
        Me.Header_Sonderkennzeichen.Panel.Controls.Add(Me.txtSonderkennzeichenArt)
        Me.Header_Sonderkennzeichen.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Sonderkennzeichen.Size = New System.Drawing.Size(339, 157)
        Me.Header_Sonderkennzeichen.TabIndex = 0
        Me.Header_Sonderkennzeichen.ValuesPrimary.Heading = "Sonderkennzeichen"
        Me.Header_Sonderkennzeichen.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup6
        '
        Me.ButtonSpecHeaderGroup6.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup6.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup6.UniqueName = "E43DD339875143EB71AEDA3E49CA1E4A"
        '
        'txtSonderkennzeichen
        '
        Me.txtSonderkennzeichen.AccessibleName = "Kennzeichnung"
        Me.txtSonderkennzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSonderkennzeichen.AllowedChars = ""
        Me.txtSonderkennzeichen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSonderkennzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderkennzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSonderkennzeichen.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtSonderkennzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtSonderkennzeichen.ButtonImageUser = Nothing
        Me.txtSonderkennzeichen.ButtonTabStop = False
        Me.txtSonderkennzeichen.ButtonToolTip = ""
        Me.txtSonderkennzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSonderkennzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSonderkennzeichen.ContextMenuInt = Nothing
        Me.txtSonderkennzeichen.DisplayMember = ""
        Me.txtSonderkennzeichen.DisplayText = ""
        Me.txtSonderkennzeichen.DropDownWidth = 80
        Me.txtSonderkennzeichen.EingabeToolTip = ""
        Me.txtSonderkennzeichen.Einheit = "Label1"
        Me.txtSonderkennzeichen.EinheitWidth = 30
        Me.txtSonderkennzeichen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSonderkennzeichen.FileDialog_FilterIndex = 1
        Me.txtSonderkennzeichen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSonderkennzeichen.FileDialog_ShowNewFolderButton = True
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
        Me.txtSonderkennzeichen.IsReadOnly = True
        Me.txtSonderkennzeichen.IsShowActiveBackColor = False
        Me.txtSonderkennzeichen.IsShowReadOnlyBackColor = True
        Me.txtSonderkennzeichen.IsSorted = True
        Me.txtSonderkennzeichen.IsUseAdjustWidthComboBox = True
        Me.txtSonderkennzeichen.Label = "Kennzeichnung"
        Me.txtSonderkennzeichen.LabelWidth = 125
        Me.txtSonderkennzeichen.Location = New System.Drawing.Point(11, 57)
        Me.txtSonderkennzeichen.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSonderkennzeichen.MaxLength = 0
        Me.txtSonderkennzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSonderkennzeichen.Name = "txtSonderkennzeichen"
        Me.txtSonderkennzeichen.OLEDBConnection = Nothing
        Me.txtSonderkennzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSonderkennzeichen.SelectOnFocus = True
        Me.txtSonderkennzeichen.SelectSQL = ""
        Me.txtSonderkennzeichen.Size = New System.Drawing.Size(315, 21)
        Me.txtSonderkennzeichen.TabIndex = 2
        Me.txtSonderkennzeichen.TagExt = Nothing
        Me.txtSonderkennzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSonderkennzeichen.TextBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichen.TextBorderColor = Nothing
        Me.txtSonderkennzeichen.TextColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSonderkennzeichen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSonderkennzeichen.Value = ""
        Me.txtSonderkennzeichen.ValueMember = ""
        '
        'txtSonderkennzeichenInhalt
        '
        Me.txtSonderkennzeichenInhalt.AccessibleName = "Inhalt"
        Me.txtSonderkennzeichenInhalt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSonderkennzeichenInhalt.AllowedChars = ""
        Me.txtSonderkennzeichenInhalt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSonderkennzeichenInhalt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderkennzeichenInhalt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSonderkennzeichenInhalt.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtSonderkennzeichenInhalt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtSonderkennzeichenInhalt.ButtonImageUser = Nothing
        Me.txtSonderkennzeichenInhalt.ButtonTabStop = False
        Me.txtSonderkennzeichenInhalt.ButtonToolTip = ""
        Me.txtSonderkennzeichenInhalt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSonderkennzeichenInhalt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSonderkennzeichenInhalt.ContextMenuInt = Nothing
        Me.txtSonderkennzeichenInhalt.DisplayMember = ""
        Me.txtSonderkennzeichenInhalt.DisplayText = ""
        Me.txtSonderkennzeichenInhalt.DropDownWidth = 80
        Me.txtSonderkennzeichenInhalt.EingabeToolTip = ""
        Me.txtSonderkennzeichenInhalt.Einheit = "Label1"
        Me.txtSonderkennzeichenInhalt.EinheitWidth = 30
        Me.txtSonderkennzeichenInhalt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSonderkennzeichenInhalt.FileDialog_FilterIndex = 1
        Me.txtSonderkennzeichenInhalt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSonderkennzeichenInhalt.FileDialog_ShowNewFolderButton = True
        Me.txtSonderkennzeichenInhalt.ForeColor = System.Drawing.Color.Coral
        Me.txtSonderkennzeichenInhalt.IsButtonEnabled = True
        Me.txtSonderkennzeichenInhalt.IsButtonVisible = False
        Me.txtSonderkennzeichenInhalt.IsCheckForDistinctValues = True
        Me.txtSonderkennzeichenInhalt.IsCheckForListItems = False
        Me.txtSonderkennzeichenInhalt.IsDisableEvents = False
        Me.txtSonderkennzeichenInhalt.IsEinheitVisible = False
        Me.txtSonderkennzeichenInhalt.IsLabelBold = False
        Me.txtSonderkennzeichenInhalt.IsLabelVisible = True
        Me.txtSonderkennzeichenInhalt.IsMultiLine = False
        Me.txtSonderkennzeichenInhalt.IsReadOnly = True
        Me.txtSonderkennzeichenInhalt.IsShowActiveBackColor = False
        Me.txtSonderkennzeichenInhalt.IsShowReadOnlyBackColor = True
        Me.txtSonderkennzeichenInhalt.IsSorted = True
        Me.txtSonderkennzeichenInhalt.IsUseAdjustWidthComboBox = True
        Me.txtSonderkennzeichenInhalt.Label = "Inhalt"
        Me.txtSonderkennzeichenInhalt.LabelWidth = 125
        Me.txtSonderkennzeichenInhalt.Location = New System.Drawing.Point(11, 34)
        Me.txtSonderkennzeichenInhalt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSonderkennzeichenInhalt.MaxLength = 32767
        Me.txtSonderkennzeichenInhalt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSonderkennzeichenInhalt.Name = "txtSonderkennzeichenInhalt"
        Me.txtSonderkennzeichenInhalt.OLEDBConnection = Nothing
        Me.txtSonderkennzeichenInhalt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSonderkennzeichenInhalt.SelectOnFocus = True
        Me.txtSonderkennzeichenInhalt.SelectSQL = ""
        Me.txtSonderkennzeichenInhalt.Size = New System.Drawing.Size(315, 21)
        Me.txtSonderkennzeichenInhalt.TabIndex = 1
        Me.txtSonderkennzeichenInhalt.TagExt = Nothing
        Me.txtSonderkennzeichenInhalt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenInhalt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSonderkennzeichenInhalt.TextBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenInhalt.TextBorderColor = Nothing
        Me.txtSonderkennzeichenInhalt.TextColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenInhalt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSonderkennzeichenInhalt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenInhalt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSonderkennzeichenInhalt.Value = ""
        Me.txtSonderkennzeichenInhalt.ValueMember = ""
        '
        'txtSonderkennzeichenArt
        '
        Me.txtSonderkennzeichenArt.AccessibleName = "Art"
        Me.txtSonderkennzeichenArt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSonderkennzeichenArt.AllowedChars = ""
        Me.txtSonderkennzeichenArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSonderkennzeichenArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSonderkennzeichenArt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSonderkennzeichenArt.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtSonderkennzeichenArt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtSonderkennzeichenArt.ButtonImageUser = Nothing
        Me.txtSonderkennzeichenArt.ButtonTabStop = False
        Me.txtSonderkennzeichenArt.ButtonToolTip = ""
        Me.txtSonderkennzeichenArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSonderkennzeichenArt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSonderkennzeichenArt.ContextMenuInt = Nothing
        Me.txtSonderkennzeichenArt.DisplayMember = ""
        Me.txtSonderkennzeichenArt.DisplayText = ""
        Me.txtSonderkennzeichenArt.DropDownWidth = 80
        Me.txtSonderkennzeichenArt.EingabeToolTip = ""
        Me.txtSonderkennzeichenArt.Einheit = "Label1"
        Me.txtSonderkennzeichenArt.EinheitWidth = 30
        Me.txtSonderkennzeichenArt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSonderkennzeichenArt.FileDialog_FilterIndex = 1
        Me.txtSonderkennzeichenArt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSonderkennzeichenArt.FileDialog_ShowNewFolderButton = True
        Me.txtSonderkennzeichenArt.ForeColor = System.Drawing.Color.Coral
        Me.txtSonderkennzeichenArt.IsButtonEnabled = True
        Me.txtSonderkennzeichenArt.IsButtonVisible = False
        Me.txtSonderkennzeichenArt.IsCheckForDistinctValues = True
        Me.txtSonderkennzeichenArt.IsCheckForListItems = False
        Me.txtSonderkennzeichenArt.IsDisableEvents = False
        Me.txtSonderkennzeichenArt.IsEinheitVisible = False
        Me.txtSonderkennzeichenArt.IsLabelBold = False
        Me.txtSonderkennzeichenArt.IsLabelVisible = True
        Me.txtSonderkennzeichenArt.IsMultiLine = False
        Me.txtSonderkennzeichenArt.IsReadOnly = True
        Me.txtSonderkennzeichenArt.IsShowActiveBackColor = False
        Me.txtSonderkennzeichenArt.IsShowReadOnlyBackColor = True
        Me.txtSonderkennzeichenArt.IsSorted = True
        Me.txtSonderkennzeichenArt.IsUseAdjustWidthComboBox = True
        Me.txtSonderkennzeichenArt.Label = "Art"
        Me.txtSonderkennzeichenArt.LabelWidth = 125
        Me.txtSonderkennzeichenArt.Location = New System.Drawing.Point(11, 11)
        Me.txtSonderkennzeichenArt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSonderkennzeichenArt.MaxLength = 32767
        Me.txtSonderkennzeichenArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSonderkennzeichenArt.Name = "txtSonderkennzeichenArt"
        Me.txtSonderkennzeichenArt.OLEDBConnection = Nothing
        Me.txtSonderkennzeichenArt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSonderkennzeichenArt.SelectOnFocus = True
        Me.txtSonderkennzeichenArt.SelectSQL = ""
        Me.txtSonderkennzeichenArt.Size = New System.Drawing.Size(315, 21)
        Me.txtSonderkennzeichenArt.TabIndex = 0
        Me.txtSonderkennzeichenArt.TagExt = Nothing
        Me.txtSonderkennzeichenArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSonderkennzeichenArt.TextBackColor = System.Drawing.Color.White
        Me.txtSonderkennzeichenArt.TextBorderColor = Nothing
        Me.txtSonderkennzeichenArt.TextColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSonderkennzeichenArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSonderkennzeichenArt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSonderkennzeichenArt.Value = ""
        Me.txtSonderkennzeichenArt.ValueMember = ""
        '
        'PanelDataTopRight
        '
        Me.PanelDataTopRight.Controls.Add(Me.KryptonHeaderGroup2)
        Me.PanelDataTopRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataTopRight.Location = New System.Drawing.Point(0, 0)
        Me.PanelDataTopRight.Name = "PanelDataTopRight"
        Me.PanelDataTopRight.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataTopRight.Size = New System.Drawing.Size(339, 158)
        Me.PanelDataTopRight.TabIndex = 5
        Me.PanelDataTopRight.TabStop = True
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup7})
        Me.KryptonHeaderGroup2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtMuskel)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtFett)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtGewicht)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtTeilfederlaenge)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtFluegellaenge)
        Me.KryptonHeaderGroup2.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(339, 158)
        Me.KryptonHeaderGroup2.TabIndex = 0
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Biometrische Daten"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup7
        '
        Me.ButtonSpecHeaderGroup7.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecHeaderGroup7.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup7.UniqueName = "E43DD339875143EB71AEDA3E49CA1E4A"
        '
        'txtMuskel
        '
        Me.txtMuskel.AccessibleName = "Muskel"
        Me.txtMuskel.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMuskel.AllowedChars = "0123456789"
        Me.txtMuskel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMuskel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMuskel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMuskel.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtMuskel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtMuskel.ButtonImageUser = Nothing
        Me.txtMuskel.ButtonTabStop = False
        Me.txtMuskel.ButtonToolTip = ""
        Me.txtMuskel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMuskel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMuskel.ContextMenuInt = Nothing
        Me.txtMuskel.DisplayMember = ""
        Me.txtMuskel.DisplayText = ""
        Me.txtMuskel.DropDownWidth = 80
        Me.txtMuskel.EingabeToolTip = ""
        Me.txtMuskel.Einheit = "Label1"
        Me.txtMuskel.EinheitWidth = 30
        Me.txtMuskel.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMuskel.FileDialog_FilterIndex = 1
        Me.txtMuskel.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMuskel.FileDialog_ShowNewFolderButton = True
        Me.txtMuskel.ForeColor = System.Drawing.Color.Coral
        Me.txtMuskel.IsButtonEnabled = True
        Me.txtMuskel.IsButtonVisible = False
        Me.txtMuskel.IsCheckForDistinctValues = True
        Me.txtMuskel.IsCheckForListItems = False
        Me.txtMuskel.IsDisableEvents = False
        Me.txtMuskel.IsEinheitVisible = False
        Me.txtMuskel.IsLabelBold = False
        Me.txtMuskel.IsLabelVisible = True
        Me.txtMuskel.IsMultiLine = False
        Me.txtMuskel.IsReadOnly = True
        Me.txtMuskel.IsShowActiveBackColor = False
        Me.txtMuskel.IsShowReadOnlyBackColor = True
        Me.txtMuskel.IsSorted = True
        Me.txtMuskel.IsUseAdjustWidthComboBox = True
        Me.txtMuskel.Label = "Muskel"
        Me.txtMuskel.LabelWidth = 125
        Me.txtMuskel.Location = New System.Drawing.Point(11, 103)
        Me.txtMuskel.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMuskel.MaxLength = 0
        Me.txtMuskel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMuskel.Name = "txtMuskel"
        Me.txtMuskel.OLEDBConnection = Nothing
        Me.txtMuskel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMuskel.SelectOnFocus = True
        Me.txtMuskel.SelectSQL = ""
        Me.txtMuskel.Size = New System.Drawing.Size(315, 21)
        Me.txtMuskel.TabIndex = 4
        Me.txtMuskel.TagExt = Nothing
        Me.txtMuskel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMuskel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMuskel.TextBackColor = System.Drawing.Color.White
        Me.txtMuskel.TextBorderColor = Nothing
        Me.txtMuskel.TextColor = System.Drawing.Color.Black
        Me.txtMuskel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMuskel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMuskel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMuskel.Value = ""
        Me.txtMuskel.ValueMember = ""
        '
        'txtFett
        '
        Me.txtFett.AccessibleName = "Fett"
        Me.txtFett.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFett.AllowedChars = "0123456789"
        Me.txtFett.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFett.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFett.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFett.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtFett.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtFett.ButtonImageUser = Nothing
        Me.txtFett.ButtonTabStop = False
        Me.txtFett.ButtonToolTip = ""
        Me.txtFett.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFett.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFett.ContextMenuInt = Nothing
        Me.txtFett.DisplayMember = ""
        Me.txtFett.DisplayText = ""
        Me.txtFett.DropDownWidth = 80
        Me.txtFett.EingabeToolTip = ""
        Me.txtFett.Einheit = "Label1"
        Me.txtFett.EinheitWidth = 30
        Me.txtFett.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFett.FileDialog_FilterIndex = 1
        Me.txtFett.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFett.FileDialog_ShowNewFolderButton = True
        Me.txtFett.ForeColor = System.Drawing.Color.Coral
        Me.txtFett.IsButtonEnabled = True
        Me.txtFett.IsButtonVisible = False
        Me.txtFett.IsCheckForDistinctValues = True
        Me.txtFett.IsCheckForListItems = False
        Me.txtFett.IsDisableEvents = False
        Me.txtFett.IsEinheitVisible = False
        Me.txtFett.IsLabelBold = False
        Me.txtFett.IsLabelVisible = True
        Me.txtFett.IsMultiLine = False
        Me.txtFett.IsReadOnly = True
        Me.txtFett.IsShowActiveBackColor = False
        Me.txtFett.IsShowReadOnlyBackColor = True
        Me.txtFett.IsSorted = True
        Me.txtFett.IsUseAdjustWidthComboBox = True
        Me.txtFett.Label = "Fett"
        Me.txtFett.LabelWidth = 125
        Me.txtFett.Location = New System.Drawing.Point(11, 80)
        Me.txtFett.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFett.MaxLength = 0
        Me.txtFett.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFett.Name = "txtFett"
        Me.txtFett.OLEDBConnection = Nothing
        Me.txtFett.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFett.SelectOnFocus = True
        Me.txtFett.SelectSQL = ""
        Me.txtFett.Size = New System.Drawing.Size(315, 21)
        Me.txtFett.TabIndex = 3
        Me.txtFett.TagExt = Nothing
        Me.txtFett.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFett.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFett.TextBackColor = System.Drawing.Color.White
        Me.txtFett.TextBorderColor = Nothing
        Me.txtFett.TextColor = System.Drawing.Color.Black
        Me.txtFett.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFett.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFett.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFett.Value = ""
        Me.txtFett.ValueMember = ""
        '
        'txtGewicht
        '
        Me.txtGewicht.AccessibleName = "Gewicht (g)"
        Me.txtGewicht.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGewicht.AllowedChars = "0123456789,."
        Me.txtGewicht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGewicht.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGewicht.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGewicht.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtGewicht.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtGewicht.ButtonImageUser = Nothing
        Me.txtGewicht.ButtonTabStop = False
        Me.txtGewicht.ButtonToolTip = ""
        Me.txtGewicht.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGewicht.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGewicht.ContextMenuInt = Nothing
        Me.txtGewicht.DisplayMember = ""
        Me.txtGewicht.DisplayText = ""
        Me.txtGewicht.DropDownWidth = 80
        Me.txtGewicht.EingabeToolTip = ""
        Me.txtGewicht.Einheit = "Label1"
        Me.txtGewicht.EinheitWidth = 30
        Me.txtGewicht.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGewicht.FileDialog_FilterIndex = 1
        Me.txtGewicht.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGewicht.FileDialog_ShowNewFolderButton = True
        Me.txtGewicht.ForeColor = System.Drawing.Color.Coral
        Me.txtGewicht.IsButtonEnabled = True
        Me.txtGewicht.IsButtonVisible = False
        Me.txtGewicht.IsCheckForDistinctValues = True
        Me.txtGewicht.IsCheckForListItems = False
        Me.txtGewicht.IsDisableEvents = False
        Me.txtGewicht.IsEinheitVisible = False
        Me.txtGewicht.IsLabelBold = False
        Me.txtGewicht.IsLabelVisible = True
        Me.txtGewicht.IsMultiLine = False
        Me.txtGewicht.IsReadOnly = True
        Me.txtGewicht.IsShowActiveBackColor = False
        Me.txtGewicht.IsShowReadOnlyBackColor = True
        Me.txtGewicht.IsSorted = True
        Me.txtGewicht.IsUseAdjustWidthComboBox = True
        Me.txtGewicht.Label = "Gewicht (g)"
        Me.txtGewicht.LabelWidth = 125
        Me.txtGewicht.Location = New System.Drawing.Point(11, 57)
        Me.txtGewicht.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGewicht.MaxLength = 0
        Me.txtGewicht.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewicht.Name = "txtGewicht"
        Me.txtGewicht.OLEDBConnection = Nothing
        Me.txtGewicht.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGewicht.SelectOnFocus = True
        Me.txtGewicht.SelectSQL = ""
        Me.txtGewicht.Size = New System.Drawing.Size(315, 21)
        Me.txtGewicht.TabIndex = 2
        Me.txtGewicht.TagExt = Nothing
        Me.txtGewicht.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewicht.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtGewicht.TextBackColor = System.Drawing.Color.White
        Me.txtGewicht.TextBorderColor = Nothing
        Me.txtGewicht.TextColor = System.Drawing.Color.Black
        Me.txtGewicht.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGewicht.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGewicht.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGewicht.Value = ""
        Me.txtGewicht.ValueMember = ""
        '
        'txtTeilfederlaenge
        '
        Me.txtTeilfederlaenge.AccessibleName = "Teilfederlänge (mm)"
        Me.txtTeilfederlaenge.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtTeilfederlaenge.AllowedChars = "0123456789,."
        Me.txtTeilfederlaenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTeilfederlaenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTeilfederlaenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTeilfederlaenge.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtTeilfederlaenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtTeilfederlaenge.ButtonImageUser = Nothing
        Me.txtTeilfederlaenge.ButtonTabStop = False
        Me.txtTeilfederlaenge.ButtonToolTip = ""
        Me.txtTeilfederlaenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTeilfederlaenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtTeilfederlaenge.ContextMenuInt = Nothing
        Me.txtTeilfederlaenge.DisplayMember = ""
        Me.txtTeilfederlaenge.DisplayText = ""
        Me.txtTeilfederlaenge.DropDownWidth = 80
        Me.txtTeilfederlaenge.EingabeToolTip = ""
        Me.txtTeilfederlaenge.Einheit = "Label1"
        Me.txtTeilfederlaenge.EinheitWidth = 30
        Me.txtTeilfederlaenge.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtTeilfederlaenge.FileDialog_FilterIndex = 1
        Me.txtTeilfederlaenge.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtTeilfederlaenge.FileDialog_ShowNewFolderButton = True
        Me.txtTeilfederlaenge.ForeColor = System.Drawing.Color.Coral
        Me.txtTeilfederlaenge.IsButtonEnabled = True
        Me.txtTeilfederlaenge.IsButtonVisible = False
        Me.txtTeilfederlaenge.IsCheckForDistinctValues = True
        Me.txtTeilfederlaenge.IsCheckForListItems = False
        Me.txtTeilfederlaenge.IsDisableEvents = False
        Me.txtTeilfederlaenge.IsEinheitVisible = False
        Me.txtTeilfederlaenge.IsLabelBold = False
        Me.txtTeilfederlaenge.IsLabelVisible = True
        Me.txtTeilfederlaenge.IsMultiLine = False
        Me.txtTeilfederlaenge.IsReadOnly = True
        Me.txtTeilfederlaenge.IsShowActiveBackColor = False
        Me.txtTeilfederlaenge.IsShowReadOnlyBackColor = True
        Me.txtTeilfederlaenge.IsSorted = True
        Me.txtTeilfederlaenge.IsUseAdjustWidthComboBox = True
        Me.txtTeilfederlaenge.Label = "Teilfederlänge (mm)"
        Me.txtTeilfederlaenge.LabelWidth = 125
        Me.txtTeilfederlaenge.Location = New System.Drawing.Point(11, 34)
        Me.txtTeilfederlaenge.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTeilfederlaenge.MaxLength = 0
        Me.txtTeilfederlaenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTeilfederlaenge.Name = "txtTeilfederlaenge"
        Me.txtTeilfederlaenge.OLEDBConnection = Nothing
        Me.txtTeilfederlaenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTeilfederlaenge.SelectOnFocus = True
        Me.txtTeilfederlaenge.SelectSQL = ""
        Me.txtTeilfederlaenge.Size = New System.Drawing.Size(315, 21)
        Me.txtTeilfederlaenge.TabIndex = 1
        Me.txtTeilfederlaenge.TagExt = Nothing
        Me.txtTeilfederlaenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTeilfederlaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTeilfederlaenge.TextBackColor = System.Drawing.Color.White
        Me.txtTeilfederlaenge.TextBorderColor = Nothing
        Me.txtTeilfederlaenge.TextColor = System.Drawing.Color.Black
        Me.txtTeilfederlaenge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTeilfederlaenge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTeilfederlaenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTeilfederlaenge.Value = ""
        Me.txtTeilfederlaenge.ValueMember = ""
        '
        'txtFluegellaenge
        '
        Me.txtFluegellaenge.AccessibleName = "Flügellänge (mm)"
        Me.txtFluegellaenge.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFluegellaenge.AllowedChars = "0123456789,."
        Me.txtFluegellaenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFluegellaenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFluegellaenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFluegellaenge.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Image_Earth: Me.txtFluegellaenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Image_Earth
        Me.txtFluegellaenge.ButtonImageUser = Nothing
        Me.txtFluegellaenge.ButtonTabStop = False
        Me.txtFluegellaenge.ButtonToolTip = ""
        Me.txtFluegellaenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFluegellaenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFluegellaenge.ContextMenuInt = Nothing
        Me.txtFluegellaenge.DisplayMember = ""
        Me.txtFluegellaenge.DisplayText = ""
        Me.txtFluegellaenge.DropDownWidth = 80
        Me.txtFluegellaenge.EingabeToolTip = ""
        Me.txtFluegellaenge.Einheit = "Label1"
        Me.txtFluegellaenge.EinheitWidth = 30
        Me.txtFluegellaenge.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFluegellaenge.FileDialog_FilterIndex = 1
        Me.txtFluegellaenge.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFluegellaenge.FileDialog_ShowNewFolderButton = True
        Me.txtFluegellaenge.ForeColor = System.Drawing.Color.Coral
        Me.txtFluegellaenge.IsButtonEnabled = True
        Me.txtFluegellaenge.IsButtonVisible = False
        Me.txtFluegellaenge.IsCheckForDistinctValues = True
        Me.txtFluegellaenge.IsCheckForListItems = False
        Me.txtFluegellaenge.IsDisableEvents = False
        Me.txtFluegellaenge.IsEinheitVisible = False
        Me.txtFluegellaenge.IsLabelBold = False
        Me.txtFluegellaenge.IsLabelVisible = True
        Me.txtFluegellaenge.IsMultiLine = False
        Me.txtFluegellaenge.IsReadOnly = True
        Me.txtFluegellaenge.IsShowActiveBackColor = False
        Me.txtFluegellaenge.IsShowReadOnlyBackColor = True
        Me.txtFluegellaenge.IsSorted = True
        Me.txtFluegellaenge.IsUseAdjustWidthComboBox = True
        Me.txtFluegellaenge.Label = "Flügellänge (mm)"
        Me.txtFluegellaenge.LabelWidth = 125
        Me.txtFluegellaenge.Location = New System.Drawing.Point(11, 11)
        Me.txtFluegellaenge.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFluegellaenge.MaxLength = 0
        Me.txtFluegellaenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFluegellaenge.Name = "txtFluegellaenge"
        Me.txtFluegellaenge.OLEDBConnection = Nothing
        Me.txtFluegellaenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFluegellaenge.SelectOnFocus = True
        Me.txtFluegellaenge.SelectSQL = ""
        Me.txtFluegellaenge.Size = New System.Drawing.Size(315, 21)
        Me.txtFluegellaenge.TabIndex = 0
        Me.txtFluegellaenge.TagExt = Nothing
        Me.txtFluegellaenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFluegellaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFluegellaenge.TextBackColor = System.Drawing.Color.White
        Me.txtFluegellaenge.TextBorderColor = Nothing
        Me.txtFluegellaenge.TextColor = System.Drawing.Color.Black
        Me.txtFluegellaenge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFluegellaenge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFluegellaenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFluegellaenge.Value = ""
        Me.txtFluegellaenge.ValueMember = ""
        '
        'PanelDataWiederfunde
        '
        Me.PanelDataWiederfunde.Controls.Add(Me.HeaderGroupWiederfunde)
        Me.PanelDataWiederfunde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataWiederfunde.Location = New System.Drawing.Point(0, 0)
        Me.PanelDataWiederfunde.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDataWiederfunde.Name = "PanelDataWiederfunde"
        Me.PanelDataWiederfunde.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDataWiederfunde.Size = New System.Drawing.Size(778, 244)
        Me.PanelDataWiederfunde.TabIndex = 6
        '
        'HeaderGroupWiederfunde
        '
        Me.HeaderGroupWiederfunde.AllowButtonSpecToolTips = True
        Me.HeaderGroupWiederfunde.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddWiederfund, Me.cmdColumnSelector, Me.cmdReloadList})
        Me.HeaderGroupWiederfunde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupWiederfunde.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupWiederfunde.HeaderVisibleSecondary = False
        Me.HeaderGroupWiederfunde.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroupWiederfunde.Name = "HeaderGroupWiederfunde"
        '
        'HeaderGroupWiederfunde.Panel
        '
        Me.HeaderGroupWiederfunde.Panel.Controls.Add(Me.GridGroupingControl)
        Me.HeaderGroupWiederfunde.Size = New System.Drawing.Size(778, 244)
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
        ' set aside: GridGroupingEx.eFilterBarModus has no ModeSyncfusion: Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.ModeSyncfusion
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
        ' set aside: GridGroupingEx.eListItemFont has no Font9: Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.Font9
        ' set aside: GridGroupingEx.eListItemSize has no Size3: Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Size3
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.Margin = New System.Windows.Forms.Padding(0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        ' set aside: GridShowCurrentCellBorder has no HideFlashTransient: Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.HideFlashTransient
        Me.GridGroupingControl.Size = New System.Drawing.Size(776, 217)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 6
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.968"
        Me.GridGroupingControl.WantTabKey = False
        '
        'CtlBirdBaseDetails
        '
        Me.CtlBirdBaseDetails.Application = Nothing
        Me.CtlBirdBaseDetails.DisplayMode = NORNERIO.MultiBaseCS.UserControls.BirdBase_Details.eDisplayMode.Map
        Me.CtlBirdBaseDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlBirdBaseDetails.GMap_StatusBarVisible = True
        Me.CtlBirdBaseDetails.GMap_ToolBarVisible = True
        Me.CtlBirdBaseDetails.Location = New System.Drawing.Point(0, 0)
        Me.CtlBirdBaseDetails.Name = "CtlBirdBaseDetails"
        Me.CtlBirdBaseDetails.Size = New System.Drawing.Size(315, 702)
        Me.CtlBirdBaseDetails.TabIndex = 0
        Me.CtlBirdBaseDetails.Wiederfund = Nothing
        '
        'ImageListDruckIcons
        '
        Me.ImageListDruckIcons.ImageStream = CType(resources.GetObject("ImageListDruckIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDruckIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDruckIcons.Images.SetKeyName(0, "Druck_error.png")
        Me.ImageListDruckIcons.Images.SetKeyName(1, "Druck_ok.png")
        Me.ImageListDruckIcons.Images.SetKeyName(2, "printer_ok_19.png")
        '
        'ctlBirdBase
        '
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "ctlBirdBase"
        Me.Size = New System.Drawing.Size(1098, 702)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.SplitterDaten.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDaten.Panel1.ResumeLayout(False)
        CType(Me.SplitterDaten.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDaten.Panel2.ResumeLayout(False)
        CType(Me.SplitterDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterDaten.ResumeLayout(False)
        CType(Me.SplitterEingabeLeft.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterEingabeLeft.Panel1.ResumeLayout(False)
        CType(Me.SplitterEingabeLeft.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterEingabeLeft.Panel2.ResumeLayout(False)
        CType(Me.SplitterEingabeLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterEingabeLeft.ResumeLayout(False)
        CType(Me.PanelDataDatenBottomLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataDatenBottomLeft.ResumeLayout(False)
        CType(Me.Header_Alias.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Alias.Panel.ResumeLayout(False)
        CType(Me.Header_Alias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Alias.ResumeLayout(False)
        CType(Me.GridGroupingControlAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelDataMiddleLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataMiddleLeft.ResumeLayout(False)
        CType(Me.Header_Ortsdaten.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Ortsdaten.Panel.ResumeLayout(False)
        CType(Me.Header_Ortsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Ortsdaten.ResumeLayout(False)
        CType(Me.PanelDataTopLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataTopLeft.ResumeLayout(False)
        CType(Me.Header_Allgemein.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Allgemein.Panel.ResumeLayout(False)
        CType(Me.Header_Allgemein, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Allgemein.ResumeLayout(False)
        CType(Me.SplitterEingabeRight.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterEingabeRight.Panel1.ResumeLayout(False)
        CType(Me.SplitterEingabeRight.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterEingabeRight.Panel2.ResumeLayout(False)
        CType(Me.SplitterEingabeRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterEingabeRight.ResumeLayout(False)
        CType(Me.PanelDataDatenBottomMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataDatenBottomMiddle.ResumeLayout(False)
        CType(Me.Header_Verweise.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Verweise.Panel.ResumeLayout(False)
        CType(Me.Header_Verweise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Verweise.ResumeLayout(False)
        CType(Me.GridGroupingControlVerweise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelDataMiddleMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataMiddleMiddle.ResumeLayout(False)
        CType(Me.Header_Statusangaben.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Statusangaben.Panel.ResumeLayout(False)
        CType(Me.Header_Statusangaben, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Statusangaben.ResumeLayout(False)
        CType(Me.PanelDataTopMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataTopMiddle.ResumeLayout(False)
        CType(Me.Header_Art.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Art.Panel.ResumeLayout(False)
        CType(Me.Header_Art, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Art.ResumeLayout(False)
        CType(Me.PanelDataDatenBottomRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataDatenBottomRight.ResumeLayout(False)
        CType(Me.Header_Bemerkungen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Bemerkungen.Panel.ResumeLayout(False)
        CType(Me.Header_Bemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Bemerkungen.ResumeLayout(False)
        CType(Me.PanelDataMiddleRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataMiddleRight.ResumeLayout(False)
        CType(Me.Header_Sonderkennzeichen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Sonderkennzeichen.Panel.ResumeLayout(False)
        CType(Me.Header_Sonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Sonderkennzeichen.ResumeLayout(False)
        CType(Me.PanelDataTopRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataTopRight.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        CType(Me.PanelDataWiederfunde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataWiederfunde.ResumeLayout(False)
        CType(Me.HeaderGroupWiederfunde.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupWiederfunde.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupWiederfunde, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupWiederfunde.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
