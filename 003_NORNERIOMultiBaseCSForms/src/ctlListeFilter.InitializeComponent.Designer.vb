Partial Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlListeFilter))
        Me.PanelDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtGeprueftInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGeprueftVon = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGeprueftAm = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_NichtBluehend = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_Bluehend = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_Weiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_Maennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_Max = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_Min = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGeschlecht = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtFundtyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtRegion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQuartier = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBiotop = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtMTB = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWeitereBeobachter = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSammlung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQuelle = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBestimmer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.tlpFilter = New System.Windows.Forms.TableLayoutPanel()
        Me.txtAdministrativeEinheit = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZusatzmodul = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtOrtszuordnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGruppe = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtEinheit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNachweisTyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelButton = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblTreffer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdSetFilter2 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdSetFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClearFilter = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRefreshCombos = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFilterFields = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.txtFlagFilter = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.PanelDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDaten.SuspendLayout()
        CType(Me.PanelButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDaten
        '
        Me.PanelDaten.AutoScroll = True
        Me.PanelDaten.Controls.Add(Me.txtFlagFilter)
        Me.PanelDaten.Controls.Add(Me.txtGeprueftInfo)
        Me.PanelDaten.Controls.Add(Me.txtGeprueftVon)
        Me.PanelDaten.Controls.Add(Me.txtGeprueftAm)
        Me.PanelDaten.Controls.Add(Me.txtAnzahl_NichtBluehend)
        Me.PanelDaten.Controls.Add(Me.txtAnzahl_Bluehend)
        Me.PanelDaten.Controls.Add(Me.txtAnzahl_Weiblich)
        Me.PanelDaten.Controls.Add(Me.txtAnzahl_Maennlich)
        Me.PanelDaten.Controls.Add(Me.txtAnzahl_Max)
        Me.PanelDaten.Controls.Add(Me.txtAnzahl_Min)
        Me.PanelDaten.Controls.Add(Me.txtBemerkung)
        Me.PanelDaten.Controls.Add(Me.txtGeschlecht)
        Me.PanelDaten.Controls.Add(Me.txtFundtyp)
        Me.PanelDaten.Controls.Add(Me.txtRegion)
        Me.PanelDaten.Controls.Add(Me.txtQuartier)
        Me.PanelDaten.Controls.Add(Me.txtBiotop)
        Me.PanelDaten.Controls.Add(Me.txtToleranz)
        Me.PanelDaten.Controls.Add(Me.txtMTB)
        Me.PanelDaten.Controls.Add(Me.txtWeitereBeobachter)
        Me.PanelDaten.Controls.Add(Me.txtVerwendung)
        Me.PanelDaten.Controls.Add(Me.txtHerausgabe)
        Me.PanelDaten.Controls.Add(Me.txtSammlung)
        Me.PanelDaten.Controls.Add(Me.txtQuelle)
        Me.PanelDaten.Controls.Add(Me.txtVerhalten)
        Me.PanelDaten.Controls.Add(Me.txtReproduktion)
        Me.PanelDaten.Controls.Add(Me.txtBestimmer)
        Me.PanelDaten.Controls.Add(Me.tlpFilter)
        Me.PanelDaten.Controls.Add(Me.txtAdministrativeEinheit)
        Me.PanelDaten.Controls.Add(Me.txtZusatzmodul)
        Me.PanelDaten.Controls.Add(Me.txtJahr)
        Me.PanelDaten.Controls.Add(Me.txtBeobachter)
        Me.PanelDaten.Controls.Add(Me.txtOrtszuordnung)
        Me.PanelDaten.Controls.Add(Me.txtGruppe)
        Me.PanelDaten.Controls.Add(Me.txtArt)
        Me.PanelDaten.Controls.Add(Me.txtOrtsbezeichnung)
        Me.PanelDaten.Controls.Add(Me.txtQualitaet)
        Me.PanelDaten.Controls.Add(Me.txtEinheit)
        Me.PanelDaten.Controls.Add(Me.txtNachweisTyp)
        Me.PanelDaten.Controls.Add(Me.txtDatum)
        Me.PanelDaten.Controls.Add(Me.txtHerkunft)
        Me.PanelDaten.Controls.Add(Me.PanelButton)
        Me.PanelDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDaten.Location = New System.Drawing.Point(0, 26)
        Me.PanelDaten.Name = "PanelDaten"
        Me.PanelDaten.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.PanelDaten.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelDaten.Size = New System.Drawing.Size(664, 595)
        Me.PanelDaten.TabIndex = 0
        '
        'txtGeprueftInfo
        '
        Me.txtGeprueftInfo.AllowedChars = ""
        Me.txtGeprueftInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeprueftInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeprueftInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeprueftInfo.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeprueftInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeprueftInfo.ButtonImageUser = Nothing
        Me.txtGeprueftInfo.ButtonTabStop = False
        Me.txtGeprueftInfo.ButtonToolTip = ""
        Me.txtGeprueftInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueftInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeprueftInfo.ContextMenuInt = Nothing
        Me.txtGeprueftInfo.DisplayMember = ""
        Me.txtGeprueftInfo.DisplayText = ""
        Me.txtGeprueftInfo.DropDownWidth = 80
        Me.txtGeprueftInfo.EingabeToolTip = ""
        Me.txtGeprueftInfo.Einheit = "Label1"
        Me.txtGeprueftInfo.EinheitWidth = 30
        Me.txtGeprueftInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeprueftInfo.FileDialog_FilterIndex = 1
        Me.txtGeprueftInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeprueftInfo.FileDialog_ShowNewFolderButton = True
        Me.txtGeprueftInfo.ForeColor = System.Drawing.Color.Coral
        Me.txtGeprueftInfo.IsButtonEnabled = True
        Me.txtGeprueftInfo.IsButtonVisible = False
        Me.txtGeprueftInfo.IsCheckForDistinctValues = True
        Me.txtGeprueftInfo.IsCheckForListItems = False
        Me.txtGeprueftInfo.IsDisableEvents = False
        Me.txtGeprueftInfo.IsEinheitVisible = False
        Me.txtGeprueftInfo.IsLabelBold = False
        Me.txtGeprueftInfo.IsLabelVisible = True
        Me.txtGeprueftInfo.IsMultiLine = False
        Me.txtGeprueftInfo.IsReadOnly = False
        Me.txtGeprueftInfo.IsShowActiveBackColor = False
        Me.txtGeprueftInfo.IsShowReadOnlyBackColor = True
        Me.txtGeprueftInfo.IsSorted = True
        Me.txtGeprueftInfo.IsUseAdjustWidthComboBox = True
        Me.txtGeprueftInfo.Label = "Geprüft (Info)"
        Me.txtGeprueftInfo.LabelWidth = 140
        Me.txtGeprueftInfo.Location = New System.Drawing.Point(381, 470)
        Me.txtGeprueftInfo.MaxLength = 21
        Me.txtGeprueftInfo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueftInfo.Name = "txtGeprueftInfo"
        Me.txtGeprueftInfo.OLEDBConnection = Nothing
        Me.txtGeprueftInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeprueftInfo.SelectOnFocus = True
        Me.txtGeprueftInfo.SelectSQL = ""
        Me.txtGeprueftInfo.Size = New System.Drawing.Size(246, 21)
        Me.txtGeprueftInfo.TabIndex = 44
        Me.txtGeprueftInfo.TagExt = Nothing
        Me.txtGeprueftInfo.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueftInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeprueftInfo.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueftInfo.TextBorderColor = Nothing
        Me.txtGeprueftInfo.TextColor = System.Drawing.Color.Black
        Me.txtGeprueftInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueftInfo.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueftInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeprueftInfo.Value = ""
        Me.txtGeprueftInfo.ValueMember = ""
        '
        'txtGeprueftVon
        '
        Me.txtGeprueftVon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeprueftVon.ButtonTabStop = False
        Me.txtGeprueftVon.ButtonToolTip = "Person suchen ..."
        Me.txtGeprueftVon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueftVon.DataFilter = ""
        Me.txtGeprueftVon.DataTable = Nothing
        Me.txtGeprueftVon.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtGeprueftVon.DisplayMember = ""
        Me.txtGeprueftVon.ExcludeSearchColumns = CType(resources.GetObject("txtGeprueftVon.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueftVon.InfoText = ""
        Me.txtGeprueftVon.IsButtonEnabled = True
        Me.txtGeprueftVon.IsClosePopupIfNone = True
        Me.txtGeprueftVon.IsLabelBold = False
        Me.txtGeprueftVon.IsLabelVisible = True
        Me.txtGeprueftVon.IsOpenPopupIfNone = True
        Me.txtGeprueftVon.IsReadOnly = False
        Me.txtGeprueftVon.IsResetTextOnValidate = True
        Me.txtGeprueftVon.IsShowActiveBackColor = False
        Me.txtGeprueftVon.IsShowAllIfNone = True
        Me.txtGeprueftVon.IsShowAllIfOnlyOneLeft = False
        Me.txtGeprueftVon.IsShowInfoTextTooltip = False
        Me.txtGeprueftVon.IsShowListToolTips = True
        Me.txtGeprueftVon.IsShowReadOnlyBackColor = True
        Me.txtGeprueftVon.IsSorted = True
        Me.txtGeprueftVon.Label = "Geprüft von"
        Me.txtGeprueftVon.LabelWidth = 140
        Me.txtGeprueftVon.ListTimerInterval = 200
        Me.txtGeprueftVon.ListToolTipsDelay = 1000
        Me.txtGeprueftVon.ListToolTipsPositionDelta_X = 10
        Me.txtGeprueftVon.ListToolTipsPositionDelta_Y = 24
        Me.txtGeprueftVon.Location = New System.Drawing.Point(381, 440)
        Me.txtGeprueftVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueftVon.Name = "txtGeprueftVon"
        Me.txtGeprueftVon.OnlySearchColumns = CType(resources.GetObject("txtGeprueftVon.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueftVon.OwnerForm = Nothing
        Me.txtGeprueftVon.PopupMinimumWidth = 300
        Me.txtGeprueftVon.SearchInText = True
        Me.txtGeprueftVon.SearchInValueMember = True
        Me.txtGeprueftVon.SearchOnlyDisplayMember = False
        Me.txtGeprueftVon.SelectOnFocus = True
        Me.txtGeprueftVon.Size = New System.Drawing.Size(246, 24)
        Me.txtGeprueftVon.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGeprueftVon.SortedColumn = ""
        Me.txtGeprueftVon.TabIndex = 43
        Me.txtGeprueftVon.TagExt = Nothing
        Me.txtGeprueftVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueftVon.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueftVon.TextBorderColor = Nothing
        Me.txtGeprueftVon.TextColor = System.Drawing.Color.Black
        Me.txtGeprueftVon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueftVon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueftVon.Ticks = CType(0, Long)
        Me.txtGeprueftVon.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtGeprueftVon.Value = ""
        Me.txtGeprueftVon.ValueMember = ""
        Me.txtGeprueftVon.VisibleColumns = CType(resources.GetObject("txtGeprueftVon.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueftVon.WatermarkText = ""
        '
        'txtGeprueftAm
        '
        Me.txtGeprueftAm.AllowedChars = "0123456789.- "
        Me.txtGeprueftAm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeprueftAm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeprueftAm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeprueftAm.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeprueftAm.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeprueftAm.ButtonImageUser = Nothing
        Me.txtGeprueftAm.ButtonTabStop = False
        Me.txtGeprueftAm.ButtonToolTip = ""
        Me.txtGeprueftAm.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueftAm.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGeprueftAm.ContextMenuInt = Nothing
        Me.txtGeprueftAm.DisplayMember = ""
        Me.txtGeprueftAm.DisplayText = ""
        Me.txtGeprueftAm.DropDownWidth = 80
        Me.txtGeprueftAm.EingabeToolTip = ""
        Me.txtGeprueftAm.Einheit = "Label1"
        Me.txtGeprueftAm.EinheitWidth = 30
        Me.txtGeprueftAm.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeprueftAm.FileDialog_FilterIndex = 1
        Me.txtGeprueftAm.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeprueftAm.FileDialog_ShowNewFolderButton = True
        Me.txtGeprueftAm.ForeColor = System.Drawing.Color.Coral
        Me.txtGeprueftAm.IsButtonEnabled = True
        Me.txtGeprueftAm.IsButtonVisible = False
        Me.txtGeprueftAm.IsCheckForDistinctValues = True
        Me.txtGeprueftAm.IsCheckForListItems = False
        Me.txtGeprueftAm.IsDisableEvents = False
        Me.txtGeprueftAm.IsEinheitVisible = False
        Me.txtGeprueftAm.IsLabelBold = False
        Me.txtGeprueftAm.IsLabelVisible = True
        Me.txtGeprueftAm.IsMultiLine = False
        Me.txtGeprueftAm.IsReadOnly = False
        Me.txtGeprueftAm.IsShowActiveBackColor = False
        Me.txtGeprueftAm.IsShowReadOnlyBackColor = True
        Me.txtGeprueftAm.IsSorted = True
        Me.txtGeprueftAm.IsUseAdjustWidthComboBox = True
        Me.txtGeprueftAm.Label = "Geprüft am"
        Me.txtGeprueftAm.LabelWidth = 140
        Me.txtGeprueftAm.Location = New System.Drawing.Point(381, 413)
        Me.txtGeprueftAm.MaxLength = 21
        Me.txtGeprueftAm.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueftAm.Name = "txtGeprueftAm"
        Me.txtGeprueftAm.OLEDBConnection = Nothing
        Me.txtGeprueftAm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeprueftAm.SelectOnFocus = True
        Me.txtGeprueftAm.SelectSQL = ""
        Me.txtGeprueftAm.Size = New System.Drawing.Size(246, 21)
        Me.txtGeprueftAm.TabIndex = 42
        Me.txtGeprueftAm.TagExt = Nothing
        Me.txtGeprueftAm.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueftAm.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeprueftAm.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueftAm.TextBorderColor = Nothing
        Me.txtGeprueftAm.TextColor = System.Drawing.Color.Black
        Me.txtGeprueftAm.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueftAm.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueftAm.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeprueftAm.Value = ""
        Me.txtGeprueftAm.ValueMember = ""
        '
        'txtAnzahl_NichtBluehend
        '
        Me.txtAnzahl_NichtBluehend.AllowedChars = "0123456789<>="
        Me.txtAnzahl_NichtBluehend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl_NichtBluehend.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_NichtBluehend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_NichtBluehend.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_NichtBluehend.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_NichtBluehend.ButtonImageUser = Nothing
        Me.txtAnzahl_NichtBluehend.ButtonTabStop = False
        Me.txtAnzahl_NichtBluehend.ButtonToolTip = ""
        Me.txtAnzahl_NichtBluehend.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_NichtBluehend.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_NichtBluehend.ContextMenuInt = Nothing
        Me.txtAnzahl_NichtBluehend.DisplayMember = ""
        Me.txtAnzahl_NichtBluehend.DisplayText = ""
        Me.txtAnzahl_NichtBluehend.DropDownWidth = 80
        Me.txtAnzahl_NichtBluehend.EingabeToolTip = ""
        Me.txtAnzahl_NichtBluehend.Einheit = "Label1"
        Me.txtAnzahl_NichtBluehend.EinheitWidth = 30
        Me.txtAnzahl_NichtBluehend.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_NichtBluehend.FileDialog_FilterIndex = 1
        Me.txtAnzahl_NichtBluehend.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_NichtBluehend.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_NichtBluehend.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_NichtBluehend.IsButtonEnabled = True
        Me.txtAnzahl_NichtBluehend.IsButtonVisible = False
        Me.txtAnzahl_NichtBluehend.IsCheckForDistinctValues = True
        Me.txtAnzahl_NichtBluehend.IsCheckForListItems = False
        Me.txtAnzahl_NichtBluehend.IsDisableEvents = False
        Me.txtAnzahl_NichtBluehend.IsEinheitVisible = False
        Me.txtAnzahl_NichtBluehend.IsLabelBold = False
        Me.txtAnzahl_NichtBluehend.IsLabelVisible = True
        Me.txtAnzahl_NichtBluehend.IsMultiLine = False
        Me.txtAnzahl_NichtBluehend.IsReadOnly = False
        Me.txtAnzahl_NichtBluehend.IsShowActiveBackColor = False
        Me.txtAnzahl_NichtBluehend.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_NichtBluehend.IsSorted = True
        Me.txtAnzahl_NichtBluehend.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_NichtBluehend.Label = "Anzahl (nicht blühend)"
        Me.txtAnzahl_NichtBluehend.LabelWidth = 140
        Me.txtAnzahl_NichtBluehend.Location = New System.Drawing.Point(381, 386)
        Me.txtAnzahl_NichtBluehend.MaxLength = 4
        Me.txtAnzahl_NichtBluehend.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_NichtBluehend.Name = "txtAnzahl_NichtBluehend"
        Me.txtAnzahl_NichtBluehend.OLEDBConnection = Nothing
        Me.txtAnzahl_NichtBluehend.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_NichtBluehend.SelectOnFocus = True
        Me.txtAnzahl_NichtBluehend.SelectSQL = ""
        Me.txtAnzahl_NichtBluehend.Size = New System.Drawing.Size(246, 21)
        Me.txtAnzahl_NichtBluehend.TabIndex = 41
        Me.txtAnzahl_NichtBluehend.TagExt = Nothing
        Me.txtAnzahl_NichtBluehend.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_NichtBluehend.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_NichtBluehend.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_NichtBluehend.TextBorderColor = Nothing
        Me.txtAnzahl_NichtBluehend.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_NichtBluehend.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_NichtBluehend.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_NichtBluehend.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_NichtBluehend.Value = ""
        Me.txtAnzahl_NichtBluehend.ValueMember = ""
        '
        'txtAnzahl_Bluehend
        '
        Me.txtAnzahl_Bluehend.AllowedChars = "0123456789<>="
        Me.txtAnzahl_Bluehend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl_Bluehend.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_Bluehend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_Bluehend.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_Bluehend.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_Bluehend.ButtonImageUser = Nothing
        Me.txtAnzahl_Bluehend.ButtonTabStop = False
        Me.txtAnzahl_Bluehend.ButtonToolTip = ""
        Me.txtAnzahl_Bluehend.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_Bluehend.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_Bluehend.ContextMenuInt = Nothing
        Me.txtAnzahl_Bluehend.DisplayMember = ""
        Me.txtAnzahl_Bluehend.DisplayText = ""
        Me.txtAnzahl_Bluehend.DropDownWidth = 80
        Me.txtAnzahl_Bluehend.EingabeToolTip = ""
        Me.txtAnzahl_Bluehend.Einheit = "Label1"
        Me.txtAnzahl_Bluehend.EinheitWidth = 30
        Me.txtAnzahl_Bluehend.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_Bluehend.FileDialog_FilterIndex = 1
        Me.txtAnzahl_Bluehend.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_Bluehend.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_Bluehend.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_Bluehend.IsButtonEnabled = True
        Me.txtAnzahl_Bluehend.IsButtonVisible = False
        Me.txtAnzahl_Bluehend.IsCheckForDistinctValues = True
        Me.txtAnzahl_Bluehend.IsCheckForListItems = False
        Me.txtAnzahl_Bluehend.IsDisableEvents = False
        Me.txtAnzahl_Bluehend.IsEinheitVisible = False
        Me.txtAnzahl_Bluehend.IsLabelBold = False
        Me.txtAnzahl_Bluehend.IsLabelVisible = True
        Me.txtAnzahl_Bluehend.IsMultiLine = False
        Me.txtAnzahl_Bluehend.IsReadOnly = False
        Me.txtAnzahl_Bluehend.IsShowActiveBackColor = False
        Me.txtAnzahl_Bluehend.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_Bluehend.IsSorted = True
        Me.txtAnzahl_Bluehend.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_Bluehend.Label = "Anzahl (blühend)"
        Me.txtAnzahl_Bluehend.LabelWidth = 140
        Me.txtAnzahl_Bluehend.Location = New System.Drawing.Point(381, 359)
        Me.txtAnzahl_Bluehend.MaxLength = 4
        Me.txtAnzahl_Bluehend.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_Bluehend.Name = "txtAnzahl_Bluehend"
        Me.txtAnzahl_Bluehend.OLEDBConnection = Nothing
        Me.txtAnzahl_Bluehend.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_Bluehend.SelectOnFocus = True
        Me.txtAnzahl_Bluehend.SelectSQL = ""
        Me.txtAnzahl_Bluehend.Size = New System.Drawing.Size(246, 21)
        Me.txtAnzahl_Bluehend.TabIndex = 40
        Me.txtAnzahl_Bluehend.TagExt = Nothing
        Me.txtAnzahl_Bluehend.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Bluehend.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_Bluehend.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Bluehend.TextBorderColor = Nothing
        Me.txtAnzahl_Bluehend.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_Bluehend.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_Bluehend.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_Bluehend.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_Bluehend.Value = ""
        Me.txtAnzahl_Bluehend.ValueMember = ""
        '
        'txtAnzahl_Weiblich
        '
        Me.txtAnzahl_Weiblich.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtAnzahl_Weiblich.AllowedChars = "0123456789<>="
        Me.txtAnzahl_Weiblich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl_Weiblich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_Weiblich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_Weiblich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_Weiblich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_Weiblich.ButtonImageUser = Nothing
        Me.txtAnzahl_Weiblich.ButtonTabStop = False
        Me.txtAnzahl_Weiblich.ButtonToolTip = ""
        Me.txtAnzahl_Weiblich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_Weiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_Weiblich.ContextMenuInt = Nothing
        Me.txtAnzahl_Weiblich.DisplayMember = ""
        Me.txtAnzahl_Weiblich.DisplayText = ""
        Me.txtAnzahl_Weiblich.DropDownWidth = 80
        Me.txtAnzahl_Weiblich.EingabeToolTip = ""
        Me.txtAnzahl_Weiblich.Einheit = "Label1"
        Me.txtAnzahl_Weiblich.EinheitWidth = 30
        Me.txtAnzahl_Weiblich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_Weiblich.FileDialog_FilterIndex = 1
        Me.txtAnzahl_Weiblich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_Weiblich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_Weiblich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_Weiblich.IsButtonEnabled = True
        Me.txtAnzahl_Weiblich.IsButtonVisible = False
        Me.txtAnzahl_Weiblich.IsCheckForDistinctValues = True
        Me.txtAnzahl_Weiblich.IsCheckForListItems = False
        Me.txtAnzahl_Weiblich.IsDisableEvents = False
        Me.txtAnzahl_Weiblich.IsEinheitVisible = False
        Me.txtAnzahl_Weiblich.IsLabelBold = False
        Me.txtAnzahl_Weiblich.IsLabelVisible = True
        Me.txtAnzahl_Weiblich.IsMultiLine = False
        Me.txtAnzahl_Weiblich.IsReadOnly = False
        Me.txtAnzahl_Weiblich.IsShowActiveBackColor = False
        Me.txtAnzahl_Weiblich.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_Weiblich.IsSorted = True
        Me.txtAnzahl_Weiblich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_Weiblich.Label = "Anzahl (weiblich)"
        Me.txtAnzahl_Weiblich.LabelWidth = 140
        Me.txtAnzahl_Weiblich.Location = New System.Drawing.Point(381, 332)
        Me.txtAnzahl_Weiblich.MaxLength = 4
        Me.txtAnzahl_Weiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_Weiblich.Name = "txtAnzahl_Weiblich"
        Me.txtAnzahl_Weiblich.OLEDBConnection = Nothing
        Me.txtAnzahl_Weiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_Weiblich.SelectOnFocus = True
        Me.txtAnzahl_Weiblich.SelectSQL = ""
        Me.txtAnzahl_Weiblich.Size = New System.Drawing.Size(246, 21)
        Me.txtAnzahl_Weiblich.TabIndex = 39
        Me.txtAnzahl_Weiblich.TagExt = Nothing
        Me.txtAnzahl_Weiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Weiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_Weiblich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Weiblich.TextBorderColor = Nothing
        Me.txtAnzahl_Weiblich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_Weiblich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_Weiblich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_Weiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_Weiblich.Value = ""
        Me.txtAnzahl_Weiblich.ValueMember = ""
        '
        'txtAnzahl_Maennlich
        '
        Me.txtAnzahl_Maennlich.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtAnzahl_Maennlich.AllowedChars = "0123456789<>="
        Me.txtAnzahl_Maennlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl_Maennlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_Maennlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_Maennlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_Maennlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_Maennlich.ButtonImageUser = Nothing
        Me.txtAnzahl_Maennlich.ButtonTabStop = False
        Me.txtAnzahl_Maennlich.ButtonToolTip = ""
        Me.txtAnzahl_Maennlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_Maennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_Maennlich.ContextMenuInt = Nothing
        Me.txtAnzahl_Maennlich.DisplayMember = ""
        Me.txtAnzahl_Maennlich.DisplayText = ""
        Me.txtAnzahl_Maennlich.DropDownWidth = 80
        Me.txtAnzahl_Maennlich.EingabeToolTip = ""
        Me.txtAnzahl_Maennlich.Einheit = "Label1"
        Me.txtAnzahl_Maennlich.EinheitWidth = 30
        Me.txtAnzahl_Maennlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_Maennlich.FileDialog_FilterIndex = 1
        Me.txtAnzahl_Maennlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_Maennlich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_Maennlich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_Maennlich.IsButtonEnabled = True
        Me.txtAnzahl_Maennlich.IsButtonVisible = False
        Me.txtAnzahl_Maennlich.IsCheckForDistinctValues = True
        Me.txtAnzahl_Maennlich.IsCheckForListItems = False
        Me.txtAnzahl_Maennlich.IsDisableEvents = False
        Me.txtAnzahl_Maennlich.IsEinheitVisible = False
        Me.txtAnzahl_Maennlich.IsLabelBold = False
        Me.txtAnzahl_Maennlich.IsLabelVisible = True
        Me.txtAnzahl_Maennlich.IsMultiLine = False
        Me.txtAnzahl_Maennlich.IsReadOnly = False
        Me.txtAnzahl_Maennlich.IsShowActiveBackColor = False
        Me.txtAnzahl_Maennlich.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_Maennlich.IsSorted = True
        Me.txtAnzahl_Maennlich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_Maennlich.Label = "Anzahl (männlich)"
        Me.txtAnzahl_Maennlich.LabelWidth = 140
        Me.txtAnzahl_Maennlich.Location = New System.Drawing.Point(381, 305)
        Me.txtAnzahl_Maennlich.MaxLength = 4
        Me.txtAnzahl_Maennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_Maennlich.Name = "txtAnzahl_Maennlich"
        Me.txtAnzahl_Maennlich.OLEDBConnection = Nothing
        Me.txtAnzahl_Maennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_Maennlich.SelectOnFocus = True
        Me.txtAnzahl_Maennlich.SelectSQL = ""
        Me.txtAnzahl_Maennlich.Size = New System.Drawing.Size(246, 21)
        Me.txtAnzahl_Maennlich.TabIndex = 38
        Me.txtAnzahl_Maennlich.TagExt = Nothing
        Me.txtAnzahl_Maennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Maennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_Maennlich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Maennlich.TextBorderColor = Nothing
        Me.txtAnzahl_Maennlich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_Maennlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_Maennlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_Maennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_Maennlich.Value = ""
        Me.txtAnzahl_Maennlich.ValueMember = ""
        '
        'txtAnzahl_Max
        '
        Me.txtAnzahl_Max.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtAnzahl_Max.AllowedChars = "0123456789<>="
        Me.txtAnzahl_Max.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl_Max.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_Max.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_Max.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_Max.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_Max.ButtonImageUser = Nothing
        Me.txtAnzahl_Max.ButtonTabStop = False
        Me.txtAnzahl_Max.ButtonToolTip = ""
        Me.txtAnzahl_Max.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_Max.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_Max.ContextMenuInt = Nothing
        Me.txtAnzahl_Max.DisplayMember = ""
        Me.txtAnzahl_Max.DisplayText = ""
        Me.txtAnzahl_Max.DropDownWidth = 80
        Me.txtAnzahl_Max.EingabeToolTip = ""
        Me.txtAnzahl_Max.Einheit = "Label1"
        Me.txtAnzahl_Max.EinheitWidth = 30
        Me.txtAnzahl_Max.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_Max.FileDialog_FilterIndex = 1
        Me.txtAnzahl_Max.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_Max.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_Max.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_Max.IsButtonEnabled = True
        Me.txtAnzahl_Max.IsButtonVisible = False
        Me.txtAnzahl_Max.IsCheckForDistinctValues = True
        Me.txtAnzahl_Max.IsCheckForListItems = False
        Me.txtAnzahl_Max.IsDisableEvents = False
        Me.txtAnzahl_Max.IsEinheitVisible = False
        Me.txtAnzahl_Max.IsLabelBold = False
        Me.txtAnzahl_Max.IsLabelVisible = True
        Me.txtAnzahl_Max.IsMultiLine = False
        Me.txtAnzahl_Max.IsReadOnly = False
        Me.txtAnzahl_Max.IsShowActiveBackColor = False
        Me.txtAnzahl_Max.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_Max.IsSorted = True
        Me.txtAnzahl_Max.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_Max.Label = "Anzahl (Maximum)"
        Me.txtAnzahl_Max.LabelWidth = 140
        Me.txtAnzahl_Max.Location = New System.Drawing.Point(381, 278)
        Me.txtAnzahl_Max.MaxLength = 4
        Me.txtAnzahl_Max.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_Max.Name = "txtAnzahl_Max"
        Me.txtAnzahl_Max.OLEDBConnection = Nothing
        Me.txtAnzahl_Max.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_Max.SelectOnFocus = True
        Me.txtAnzahl_Max.SelectSQL = ""
        Me.txtAnzahl_Max.Size = New System.Drawing.Size(246, 21)
        Me.txtAnzahl_Max.TabIndex = 37
        Me.txtAnzahl_Max.TagExt = Nothing
        Me.txtAnzahl_Max.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_Max.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Max.TextBorderColor = Nothing
        Me.txtAnzahl_Max.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_Max.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_Max.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_Max.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_Max.Value = ""
        Me.txtAnzahl_Max.ValueMember = ""
        '
        'txtAnzahl_Min
        '
        Me.txtAnzahl_Min.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtAnzahl_Min.AllowedChars = "0123456789<>="
        Me.txtAnzahl_Min.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl_Min.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl_Min.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl_Min.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl_Min.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl_Min.ButtonImageUser = Nothing
        Me.txtAnzahl_Min.ButtonTabStop = False
        Me.txtAnzahl_Min.ButtonToolTip = ""
        Me.txtAnzahl_Min.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl_Min.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahl_Min.ContextMenuInt = Nothing
        Me.txtAnzahl_Min.DisplayMember = ""
        Me.txtAnzahl_Min.DisplayText = ""
        Me.txtAnzahl_Min.DropDownWidth = 80
        Me.txtAnzahl_Min.EingabeToolTip = ""
        Me.txtAnzahl_Min.Einheit = "Label1"
        Me.txtAnzahl_Min.EinheitWidth = 30
        Me.txtAnzahl_Min.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahl_Min.FileDialog_FilterIndex = 1
        Me.txtAnzahl_Min.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahl_Min.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahl_Min.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl_Min.IsButtonEnabled = True
        Me.txtAnzahl_Min.IsButtonVisible = False
        Me.txtAnzahl_Min.IsCheckForDistinctValues = True
        Me.txtAnzahl_Min.IsCheckForListItems = False
        Me.txtAnzahl_Min.IsDisableEvents = False
        Me.txtAnzahl_Min.IsEinheitVisible = False
        Me.txtAnzahl_Min.IsLabelBold = False
        Me.txtAnzahl_Min.IsLabelVisible = True
        Me.txtAnzahl_Min.IsMultiLine = False
        Me.txtAnzahl_Min.IsReadOnly = False
        Me.txtAnzahl_Min.IsShowActiveBackColor = False
        Me.txtAnzahl_Min.IsShowReadOnlyBackColor = True
        Me.txtAnzahl_Min.IsSorted = True
        Me.txtAnzahl_Min.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl_Min.Label = "Anzahl"
        Me.txtAnzahl_Min.LabelWidth = 140
        Me.txtAnzahl_Min.Location = New System.Drawing.Point(381, 251)
        Me.txtAnzahl_Min.MaxLength = 4
        Me.txtAnzahl_Min.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl_Min.Name = "txtAnzahl_Min"
        Me.txtAnzahl_Min.OLEDBConnection = Nothing
        Me.txtAnzahl_Min.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl_Min.SelectOnFocus = True
        Me.txtAnzahl_Min.SelectSQL = ""
        Me.txtAnzahl_Min.Size = New System.Drawing.Size(246, 21)
        Me.txtAnzahl_Min.TabIndex = 36
        Me.txtAnzahl_Min.TagExt = Nothing
        Me.txtAnzahl_Min.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl_Min.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl_Min.TextBorderColor = Nothing
        Me.txtAnzahl_Min.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl_Min.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahl_Min.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahl_Min.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl_Min.Value = ""
        Me.txtAnzahl_Min.ValueMember = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonImageUser = Nothing
        Me.txtBemerkung.ButtonTabStop = False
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
        Me.txtBemerkung.IsMultiLine = False
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 140
        Me.txtBemerkung.Location = New System.Drawing.Point(381, 224)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(246, 21)
        Me.txtBemerkung.TabIndex = 35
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
        'txtGeschlecht
        '
        Me.txtGeschlecht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeschlecht.ButtonTabStop = False
        Me.txtGeschlecht.ButtonToolTip = "Toleranz suchen ..."
        Me.txtGeschlecht.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeschlecht.DataFilter = ""
        Me.txtGeschlecht.DataTable = Nothing
        Me.txtGeschlecht.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtGeschlecht.DisplayMember = ""
        Me.txtGeschlecht.ExcludeSearchColumns = CType(resources.GetObject("txtGeschlecht.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.InfoText = ""
        Me.txtGeschlecht.IsButtonEnabled = True
        Me.txtGeschlecht.IsClosePopupIfNone = True
        Me.txtGeschlecht.IsLabelBold = False
        Me.txtGeschlecht.IsLabelVisible = True
        Me.txtGeschlecht.IsOpenPopupIfNone = True
        Me.txtGeschlecht.IsReadOnly = False
        Me.txtGeschlecht.IsResetTextOnValidate = True
        Me.txtGeschlecht.IsShowActiveBackColor = False
        Me.txtGeschlecht.IsShowAllIfNone = True
        Me.txtGeschlecht.IsShowAllIfOnlyOneLeft = False
        Me.txtGeschlecht.IsShowInfoTextTooltip = False
        Me.txtGeschlecht.IsShowListToolTips = True
        Me.txtGeschlecht.IsShowReadOnlyBackColor = True
        Me.txtGeschlecht.IsSorted = True
        Me.txtGeschlecht.Label = "Geschlecht"
        Me.txtGeschlecht.LabelWidth = 140
        Me.txtGeschlecht.ListTimerInterval = 200
        Me.txtGeschlecht.ListToolTipsDelay = 1000
        Me.txtGeschlecht.ListToolTipsPositionDelta_X = 10
        Me.txtGeschlecht.ListToolTipsPositionDelta_Y = 24
        Me.txtGeschlecht.Location = New System.Drawing.Point(381, 197)
        Me.txtGeschlecht.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeschlecht.Name = "txtGeschlecht"
        Me.txtGeschlecht.OnlySearchColumns = CType(resources.GetObject("txtGeschlecht.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.OwnerForm = Nothing
        Me.txtGeschlecht.PopupMinimumWidth = 300
        Me.txtGeschlecht.SearchInText = True
        Me.txtGeschlecht.SearchInValueMember = True
        Me.txtGeschlecht.SearchOnlyDisplayMember = False
        Me.txtGeschlecht.SelectOnFocus = True
        Me.txtGeschlecht.Size = New System.Drawing.Size(246, 24)
        Me.txtGeschlecht.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGeschlecht.SortedColumn = ""
        Me.txtGeschlecht.TabIndex = 34
        Me.txtGeschlecht.TagExt = Nothing
        Me.txtGeschlecht.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextBorderColor = Nothing
        Me.txtGeschlecht.TextColor = System.Drawing.Color.Black
        Me.txtGeschlecht.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeschlecht.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeschlecht.Ticks = CType(0, Long)
        Me.txtGeschlecht.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtGeschlecht.Value = ""
        Me.txtGeschlecht.ValueMember = ""
        Me.txtGeschlecht.VisibleColumns = CType(resources.GetObject("txtGeschlecht.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.WatermarkText = ""
        '
        'txtFundtyp
        '
        Me.txtFundtyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundtyp.ButtonTabStop = False
        Me.txtFundtyp.ButtonToolTip = "Toleranz suchen ..."
        Me.txtFundtyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundtyp.DataFilter = ""
        Me.txtFundtyp.DataTable = Nothing
        Me.txtFundtyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtFundtyp.DisplayMember = ""
        Me.txtFundtyp.ExcludeSearchColumns = CType(resources.GetObject("txtFundtyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundtyp.InfoText = ""
        Me.txtFundtyp.IsButtonEnabled = True
        Me.txtFundtyp.IsClosePopupIfNone = True
        Me.txtFundtyp.IsLabelBold = False
        Me.txtFundtyp.IsLabelVisible = True
        Me.txtFundtyp.IsOpenPopupIfNone = True
        Me.txtFundtyp.IsReadOnly = False
        Me.txtFundtyp.IsResetTextOnValidate = True
        Me.txtFundtyp.IsShowActiveBackColor = False
        Me.txtFundtyp.IsShowAllIfNone = True
        Me.txtFundtyp.IsShowAllIfOnlyOneLeft = False
        Me.txtFundtyp.IsShowInfoTextTooltip = False
        Me.txtFundtyp.IsShowListToolTips = True
        Me.txtFundtyp.IsShowReadOnlyBackColor = True
        Me.txtFundtyp.IsSorted = True
        Me.txtFundtyp.Label = "Fundtyp"
        Me.txtFundtyp.LabelWidth = 140
        Me.txtFundtyp.ListTimerInterval = 200
        Me.txtFundtyp.ListToolTipsDelay = 1000
        Me.txtFundtyp.ListToolTipsPositionDelta_X = 10
        Me.txtFundtyp.ListToolTipsPositionDelta_Y = 24
        Me.txtFundtyp.Location = New System.Drawing.Point(381, 168)
        Me.txtFundtyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundtyp.Name = "txtFundtyp"
        Me.txtFundtyp.OnlySearchColumns = CType(resources.GetObject("txtFundtyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundtyp.OwnerForm = Nothing
        Me.txtFundtyp.PopupMinimumWidth = 300
        Me.txtFundtyp.SearchInText = True
        Me.txtFundtyp.SearchInValueMember = True
        Me.txtFundtyp.SearchOnlyDisplayMember = False
        Me.txtFundtyp.SelectOnFocus = True
        Me.txtFundtyp.Size = New System.Drawing.Size(246, 24)
        Me.txtFundtyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundtyp.SortedColumn = ""
        Me.txtFundtyp.TabIndex = 33
        Me.txtFundtyp.TagExt = Nothing
        Me.txtFundtyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundtyp.TextBackColor = System.Drawing.Color.White
        Me.txtFundtyp.TextBorderColor = Nothing
        Me.txtFundtyp.TextColor = System.Drawing.Color.Black
        Me.txtFundtyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundtyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundtyp.Ticks = CType(0, Long)
        Me.txtFundtyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtFundtyp.Value = ""
        Me.txtFundtyp.ValueMember = ""
        Me.txtFundtyp.VisibleColumns = CType(resources.GetObject("txtFundtyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundtyp.WatermarkText = ""
        '
        'txtRegion
        '
        Me.txtRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegion.ButtonTabStop = False
        Me.txtRegion.ButtonToolTip = "Region suchen ..."
        Me.txtRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion.DataFilter = ""
        Me.txtRegion.DataTable = Nothing
        Me.txtRegion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtRegion.DisplayMember = ""
        Me.txtRegion.ExcludeSearchColumns = CType(resources.GetObject("txtRegion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegion.InfoText = ""
        Me.txtRegion.IsButtonEnabled = True
        Me.txtRegion.IsClosePopupIfNone = True
        Me.txtRegion.IsLabelBold = False
        Me.txtRegion.IsLabelVisible = True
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
        Me.txtRegion.ListTimerInterval = 200
        Me.txtRegion.ListToolTipsDelay = 1000
        Me.txtRegion.ListToolTipsPositionDelta_X = 10
        Me.txtRegion.ListToolTipsPositionDelta_Y = 24
        Me.txtRegion.Location = New System.Drawing.Point(381, 138)
        Me.txtRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.OnlySearchColumns = CType(resources.GetObject("txtRegion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegion.OwnerForm = Nothing
        Me.txtRegion.PopupMinimumWidth = 300
        Me.txtRegion.SearchInText = True
        Me.txtRegion.SearchInValueMember = True
        Me.txtRegion.SearchOnlyDisplayMember = False
        Me.txtRegion.SelectOnFocus = True
        Me.txtRegion.Size = New System.Drawing.Size(246, 24)
        Me.txtRegion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRegion.SortedColumn = ""
        Me.txtRegion.TabIndex = 32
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
        'txtQuartier
        '
        Me.txtQuartier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuartier.ButtonTabStop = False
        Me.txtQuartier.ButtonToolTip = "Quartiertyp suchen ..."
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
        Me.txtQuartier.LabelWidth = 140
        Me.txtQuartier.ListTimerInterval = 200
        Me.txtQuartier.ListToolTipsDelay = 1000
        Me.txtQuartier.ListToolTipsPositionDelta_X = 10
        Me.txtQuartier.ListToolTipsPositionDelta_Y = 24
        Me.txtQuartier.Location = New System.Drawing.Point(381, 108)
        Me.txtQuartier.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQuartier.Name = "txtQuartier"
        Me.txtQuartier.OnlySearchColumns = CType(resources.GetObject("txtQuartier.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.OwnerForm = Nothing
        Me.txtQuartier.PopupMinimumWidth = 300
        Me.txtQuartier.SearchInText = True
        Me.txtQuartier.SearchInValueMember = True
        Me.txtQuartier.SearchOnlyDisplayMember = False
        Me.txtQuartier.SelectOnFocus = True
        Me.txtQuartier.Size = New System.Drawing.Size(246, 24)
        Me.txtQuartier.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuartier.SortedColumn = ""
        Me.txtQuartier.TabIndex = 31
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
        'txtBiotop
        '
        Me.txtBiotop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBiotop.ButtonTabStop = False
        Me.txtBiotop.ButtonToolTip = "Biotop suchen ..."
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
        Me.txtBiotop.LabelWidth = 140
        Me.txtBiotop.ListTimerInterval = 200
        Me.txtBiotop.ListToolTipsDelay = 1000
        Me.txtBiotop.ListToolTipsPositionDelta_X = 10
        Me.txtBiotop.ListToolTipsPositionDelta_Y = 24
        Me.txtBiotop.Location = New System.Drawing.Point(381, 84)
        Me.txtBiotop.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.OnlySearchColumns = CType(resources.GetObject("txtBiotop.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.OwnerForm = Nothing
        Me.txtBiotop.PopupMinimumWidth = 300
        Me.txtBiotop.SearchInText = True
        Me.txtBiotop.SearchInValueMember = True
        Me.txtBiotop.SearchOnlyDisplayMember = False
        Me.txtBiotop.SelectOnFocus = True
        Me.txtBiotop.Size = New System.Drawing.Size(246, 24)
        Me.txtBiotop.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBiotop.SortedColumn = ""
        Me.txtBiotop.TabIndex = 30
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
        'txtToleranz
        '
        Me.txtToleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToleranz.ButtonTabStop = False
        Me.txtToleranz.ButtonToolTip = "Toleranz suchen ..."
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
        Me.txtToleranz.LabelWidth = 140
        Me.txtToleranz.ListTimerInterval = 200
        Me.txtToleranz.ListToolTipsDelay = 1000
        Me.txtToleranz.ListToolTipsPositionDelta_X = 10
        Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
        Me.txtToleranz.Location = New System.Drawing.Point(381, 60)
        Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.OnlySearchColumns = CType(resources.GetObject("txtToleranz.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtToleranz.OwnerForm = Nothing
        Me.txtToleranz.PopupMinimumWidth = 300
        Me.txtToleranz.SearchInText = True
        Me.txtToleranz.SearchInValueMember = True
        Me.txtToleranz.SearchOnlyDisplayMember = False
        Me.txtToleranz.SelectOnFocus = True
        Me.txtToleranz.Size = New System.Drawing.Size(246, 24)
        Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtToleranz.SortedColumn = ""
        Me.txtToleranz.TabIndex = 29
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
        'txtMTB
        '
        Me.txtMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtMTB.AllowedChars = "0123456789"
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
        Me.txtMTB.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
        Me.txtMTB.IsLabelVisible = True
        Me.txtMTB.IsMultiLine = False
        Me.txtMTB.IsReadOnly = False
        Me.txtMTB.IsShowActiveBackColor = False
        Me.txtMTB.IsShowReadOnlyBackColor = True
        Me.txtMTB.IsSorted = True
        Me.txtMTB.IsUseAdjustWidthComboBox = True
        Me.txtMTB.Label = "MTB"
        Me.txtMTB.LabelWidth = 140
        Me.txtMTB.Location = New System.Drawing.Point(381, 35)
        Me.txtMTB.MaxLength = 4
        Me.txtMTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.OLEDBConnection = Nothing
        Me.txtMTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMTB.SelectOnFocus = True
        Me.txtMTB.SelectSQL = ""
        Me.txtMTB.Size = New System.Drawing.Size(246, 21)
        Me.txtMTB.TabIndex = 28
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
        'txtWeitereBeobachter
        '
        Me.txtWeitereBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtWeitereBeobachter.AllowedChars = ""
        Me.txtWeitereBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWeitereBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWeitereBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWeitereBeobachter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWeitereBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWeitereBeobachter.ButtonImageUser = Nothing
        Me.txtWeitereBeobachter.ButtonTabStop = False
        Me.txtWeitereBeobachter.ButtonToolTip = ""
        Me.txtWeitereBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWeitereBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWeitereBeobachter.ContextMenuInt = Nothing
        Me.txtWeitereBeobachter.DisplayMember = ""
        Me.txtWeitereBeobachter.DisplayText = ""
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
        Me.txtWeitereBeobachter.IsLabelVisible = True
        Me.txtWeitereBeobachter.IsMultiLine = False
        Me.txtWeitereBeobachter.IsReadOnly = False
        Me.txtWeitereBeobachter.IsShowActiveBackColor = False
        Me.txtWeitereBeobachter.IsShowReadOnlyBackColor = True
        Me.txtWeitereBeobachter.IsSorted = True
        Me.txtWeitereBeobachter.IsUseAdjustWidthComboBox = True
        Me.txtWeitereBeobachter.Label = "Weitere Beobachter"
        Me.txtWeitereBeobachter.LabelWidth = 140
        Me.txtWeitereBeobachter.Location = New System.Drawing.Point(381, 8)
        Me.txtWeitereBeobachter.MaxLength = 0
        Me.txtWeitereBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWeitereBeobachter.Name = "txtWeitereBeobachter"
        Me.txtWeitereBeobachter.OLEDBConnection = Nothing
        Me.txtWeitereBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWeitereBeobachter.SelectOnFocus = True
        Me.txtWeitereBeobachter.SelectSQL = ""
        Me.txtWeitereBeobachter.Size = New System.Drawing.Size(246, 21)
        Me.txtWeitereBeobachter.TabIndex = 27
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
        'txtVerwendung
        '
        Me.txtVerwendung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerwendung.ButtonTabStop = False
        Me.txtVerwendung.ButtonToolTip = "Verwendung suchen ..."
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
        Me.txtVerwendung.IsLabelVisible = True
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
        Me.txtVerwendung.LabelWidth = 140
        Me.txtVerwendung.ListTimerInterval = 200
        Me.txtVerwendung.ListToolTipsDelay = 1000
        Me.txtVerwendung.ListToolTipsPositionDelta_X = 10
        Me.txtVerwendung.ListToolTipsPositionDelta_Y = 24
        Me.txtVerwendung.Location = New System.Drawing.Point(97, 499)
        Me.txtVerwendung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.OnlySearchColumns = CType(resources.GetObject("txtVerwendung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.OwnerForm = Nothing
        Me.txtVerwendung.PopupMinimumWidth = 300
        Me.txtVerwendung.SearchInText = True
        Me.txtVerwendung.SearchInValueMember = True
        Me.txtVerwendung.SearchOnlyDisplayMember = False
        Me.txtVerwendung.SelectOnFocus = True
        Me.txtVerwendung.Size = New System.Drawing.Size(246, 24)
        Me.txtVerwendung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerwendung.SortedColumn = ""
        Me.txtVerwendung.TabIndex = 26
        Me.txtVerwendung.TagExt = Nothing
        Me.txtVerwendung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBorderColor = Nothing
        Me.txtVerwendung.TextColor = System.Drawing.Color.Black
        Me.txtVerwendung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerwendung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerwendung.Ticks = CType(0, Long)
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtVerwendung.Value = ""
        Me.txtVerwendung.ValueMember = ""
        Me.txtVerwendung.VisibleColumns = CType(resources.GetObject("txtVerwendung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.WatermarkText = ""
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerausgabe.ButtonTabStop = False
        Me.txtHerausgabe.ButtonToolTip = "Herausgabe suchen ..."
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
        Me.txtHerausgabe.IsLabelVisible = True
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
        Me.txtHerausgabe.LabelWidth = 140
        Me.txtHerausgabe.ListTimerInterval = 200
        Me.txtHerausgabe.ListToolTipsDelay = 1000
        Me.txtHerausgabe.ListToolTipsPositionDelta_X = 10
        Me.txtHerausgabe.ListToolTipsPositionDelta_Y = 24
        Me.txtHerausgabe.Location = New System.Drawing.Point(97, 475)
        Me.txtHerausgabe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.OnlySearchColumns = CType(resources.GetObject("txtHerausgabe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.OwnerForm = Nothing
        Me.txtHerausgabe.PopupMinimumWidth = 300
        Me.txtHerausgabe.SearchInText = True
        Me.txtHerausgabe.SearchInValueMember = True
        Me.txtHerausgabe.SearchOnlyDisplayMember = False
        Me.txtHerausgabe.SelectOnFocus = True
        Me.txtHerausgabe.Size = New System.Drawing.Size(246, 24)
        Me.txtHerausgabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerausgabe.SortedColumn = ""
        Me.txtHerausgabe.TabIndex = 25
        Me.txtHerausgabe.TagExt = Nothing
        Me.txtHerausgabe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBorderColor = Nothing
        Me.txtHerausgabe.TextColor = System.Drawing.Color.Black
        Me.txtHerausgabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerausgabe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerausgabe.Ticks = CType(0, Long)
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHerausgabe.Value = ""
        Me.txtHerausgabe.ValueMember = ""
        Me.txtHerausgabe.VisibleColumns = CType(resources.GetObject("txtHerausgabe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.WatermarkText = ""
        '
        'txtSammlung
        '
        Me.txtSammlung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSammlung.ButtonTabStop = False
        Me.txtSammlung.ButtonToolTip = "Sammlung suchen ..."
        Me.txtSammlung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSammlung.DataFilter = ""
        Me.txtSammlung.DataTable = Nothing
        Me.txtSammlung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSammlung.DisplayMember = ""
        Me.txtSammlung.ExcludeSearchColumns = CType(resources.GetObject("txtSammlung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.InfoText = ""
        Me.txtSammlung.IsButtonEnabled = True
        Me.txtSammlung.IsClosePopupIfNone = True
        Me.txtSammlung.IsLabelBold = False
        Me.txtSammlung.IsLabelVisible = True
        Me.txtSammlung.IsOpenPopupIfNone = True
        Me.txtSammlung.IsReadOnly = False
        Me.txtSammlung.IsResetTextOnValidate = True
        Me.txtSammlung.IsShowActiveBackColor = False
        Me.txtSammlung.IsShowAllIfNone = True
        Me.txtSammlung.IsShowAllIfOnlyOneLeft = False
        Me.txtSammlung.IsShowInfoTextTooltip = False
        Me.txtSammlung.IsShowListToolTips = True
        Me.txtSammlung.IsShowReadOnlyBackColor = True
        Me.txtSammlung.IsSorted = True
        Me.txtSammlung.Label = "Sammlung"
        Me.txtSammlung.LabelWidth = 140
        Me.txtSammlung.ListTimerInterval = 200
        Me.txtSammlung.ListToolTipsDelay = 1000
        Me.txtSammlung.ListToolTipsPositionDelta_X = 10
        Me.txtSammlung.ListToolTipsPositionDelta_Y = 24
        Me.txtSammlung.Location = New System.Drawing.Point(97, 451)
        Me.txtSammlung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.OnlySearchColumns = CType(resources.GetObject("txtSammlung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.OwnerForm = Nothing
        Me.txtSammlung.PopupMinimumWidth = 300
        Me.txtSammlung.SearchInText = True
        Me.txtSammlung.SearchInValueMember = True
        Me.txtSammlung.SearchOnlyDisplayMember = False
        Me.txtSammlung.SelectOnFocus = True
        Me.txtSammlung.Size = New System.Drawing.Size(246, 24)
        Me.txtSammlung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSammlung.SortedColumn = ""
        Me.txtSammlung.TabIndex = 24
        Me.txtSammlung.TagExt = Nothing
        Me.txtSammlung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextBorderColor = Nothing
        Me.txtSammlung.TextColor = System.Drawing.Color.Black
        Me.txtSammlung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSammlung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSammlung.Ticks = CType(0, Long)
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSammlung.Value = ""
        Me.txtSammlung.ValueMember = ""
        Me.txtSammlung.VisibleColumns = CType(resources.GetObject("txtSammlung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.WatermarkText = ""
        '
        'txtQuelle
        '
        Me.txtQuelle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuelle.ButtonTabStop = False
        Me.txtQuelle.ButtonToolTip = "Quelle suchen ..."
        Me.txtQuelle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQuelle.DataFilter = ""
        Me.txtQuelle.DataTable = Nothing
        Me.txtQuelle.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQuelle.DisplayMember = ""
        Me.txtQuelle.ExcludeSearchColumns = CType(resources.GetObject("txtQuelle.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.InfoText = ""
        Me.txtQuelle.IsButtonEnabled = True
        Me.txtQuelle.IsClosePopupIfNone = True
        Me.txtQuelle.IsLabelBold = False
        Me.txtQuelle.IsLabelVisible = True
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
        Me.txtQuelle.LabelWidth = 140
        Me.txtQuelle.ListTimerInterval = 200
        Me.txtQuelle.ListToolTipsDelay = 1000
        Me.txtQuelle.ListToolTipsPositionDelta_X = 10
        Me.txtQuelle.ListToolTipsPositionDelta_Y = 24
        Me.txtQuelle.Location = New System.Drawing.Point(97, 427)
        Me.txtQuelle.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQuelle.Name = "txtQuelle"
        Me.txtQuelle.OnlySearchColumns = CType(resources.GetObject("txtQuelle.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.OwnerForm = Nothing
        Me.txtQuelle.PopupMinimumWidth = 300
        Me.txtQuelle.SearchInText = True
        Me.txtQuelle.SearchInValueMember = True
        Me.txtQuelle.SearchOnlyDisplayMember = False
        Me.txtQuelle.SelectOnFocus = True
        Me.txtQuelle.Size = New System.Drawing.Size(246, 24)
        Me.txtQuelle.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuelle.SortedColumn = ""
        Me.txtQuelle.TabIndex = 23
        Me.txtQuelle.TagExt = Nothing
        Me.txtQuelle.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQuelle.TextBackColor = System.Drawing.Color.White
        Me.txtQuelle.TextBorderColor = Nothing
        Me.txtQuelle.TextColor = System.Drawing.Color.Black
        Me.txtQuelle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQuelle.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQuelle.Ticks = CType(0, Long)
        Me.txtQuelle.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtQuelle.Value = ""
        Me.txtQuelle.ValueMember = ""
        Me.txtQuelle.VisibleColumns = CType(resources.GetObject("txtQuelle.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuelle.WatermarkText = ""
        '
        'txtVerhalten
        '
        Me.txtVerhalten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerhalten.ButtonTabStop = False
        Me.txtVerhalten.ButtonToolTip = "Verhalten suchen ..."
        Me.txtVerhalten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerhalten.DataFilter = ""
        Me.txtVerhalten.DataTable = Nothing
        Me.txtVerhalten.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerhalten.DisplayMember = ""
        Me.txtVerhalten.ExcludeSearchColumns = CType(resources.GetObject("txtVerhalten.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.InfoText = ""
        Me.txtVerhalten.IsButtonEnabled = True
        Me.txtVerhalten.IsClosePopupIfNone = True
        Me.txtVerhalten.IsLabelBold = False
        Me.txtVerhalten.IsLabelVisible = True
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
        Me.txtVerhalten.Label = "Verhalten"
        Me.txtVerhalten.LabelWidth = 140
        Me.txtVerhalten.ListTimerInterval = 200
        Me.txtVerhalten.ListToolTipsDelay = 1000
        Me.txtVerhalten.ListToolTipsPositionDelta_X = 10
        Me.txtVerhalten.ListToolTipsPositionDelta_Y = 24
        Me.txtVerhalten.Location = New System.Drawing.Point(97, 403)
        Me.txtVerhalten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.OnlySearchColumns = CType(resources.GetObject("txtVerhalten.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.OwnerForm = Nothing
        Me.txtVerhalten.PopupMinimumWidth = 300
        Me.txtVerhalten.SearchInText = True
        Me.txtVerhalten.SearchInValueMember = True
        Me.txtVerhalten.SearchOnlyDisplayMember = False
        Me.txtVerhalten.SelectOnFocus = True
        Me.txtVerhalten.Size = New System.Drawing.Size(246, 24)
        Me.txtVerhalten.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerhalten.SortedColumn = ""
        Me.txtVerhalten.TabIndex = 22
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
        'txtReproduktion
        '
        Me.txtReproduktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReproduktion.ButtonTabStop = False
        Me.txtReproduktion.ButtonToolTip = "Reproduktion suchen ..."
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
        Me.txtReproduktion.LabelWidth = 140
        Me.txtReproduktion.ListTimerInterval = 200
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(97, 379)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Nothing
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(246, 24)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 21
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
        'txtBestimmer
        '
        Me.txtBestimmer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBestimmer.ButtonTabStop = False
        Me.txtBestimmer.ButtonToolTip = "Bestimmer suchen ..."
        Me.txtBestimmer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBestimmer.DataFilter = ""
        Me.txtBestimmer.DataTable = Nothing
        Me.txtBestimmer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBestimmer.DisplayMember = ""
        Me.txtBestimmer.ExcludeSearchColumns = CType(resources.GetObject("txtBestimmer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.InfoText = ""
        Me.txtBestimmer.IsButtonEnabled = True
        Me.txtBestimmer.IsClosePopupIfNone = True
        Me.txtBestimmer.IsLabelBold = False
        Me.txtBestimmer.IsLabelVisible = True
        Me.txtBestimmer.IsOpenPopupIfNone = True
        Me.txtBestimmer.IsReadOnly = False
        Me.txtBestimmer.IsResetTextOnValidate = True
        Me.txtBestimmer.IsShowActiveBackColor = False
        Me.txtBestimmer.IsShowAllIfNone = True
        Me.txtBestimmer.IsShowAllIfOnlyOneLeft = False
        Me.txtBestimmer.IsShowInfoTextTooltip = False
        Me.txtBestimmer.IsShowListToolTips = True
        Me.txtBestimmer.IsShowReadOnlyBackColor = True
        Me.txtBestimmer.IsSorted = True
        Me.txtBestimmer.Label = "Bestimmer"
        Me.txtBestimmer.LabelWidth = 140
        Me.txtBestimmer.ListTimerInterval = 200
        Me.txtBestimmer.ListToolTipsDelay = 1000
        Me.txtBestimmer.ListToolTipsPositionDelta_X = 10
        Me.txtBestimmer.ListToolTipsPositionDelta_Y = 24
        Me.txtBestimmer.Location = New System.Drawing.Point(97, 355)
        Me.txtBestimmer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBestimmer.Name = "txtBestimmer"
        Me.txtBestimmer.OnlySearchColumns = CType(resources.GetObject("txtBestimmer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.OwnerForm = Nothing
        Me.txtBestimmer.PopupMinimumWidth = 300
        Me.txtBestimmer.SearchInText = True
        Me.txtBestimmer.SearchInValueMember = True
        Me.txtBestimmer.SearchOnlyDisplayMember = False
        Me.txtBestimmer.SelectOnFocus = True
        Me.txtBestimmer.Size = New System.Drawing.Size(246, 24)
        Me.txtBestimmer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBestimmer.SortedColumn = ""
        Me.txtBestimmer.TabIndex = 20
        Me.txtBestimmer.TagExt = Nothing
        Me.txtBestimmer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBestimmer.TextBackColor = System.Drawing.Color.White
        Me.txtBestimmer.TextBorderColor = Nothing
        Me.txtBestimmer.TextColor = System.Drawing.Color.Black
        Me.txtBestimmer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBestimmer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBestimmer.Ticks = CType(0, Long)
        Me.txtBestimmer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBestimmer.Value = ""
        Me.txtBestimmer.ValueMember = ""
        Me.txtBestimmer.VisibleColumns = CType(resources.GetObject("txtBestimmer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.WatermarkText = ""
        '
        'tlpFilter
        '
        Me.tlpFilter.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpFilter.ColumnCount = 1
        Me.tlpFilter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFilter.Location = New System.Drawing.Point(10, 8)
        Me.tlpFilter.Name = "tlpFilter"
        Me.tlpFilter.RowCount = 1
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFilter.Size = New System.Drawing.Size(81, 45)
        Me.tlpFilter.TabIndex = 19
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
        Me.txtAdministrativeEinheit.ButtonImageUser = Nothing
        Me.txtAdministrativeEinheit.ButtonTabStop = False
        Me.txtAdministrativeEinheit.ButtonToolTip = "Räumliche Einheit suchen..."
        Me.txtAdministrativeEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdministrativeEinheit.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAdministrativeEinheit.ContextMenuInt = Nothing
        Me.txtAdministrativeEinheit.DisplayMember = ""
        Me.txtAdministrativeEinheit.DisplayText = ""
        Me.txtAdministrativeEinheit.DropDownWidth = 80
        Me.txtAdministrativeEinheit.EingabeToolTip = ""
        Me.txtAdministrativeEinheit.Einheit = "Label1"
        Me.txtAdministrativeEinheit.EinheitWidth = 30
        Me.txtAdministrativeEinheit.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAdministrativeEinheit.FileDialog_FilterIndex = 1
        Me.txtAdministrativeEinheit.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdministrativeEinheit.FileDialog_ShowNewFolderButton = True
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
        Me.txtAdministrativeEinheit.Location = New System.Drawing.Point(97, 170)
        Me.txtAdministrativeEinheit.MaxLength = 0
        Me.txtAdministrativeEinheit.MinimumSize = New System.Drawing.Size(0, 20)
        Me.txtAdministrativeEinheit.Name = "txtAdministrativeEinheit"
        Me.txtAdministrativeEinheit.OLEDBConnection = Nothing
        Me.txtAdministrativeEinheit.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdministrativeEinheit.SelectOnFocus = True
        Me.txtAdministrativeEinheit.SelectSQL = ""
        Me.txtAdministrativeEinheit.Size = New System.Drawing.Size(246, 21)
        Me.txtAdministrativeEinheit.TabIndex = 6
        Me.txtAdministrativeEinheit.TagExt = Nothing
        Me.txtAdministrativeEinheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdministrativeEinheit.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdministrativeEinheit.TextBackColor = System.Drawing.Color.White
        Me.txtAdministrativeEinheit.TextBorderColor = Nothing
        Me.txtAdministrativeEinheit.TextColor = System.Drawing.Color.Black
        Me.txtAdministrativeEinheit.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtAdministrativeEinheit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAdministrativeEinheit.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdministrativeEinheit.Value = ""
        Me.txtAdministrativeEinheit.ValueMember = ""
        '
        'txtZusatzmodul
        '
        Me.txtZusatzmodul.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZusatzmodul.ButtonTabStop = False
        Me.txtZusatzmodul.ButtonToolTip = "Einheit suchen..."
        Me.txtZusatzmodul.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZusatzmodul.DataFilter = ""
        Me.txtZusatzmodul.DataTable = Nothing
        Me.txtZusatzmodul.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtZusatzmodul.DisplayMember = ""
        Me.txtZusatzmodul.ExcludeSearchColumns = CType(resources.GetObject("txtZusatzmodul.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZusatzmodul.InfoText = ""
        Me.txtZusatzmodul.IsButtonEnabled = True
        Me.txtZusatzmodul.IsClosePopupIfNone = True
        Me.txtZusatzmodul.IsLabelBold = False
        Me.txtZusatzmodul.IsLabelVisible = True
        Me.txtZusatzmodul.IsOpenPopupIfNone = True
        Me.txtZusatzmodul.IsReadOnly = False
        Me.txtZusatzmodul.IsResetTextOnValidate = True
        Me.txtZusatzmodul.IsShowActiveBackColor = False
        Me.txtZusatzmodul.IsShowAllIfNone = True
        Me.txtZusatzmodul.IsShowAllIfOnlyOneLeft = False
        Me.txtZusatzmodul.IsShowInfoTextTooltip = False
        Me.txtZusatzmodul.IsShowListToolTips = True
        Me.txtZusatzmodul.IsShowReadOnlyBackColor = True
        Me.txtZusatzmodul.IsSorted = True
        Me.txtZusatzmodul.Label = "Erweiterung"
        Me.txtZusatzmodul.LabelWidth = 140
        Me.txtZusatzmodul.ListTimerInterval = 200
        Me.txtZusatzmodul.ListToolTipsDelay = 1000
        Me.txtZusatzmodul.ListToolTipsPositionDelta_X = 10
        Me.txtZusatzmodul.ListToolTipsPositionDelta_Y = 24
        Me.txtZusatzmodul.Location = New System.Drawing.Point(97, 332)
        Me.txtZusatzmodul.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZusatzmodul.Name = "txtZusatzmodul"
        Me.txtZusatzmodul.OnlySearchColumns = CType(resources.GetObject("txtZusatzmodul.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZusatzmodul.OwnerForm = Nothing
        Me.txtZusatzmodul.PopupMinimumWidth = 300
        Me.txtZusatzmodul.SearchInText = True
        Me.txtZusatzmodul.SearchInValueMember = True
        Me.txtZusatzmodul.SearchOnlyDisplayMember = False
        Me.txtZusatzmodul.SelectOnFocus = True
        Me.txtZusatzmodul.Size = New System.Drawing.Size(246, 24)
        Me.txtZusatzmodul.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZusatzmodul.SortedColumn = ""
        Me.txtZusatzmodul.TabIndex = 12
        Me.txtZusatzmodul.TagExt = Nothing
        Me.txtZusatzmodul.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZusatzmodul.TextBackColor = System.Drawing.Color.White
        Me.txtZusatzmodul.TextBorderColor = Nothing
        Me.txtZusatzmodul.TextColor = System.Drawing.Color.Black
        Me.txtZusatzmodul.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtZusatzmodul.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtZusatzmodul.Ticks = CType(0, Long)
        Me.txtZusatzmodul.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtZusatzmodul.Value = ""
        Me.txtZusatzmodul.ValueMember = ""
        Me.txtZusatzmodul.VisibleColumns = CType(resources.GetObject("txtZusatzmodul.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtZusatzmodul.WatermarkText = ""
        '
        'txtJahr
        '
        Me.txtJahr.AllowedChars = "0123456789- "
        Me.txtJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahr.ButtonImageUser = Nothing
        Me.txtJahr.ButtonTabStop = False
        Me.txtJahr.ButtonToolTip = ""
        Me.txtJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahr.ContextMenuInt = Nothing
        Me.txtJahr.DisplayMember = ""
        Me.txtJahr.DisplayText = ""
        Me.txtJahr.DropDownWidth = 80
        Me.txtJahr.EingabeToolTip = ""
        Me.txtJahr.Einheit = "Label1"
        Me.txtJahr.EinheitWidth = 30
        Me.txtJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahr.FileDialog_FilterIndex = 1
        Me.txtJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahr.FileDialog_ShowNewFolderButton = True
        Me.txtJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtJahr.IsButtonEnabled = True
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsCheckForDistinctValues = True
        Me.txtJahr.IsCheckForListItems = False
        Me.txtJahr.IsDisableEvents = False
        Me.txtJahr.IsEinheitVisible = False
        Me.txtJahr.IsLabelBold = False
        Me.txtJahr.IsLabelVisible = True
        Me.txtJahr.IsMultiLine = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.IsShowActiveBackColor = False
        Me.txtJahr.IsShowReadOnlyBackColor = True
        Me.txtJahr.IsSorted = True
        Me.txtJahr.IsUseAdjustWidthComboBox = True
        Me.txtJahr.Label = "Jahr / -bereich"
        Me.txtJahr.LabelWidth = 140
        Me.txtJahr.Location = New System.Drawing.Point(97, 89)
        Me.txtJahr.MaxLength = 9
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OLEDBConnection = Nothing
        Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.SelectSQL = ""
        Me.txtJahr.Size = New System.Drawing.Size(246, 21)
        Me.txtJahr.TabIndex = 3
        Me.txtJahr.TagExt = Nothing
        Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahr.TextBackColor = System.Drawing.Color.White
        Me.txtJahr.TextBorderColor = Nothing
        Me.txtJahr.TextColor = System.Drawing.Color.Black
        Me.txtJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJahr.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJahr.Value = ""
        Me.txtJahr.ValueMember = ""
        '
        'txtBeobachter
        '
        Me.txtBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = "Beobachter suchen ..."
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.DataFilter = ""
        Me.txtBeobachter.DataTable = Nothing
        Me.txtBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.ExcludeSearchColumns = CType(resources.GetObject("txtBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.InfoText = ""
        Me.txtBeobachter.IsButtonEnabled = True
        Me.txtBeobachter.IsClosePopupIfNone = True
        Me.txtBeobachter.IsLabelBold = False
        Me.txtBeobachter.IsLabelVisible = True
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
        Me.txtBeobachter.LabelWidth = 140
        Me.txtBeobachter.ListTimerInterval = 200
        Me.txtBeobachter.ListToolTipsDelay = 1000
        Me.txtBeobachter.ListToolTipsPositionDelta_X = 10
        Me.txtBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.txtBeobachter.Location = New System.Drawing.Point(97, 197)
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OnlySearchColumns = CType(resources.GetObject("txtBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.OwnerForm = Nothing
        Me.txtBeobachter.PopupMinimumWidth = 300
        Me.txtBeobachter.SearchInText = True
        Me.txtBeobachter.SearchInValueMember = True
        Me.txtBeobachter.SearchOnlyDisplayMember = False
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.Size = New System.Drawing.Size(246, 24)
        Me.txtBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeobachter.SortedColumn = ""
        Me.txtBeobachter.TabIndex = 7
        Me.txtBeobachter.TagExt = Nothing
        Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBorderColor = Nothing
        Me.txtBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeobachter.Ticks = CType(0, Long)
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        Me.txtBeobachter.VisibleColumns = CType(resources.GetObject("txtBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.WatermarkText = ""
        '
        'txtOrtszuordnung
        '
        Me.txtOrtszuordnung.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtOrtszuordnung.AllowedChars = ""
        Me.txtOrtszuordnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrtszuordnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrtszuordnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrtszuordnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrtszuordnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOrtszuordnung.ButtonImageUser = Nothing
        Me.txtOrtszuordnung.ButtonTabStop = False
        Me.txtOrtszuordnung.ButtonToolTip = "Ort suchen ..."
        Me.txtOrtszuordnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtszuordnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtOrtszuordnung.ContextMenuInt = Nothing
        Me.txtOrtszuordnung.DisplayMember = ""
        Me.txtOrtszuordnung.DisplayText = ""
        Me.txtOrtszuordnung.DropDownWidth = 80
        Me.txtOrtszuordnung.EingabeToolTip = ""
        Me.txtOrtszuordnung.Einheit = "Label1"
        Me.txtOrtszuordnung.EinheitWidth = 30
        Me.txtOrtszuordnung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtOrtszuordnung.FileDialog_FilterIndex = 1
        Me.txtOrtszuordnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtOrtszuordnung.FileDialog_ShowNewFolderButton = True
        Me.txtOrtszuordnung.ForeColor = System.Drawing.Color.Coral
        Me.txtOrtszuordnung.IsButtonEnabled = True
        Me.txtOrtszuordnung.IsButtonVisible = True
        Me.txtOrtszuordnung.IsCheckForDistinctValues = True
        Me.txtOrtszuordnung.IsCheckForListItems = False
        Me.txtOrtszuordnung.IsDisableEvents = False
        Me.txtOrtszuordnung.IsEinheitVisible = False
        Me.txtOrtszuordnung.IsLabelBold = False
        Me.txtOrtszuordnung.IsLabelVisible = True
        Me.txtOrtszuordnung.IsMultiLine = False
        Me.txtOrtszuordnung.IsReadOnly = True
        Me.txtOrtszuordnung.IsShowActiveBackColor = False
        Me.txtOrtszuordnung.IsShowReadOnlyBackColor = True
        Me.txtOrtszuordnung.IsSorted = True
        Me.txtOrtszuordnung.IsUseAdjustWidthComboBox = True
        Me.txtOrtszuordnung.Label = "Ortszuordnung"
        Me.txtOrtszuordnung.LabelWidth = 140
        Me.txtOrtszuordnung.Location = New System.Drawing.Point(97, 143)
        Me.txtOrtszuordnung.MaxLength = 0
        Me.txtOrtszuordnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrtszuordnung.Name = "txtOrtszuordnung"
        Me.txtOrtszuordnung.OLEDBConnection = Nothing
        Me.txtOrtszuordnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrtszuordnung.SelectOnFocus = True
        Me.txtOrtszuordnung.SelectSQL = ""
        Me.txtOrtszuordnung.Size = New System.Drawing.Size(246, 21)
        Me.txtOrtszuordnung.TabIndex = 5
        Me.txtOrtszuordnung.TagExt = Nothing
        Me.txtOrtszuordnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrtszuordnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOrtszuordnung.TextBackColor = System.Drawing.Color.White
        Me.txtOrtszuordnung.TextBorderColor = Nothing
        Me.txtOrtszuordnung.TextColor = System.Drawing.Color.Black
        Me.txtOrtszuordnung.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtOrtszuordnung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrtszuordnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOrtszuordnung.Value = ""
        Me.txtOrtszuordnung.ValueMember = ""
        '
        'txtGruppe
        '
        Me.txtGruppe.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtGruppe.AllowedChars = ""
        Me.txtGruppe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGruppe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGruppe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGruppe.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGruppe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGruppe.ButtonImageUser = Nothing
        Me.txtGruppe.ButtonTabStop = False
        Me.txtGruppe.ButtonToolTip = "Gruppe suchen ..."
        Me.txtGruppe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGruppe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGruppe.ContextMenuInt = Nothing
        Me.txtGruppe.DisplayMember = ""
        Me.txtGruppe.DisplayText = ""
        Me.txtGruppe.DropDownWidth = 80
        Me.txtGruppe.EingabeToolTip = ""
        Me.txtGruppe.Einheit = "Label1"
        Me.txtGruppe.EinheitWidth = 30
        Me.txtGruppe.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGruppe.FileDialog_FilterIndex = 1
        Me.txtGruppe.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGruppe.FileDialog_ShowNewFolderButton = True
        Me.txtGruppe.ForeColor = System.Drawing.Color.Coral
        Me.txtGruppe.IsButtonEnabled = True
        Me.txtGruppe.IsButtonVisible = True
        Me.txtGruppe.IsCheckForDistinctValues = True
        Me.txtGruppe.IsCheckForListItems = False
        Me.txtGruppe.IsDisableEvents = False
        Me.txtGruppe.IsEinheitVisible = False
        Me.txtGruppe.IsLabelBold = False
        Me.txtGruppe.IsLabelVisible = True
        Me.txtGruppe.IsMultiLine = False
        Me.txtGruppe.IsReadOnly = True
        Me.txtGruppe.IsShowActiveBackColor = False
        Me.txtGruppe.IsShowReadOnlyBackColor = True
        Me.txtGruppe.IsSorted = True
        Me.txtGruppe.IsUseAdjustWidthComboBox = True
        Me.txtGruppe.Label = "Gruppe"
        Me.txtGruppe.LabelWidth = 140
        Me.txtGruppe.Location = New System.Drawing.Point(97, 35)
        Me.txtGruppe.MaxLength = 0
        Me.txtGruppe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGruppe.Name = "txtGruppe"
        Me.txtGruppe.OLEDBConnection = Nothing
        Me.txtGruppe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGruppe.SelectOnFocus = True
        Me.txtGruppe.SelectSQL = ""
        Me.txtGruppe.Size = New System.Drawing.Size(246, 21)
        Me.txtGruppe.TabIndex = 1
        Me.txtGruppe.TagExt = Nothing
        Me.txtGruppe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGruppe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGruppe.TextBackColor = System.Drawing.Color.White
        Me.txtGruppe.TextBorderColor = Nothing
        Me.txtGruppe.TextColor = System.Drawing.Color.Black
        Me.txtGruppe.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtGruppe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGruppe.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGruppe.Value = ""
        Me.txtGruppe.ValueMember = ""
        '
        'txtArt
        '
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.txtArt.AllowedChars = ""
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArt.ButtonImageUser = Nothing
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Art suchen ..."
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
        Me.txtArt.IsButtonVisible = True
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
        Me.txtArt.LabelWidth = 140
        Me.txtArt.Location = New System.Drawing.Point(97, 8)
        Me.txtArt.MaxLength = 0
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OLEDBConnection = Nothing
        Me.txtArt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.SelectSQL = ""
        Me.txtArt.Size = New System.Drawing.Size(246, 21)
        Me.txtArt.TabIndex = 0
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.None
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
        Me.txtOrtsbezeichnung.IsReadOnly = False
        Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
        Me.txtOrtsbezeichnung.IsShowReadOnlyBackColor = True
        Me.txtOrtsbezeichnung.IsSorted = True
        Me.txtOrtsbezeichnung.IsUseAdjustWidthComboBox = True
        Me.txtOrtsbezeichnung.Label = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.LabelWidth = 140
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(97, 116)
        Me.txtOrtsbezeichnung.MaxLength = 0
        Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
        Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.SelectSQL = ""
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(246, 21)
        Me.txtOrtsbezeichnung.TabIndex = 4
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
        'txtQualitaet
        '
        Me.txtQualitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaet.ButtonTabStop = False
        Me.txtQualitaet.ButtonToolTip = "Qualität suchen..."
        Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaet.DataFilter = ""
        Me.txtQualitaet.DataTable = Nothing
        Me.txtQualitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQualitaet.DisplayMember = ""
        Me.txtQualitaet.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.InfoText = ""
        Me.txtQualitaet.IsButtonEnabled = True
        Me.txtQualitaet.IsClosePopupIfNone = True
        Me.txtQualitaet.IsLabelBold = False
        Me.txtQualitaet.IsLabelVisible = True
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
        Me.txtQualitaet.Label = "Qualität"
        Me.txtQualitaet.LabelWidth = 140
        Me.txtQualitaet.ListTimerInterval = 200
        Me.txtQualitaet.ListToolTipsDelay = 1000
        Me.txtQualitaet.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaet.Location = New System.Drawing.Point(97, 251)
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.OnlySearchColumns = CType(resources.GetObject("txtQualitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.OwnerForm = Nothing
        Me.txtQualitaet.PopupMinimumWidth = 300
        Me.txtQualitaet.SearchInText = True
        Me.txtQualitaet.SearchInValueMember = True
        Me.txtQualitaet.SearchOnlyDisplayMember = False
        Me.txtQualitaet.SelectOnFocus = True
        Me.txtQualitaet.Size = New System.Drawing.Size(246, 24)
        Me.txtQualitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQualitaet.SortedColumn = ""
        Me.txtQualitaet.TabIndex = 9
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
        'txtEinheit
        '
        Me.txtEinheit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEinheit.ButtonTabStop = False
        Me.txtEinheit.ButtonToolTip = "Einheit suchen..."
        Me.txtEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEinheit.DataFilter = ""
        Me.txtEinheit.DataTable = Nothing
        Me.txtEinheit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtEinheit.DisplayMember = ""
        Me.txtEinheit.ExcludeSearchColumns = CType(resources.GetObject("txtEinheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.InfoText = ""
        Me.txtEinheit.IsButtonEnabled = True
        Me.txtEinheit.IsClosePopupIfNone = True
        Me.txtEinheit.IsLabelBold = False
        Me.txtEinheit.IsLabelVisible = True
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
        Me.txtEinheit.Label = "Einheit"
        Me.txtEinheit.LabelWidth = 140
        Me.txtEinheit.ListTimerInterval = 200
        Me.txtEinheit.ListToolTipsDelay = 1000
        Me.txtEinheit.ListToolTipsPositionDelta_X = 10
        Me.txtEinheit.ListToolTipsPositionDelta_Y = 24
        Me.txtEinheit.Location = New System.Drawing.Point(97, 305)
        Me.txtEinheit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.OnlySearchColumns = CType(resources.GetObject("txtEinheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.OwnerForm = Nothing
        Me.txtEinheit.PopupMinimumWidth = 300
        Me.txtEinheit.SearchInText = True
        Me.txtEinheit.SearchInValueMember = True
        Me.txtEinheit.SearchOnlyDisplayMember = False
        Me.txtEinheit.SelectOnFocus = True
        Me.txtEinheit.Size = New System.Drawing.Size(246, 24)
        Me.txtEinheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEinheit.SortedColumn = ""
        Me.txtEinheit.TabIndex = 11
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
        'txtNachweisTyp
        '
        Me.txtNachweisTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachweisTyp.ButtonTabStop = False
        Me.txtNachweisTyp.ButtonToolTip = "Nachweistyp suchen ..."
        Me.txtNachweisTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNachweisTyp.DataFilter = ""
        Me.txtNachweisTyp.DataTable = Nothing
        Me.txtNachweisTyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtNachweisTyp.DisplayMember = ""
        Me.txtNachweisTyp.ExcludeSearchColumns = CType(resources.GetObject("txtNachweisTyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweisTyp.InfoText = ""
        Me.txtNachweisTyp.IsButtonEnabled = True
        Me.txtNachweisTyp.IsClosePopupIfNone = True
        Me.txtNachweisTyp.IsLabelBold = False
        Me.txtNachweisTyp.IsLabelVisible = True
        Me.txtNachweisTyp.IsOpenPopupIfNone = True
        Me.txtNachweisTyp.IsReadOnly = False
        Me.txtNachweisTyp.IsResetTextOnValidate = True
        Me.txtNachweisTyp.IsShowActiveBackColor = False
        Me.txtNachweisTyp.IsShowAllIfNone = True
        Me.txtNachweisTyp.IsShowAllIfOnlyOneLeft = False
        Me.txtNachweisTyp.IsShowInfoTextTooltip = False
        Me.txtNachweisTyp.IsShowListToolTips = True
        Me.txtNachweisTyp.IsShowReadOnlyBackColor = True
        Me.txtNachweisTyp.IsSorted = True
        Me.txtNachweisTyp.Label = "Nachweistyp"
        Me.txtNachweisTyp.LabelWidth = 140
        Me.txtNachweisTyp.ListTimerInterval = 200
        Me.txtNachweisTyp.ListToolTipsDelay = 1000
        Me.txtNachweisTyp.ListToolTipsPositionDelta_X = 10
        Me.txtNachweisTyp.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweisTyp.Location = New System.Drawing.Point(97, 224)
        Me.txtNachweisTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachweisTyp.Name = "txtNachweisTyp"
        Me.txtNachweisTyp.OnlySearchColumns = CType(resources.GetObject("txtNachweisTyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweisTyp.OwnerForm = Nothing
        Me.txtNachweisTyp.PopupMinimumWidth = 300
        Me.txtNachweisTyp.SearchInText = True
        Me.txtNachweisTyp.SearchInValueMember = True
        Me.txtNachweisTyp.SearchOnlyDisplayMember = False
        Me.txtNachweisTyp.SelectOnFocus = True
        Me.txtNachweisTyp.Size = New System.Drawing.Size(246, 24)
        Me.txtNachweisTyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweisTyp.SortedColumn = ""
        Me.txtNachweisTyp.TabIndex = 8
        Me.txtNachweisTyp.TagExt = Nothing
        Me.txtNachweisTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweisTyp.TextBackColor = System.Drawing.Color.White
        Me.txtNachweisTyp.TextBorderColor = Nothing
        Me.txtNachweisTyp.TextColor = System.Drawing.Color.Black
        Me.txtNachweisTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachweisTyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachweisTyp.Ticks = CType(0, Long)
        Me.txtNachweisTyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtNachweisTyp.Value = ""
        Me.txtNachweisTyp.ValueMember = ""
        Me.txtNachweisTyp.VisibleColumns = CType(resources.GetObject("txtNachweisTyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweisTyp.WatermarkText = ""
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
        Me.txtDatum.IsReadOnly = False
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsShowReadOnlyBackColor = True
        Me.txtDatum.IsSorted = True
        Me.txtDatum.IsUseAdjustWidthComboBox = True
        Me.txtDatum.Label = "Datum / -bereich"
        Me.txtDatum.LabelWidth = 140
        Me.txtDatum.Location = New System.Drawing.Point(97, 62)
        Me.txtDatum.MaxLength = 21
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(246, 21)
        Me.txtDatum.TabIndex = 2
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
        'txtHerkunft
        '
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Herkunft suchen..."
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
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
        Me.txtHerkunft.Label = "Herkunft"
        Me.txtHerkunft.LabelWidth = 140
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(97, 278)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(246, 24)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 10
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = CType(0, Long)
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.lblTreffer)
        Me.PanelButton.Controls.Add(Me.cmdSetFilter2)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(10, 548)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelButton.Size = New System.Drawing.Size(644, 37)
        Me.PanelButton.TabIndex = 18
        '
        'lblTreffer
        '
        Me.lblTreffer.Location = New System.Drawing.Point(3, 8)
        Me.lblTreffer.Name = "lblTreffer"
        Me.lblTreffer.Size = New System.Drawing.Size(6, 2)
        Me.lblTreffer.TabIndex = 1
        Me.lblTreffer.Values.Text = ""
        '
        'cmdSetFilter2
        '
        Me.cmdSetFilter2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSetFilter2.Location = New System.Drawing.Point(511, 6)
        Me.cmdSetFilter2.Name = "cmdSetFilter2"
        Me.cmdSetFilter2.Size = New System.Drawing.Size(128, 25)
        Me.cmdSetFilter2.TabIndex = 0
        Me.cmdSetFilter2.Values.Text = "Filter setzen"
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdSetFilter, Me.cmdClearFilter, Me.cmdRefreshCombos, Me.cmdFilterFields})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(664, 26)
        Me.HeaderMain.TabIndex = 18
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Daten filtern"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdSetFilter
        '
        Me.cmdSetFilter.ToolTipTitle = "Filter setzen und Liste anzeigen (Strg + Enter)"
        Me.cmdSetFilter.UniqueName = "5150CA4061B24E5BEB9E8AD82663C2C7"
        '
        'cmdClearFilter
        '
        Me.cmdClearFilter.ToolTipTitle = "Alle Filtereinstellungen löschen"
        Me.cmdClearFilter.UniqueName = "29CB3EC09D874C8C9CA569E572AF4515"
        '
        'cmdRefreshCombos
        '
        Me.cmdRefreshCombos.Image = My.Resources.Resources.add
        Me.cmdRefreshCombos.ToolTipTitle = "Auswahlboxen aktualisieren"
        Me.cmdRefreshCombos.UniqueName = "DFCF53694E6A4AFA5988173650CA98AE"
        '
        'cmdFilterFields
        '
        Me.cmdFilterFields.Image = My.Resources.Resources.add
        Me.cmdFilterFields.ToolTipTitle = "Filterfelder anpassen"
        Me.cmdFilterFields.UniqueName = "83F9E5BF9305429F1AA6DA699913BC47"
        '
        'txtFlagFilter
        '
        Me.txtFlagFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFlagFilter.ButtonTabStop = False
        Me.txtFlagFilter.ButtonToolTip = "Wert auswählen ..."
        Me.txtFlagFilter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFlagFilter.DataFilter = ""
        Me.txtFlagFilter.DataTable = Nothing
        Me.txtFlagFilter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtFlagFilter.DisplayMember = ""
        Me.txtFlagFilter.ExcludeSearchColumns = CType(resources.GetObject("txtFlagFilter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFlagFilter.InfoText = ""
        Me.txtFlagFilter.IsButtonEnabled = True
        Me.txtFlagFilter.IsClosePopupIfNone = True
        Me.txtFlagFilter.IsLabelBold = False
        Me.txtFlagFilter.IsLabelVisible = True
        Me.txtFlagFilter.IsOpenPopupIfNone = True
        Me.txtFlagFilter.IsReadOnly = False
        Me.txtFlagFilter.IsResetTextOnValidate = True
        Me.txtFlagFilter.IsShowActiveBackColor = False
        Me.txtFlagFilter.IsShowAllIfNone = True
        Me.txtFlagFilter.IsShowAllIfOnlyOneLeft = False
        Me.txtFlagFilter.IsShowInfoTextTooltip = False
        Me.txtFlagFilter.IsShowListToolTips = True
        Me.txtFlagFilter.IsShowReadOnlyBackColor = True
        Me.txtFlagFilter.IsSorted = True
        Me.txtFlagFilter.Label = "Filtermarkierung"
        Me.txtFlagFilter.LabelWidth = 140
        Me.txtFlagFilter.ListTimerInterval = 200
        Me.txtFlagFilter.ListToolTipsDelay = 1000
        Me.txtFlagFilter.ListToolTipsPositionDelta_X = 10
        Me.txtFlagFilter.ListToolTipsPositionDelta_Y = 24
        Me.txtFlagFilter.Location = New System.Drawing.Point(381, 497)
        Me.txtFlagFilter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFlagFilter.Name = "txtFlagFilter"
        Me.txtFlagFilter.OnlySearchColumns = CType(resources.GetObject("txtFlagFilter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFlagFilter.OwnerForm = Nothing
        Me.txtFlagFilter.PopupMinimumWidth = 300
        Me.txtFlagFilter.SearchInText = True
        Me.txtFlagFilter.SearchInValueMember = True
        Me.txtFlagFilter.SearchOnlyDisplayMember = False
        Me.txtFlagFilter.SelectOnFocus = True
        Me.txtFlagFilter.Size = New System.Drawing.Size(246, 24)
        Me.txtFlagFilter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFlagFilter.SortedColumn = ""
        Me.txtFlagFilter.TabIndex = 45
        Me.txtFlagFilter.TagExt = Nothing
        Me.txtFlagFilter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFlagFilter.TextBackColor = System.Drawing.Color.White
        Me.txtFlagFilter.TextBorderColor = Nothing
        Me.txtFlagFilter.TextColor = System.Drawing.Color.Black
        Me.txtFlagFilter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFlagFilter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFlagFilter.Ticks = CType(0, Long)
        Me.txtFlagFilter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtFlagFilter.Value = ""
        Me.txtFlagFilter.ValueMember = ""
        Me.txtFlagFilter.VisibleColumns = CType(resources.GetObject("txtFlagFilter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFlagFilter.WatermarkText = ""
        '
        'ctlListeFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelDaten)
        Me.Controls.Add(Me.HeaderMain)
        Me.Name = "ctlListeFilter"
        Me.Size = New System.Drawing.Size(664, 621)
        CType(Me.PanelDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDaten.ResumeLayout(False)
        CType(Me.PanelButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelButton.ResumeLayout(False)
        Me.PanelButton.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
