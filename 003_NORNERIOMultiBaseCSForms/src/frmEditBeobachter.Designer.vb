Partial Class frmEditBeobachter
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBeobachter))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtAnrede = New NORNERIO.Standard.Controls.FilterTextBox
        Me.chkeMailOnlineAuskunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkOnlineAuskunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtGeburtsdatum = New NORNERIO.Standard.Controls.Eingabe
        Me.txtInstitution = New NORNERIO.Standard.Controls.Eingabe
        Me.txtSprache = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtFax = New NORNERIO.Standard.Controls.Eingabe
        Me.txtRegion = New NORNERIO.Standard.Controls.Eingabe
        Me.txtPersonentyp = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe
        Me.txteMail = New NORNERIO.Standard.Controls.Eingabe
        Me.txtLand = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtMobiltelefon = New NORNERIO.Standard.Controls.Eingabe
        Me.txtTelefon = New NORNERIO.Standard.Controls.Eingabe
        Me.txtStrasse = New NORNERIO.Standard.Controls.Eingabe
        Me.txtOrt = New NORNERIO.Standard.Controls.Eingabe
        Me.txtPLZ = New NORNERIO.Standard.Controls.Eingabe
        Me.txtNachname = New NORNERIO.Standard.Controls.Eingabe
        Me.txtVorname = New NORNERIO.Standard.Controls.Eingabe
        Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtBeobachter = New NORNERIO.Standard.Controls.Eingabe
        Me.txtGUIDBeobachter = New NORNERIO.Standard.Controls.Eingabe
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdAddBeobachterPublicDirectory = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdLockStatus = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdOffiziell = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdDetailMode = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.PanelDataBirdBaseLizenzen = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.GridGroupingControlLizenzen = New NORNERIO.Standard.Controls.GridGroupingEx
        Me.HeaderLizenzen = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdLizenzAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdLizenzEdit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdLizenzRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdLizenzClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.PanelDataBirdBaseGruppen = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.lstGruppe = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.HeaderGruppen = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdEWFAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdEWFRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdEWFClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdEWFSetAB = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.PanelDataBatBase = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.PanelDataBatBaseIntern = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.PanelDataBatBaseMitglieder = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.lstBatBaseMitglieder = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.HeaderBatBaseMitglieder = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdBatBaseMitgliederAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdBatBaseMitgliederRemove = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.cmdBatBaseMitgliederClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.txtAnsprechberinger = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtBeringungen = New NORNERIO.Standard.Controls.Eingabe
        Me.txtAnsprechberinger_OLD = New NORNERIO.Standard.Controls.Eingabe
        Me.txtWiederfunde = New NORNERIO.Standard.Controls.Eingabe
        Me.lblAnsprechberinger_OLD = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lblBeringergemeinschaft_OLD = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtBeringergemeinschaft_OLD = New NORNERIO.Standard.Controls.Eingabe
        Me.HeaderBatBase = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.PanelDataBirdBase = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.PanelDataBirdBaseIntern = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.txtAdresseAlternativ = New NORNERIO.Standard.Controls.Eingabe
        Me.txtZentrale = New NORNERIO.Standard.Controls.Eingabe
        Me.txtAdressierung = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtBeringerStatus = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtAktivitaet = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtCodeBeringer = New NORNERIO.Standard.Controls.Eingabe
        Me.txtVerweis = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtMitteilung = New NORNERIO.Standard.Controls.FilterTextBox
        Me.txtSoftware = New NORNERIO.Standard.Controls.Eingabe
        Me.txtArten = New NORNERIO.Standard.Controls.Eingabe
        Me.HeaderBirdBase = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.PanelDataBirdBaseLizenzen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBirdBaseLizenzen.SuspendLayout()
        CType(Me.GridGroupingControlLizenzen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelDataBirdBaseGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBirdBaseGruppen.SuspendLayout()
        CType(Me.PanelDataBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBatBase.SuspendLayout()
        CType(Me.PanelDataBatBaseIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBatBaseIntern.SuspendLayout()
        CType(Me.PanelDataBatBaseMitglieder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBatBaseMitglieder.SuspendLayout()
        CType(Me.PanelDataBirdBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBirdBase.SuspendLayout()
        CType(Me.PanelDataBirdBaseIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDataBirdBaseIntern.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 606)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(1088, 38)
        Me.FormFooter.TabIndex = 12
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtSynchronisation)
        Me.KryptonPanel1.Controls.Add(Me.txtAnrede)
        Me.KryptonPanel1.Controls.Add(Me.chkeMailOnlineAuskunft)
        Me.KryptonPanel1.Controls.Add(Me.chkOnlineAuskunft)
        Me.KryptonPanel1.Controls.Add(Me.txtGeburtsdatum)
        Me.KryptonPanel1.Controls.Add(Me.txtInstitution)
        Me.KryptonPanel1.Controls.Add(Me.txtSprache)
        Me.KryptonPanel1.Controls.Add(Me.txtFax)
        Me.KryptonPanel1.Controls.Add(Me.txtRegion)
        Me.KryptonPanel1.Controls.Add(Me.txtPersonentyp)
        Me.KryptonPanel1.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel1.Controls.Add(Me.txteMail)
        Me.KryptonPanel1.Controls.Add(Me.txtLand)
        Me.KryptonPanel1.Controls.Add(Me.txtMobiltelefon)
        Me.KryptonPanel1.Controls.Add(Me.txtTelefon)
        Me.KryptonPanel1.Controls.Add(Me.txtStrasse)
        Me.KryptonPanel1.Controls.Add(Me.txtOrt)
        Me.KryptonPanel1.Controls.Add(Me.txtPLZ)
        Me.KryptonPanel1.Controls.Add(Me.txtNachname)
        Me.KryptonPanel1.Controls.Add(Me.txtVorname)
        Me.KryptonPanel1.Controls.Add(Me.chkIsVisible)
        Me.KryptonPanel1.Controls.Add(Me.txtBeobachter)
        Me.KryptonPanel1.Controls.Add(Me.txtGUIDBeobachter)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(482, 575)
        Me.KryptonPanel1.TabIndex = 13
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSynchronisation.ButtonTabStop = False
        Me.txtSynchronisation.ButtonToolTip = ""
        Me.txtSynchronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSynchronisation.DataFilter = ""
        Me.txtSynchronisation.DataTable = Nothing
        Me.txtSynchronisation.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSynchronisation.DisplayMember = ""
        Me.txtSynchronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSynchronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.InfoText = ""
        Me.txtSynchronisation.IsButtonEnabled = True
        Me.txtSynchronisation.IsClosePopupIfNone = True
        Me.txtSynchronisation.IsLabelBold = False
        Me.txtSynchronisation.IsLabelVisible = True
        Me.txtSynchronisation.IsOpenPopupIfNone = True
        Me.txtSynchronisation.IsReadOnly = False
        Me.txtSynchronisation.IsResetTextOnValidate = True
        Me.txtSynchronisation.IsShowActiveBackColor = False
        Me.txtSynchronisation.IsShowAllIfNone = True
        Me.txtSynchronisation.IsShowAllIfOnlyOneLeft = False
        Me.txtSynchronisation.IsShowInfoTextTooltip = False
        Me.txtSynchronisation.IsShowListToolTips = True
        Me.txtSynchronisation.IsShowReadOnlyBackColor = True
        Me.txtSynchronisation.IsSorted = True
        Me.txtSynchronisation.Label = "Synchronisation"
        Me.txtSynchronisation.LabelWidth = 150
        Me.txtSynchronisation.ListTimerInterval = 400
        Me.txtSynchronisation.ListToolTipsDelay = 1000
        Me.txtSynchronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSynchronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSynchronisation.Location = New System.Drawing.Point(3, 524)
        Me.txtSynchronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.OnlySearchColumns = CType(resources.GetObject("txtSynchronisation.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.OwnerForm = Nothing
        Me.txtSynchronisation.PopupMinimumWidth = 300
        Me.txtSynchronisation.SearchInText = True
        Me.txtSynchronisation.SearchInValueMember = True
        Me.txtSynchronisation.SearchOnlyDisplayMember = False
        Me.txtSynchronisation.SelectOnFocus = True
        Me.txtSynchronisation.Size = New System.Drawing.Size(469, 21)
        Me.txtSynchronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSynchronisation.SortedColumn = ""
        Me.txtSynchronisation.TabIndex = 20
        Me.txtSynchronisation.TagExt = Nothing
        Me.txtSynchronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextColor = System.Drawing.Color.Black
        Me.txtSynchronisation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSynchronisation.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSynchronisation.Ticks = CType(0, Long)
        Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSynchronisation.Value = ""
        Me.txtSynchronisation.ValueMember = ""
        Me.txtSynchronisation.VisibleColumns = CType(resources.GetObject("txtSynchronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.WatermarkText = ""
        '
        'txtAnrede
        '
        Me.txtAnrede.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnrede.ButtonTabStop = False
        Me.txtAnrede.ButtonToolTip = ""
        Me.txtAnrede.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnrede.DataFilter = ""
        Me.txtAnrede.DataTable = Nothing
        Me.txtAnrede.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAnrede.DisplayMember = ""
        Me.txtAnrede.ExcludeSearchColumns = CType(resources.GetObject("txtAnrede.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnrede.InfoText = ""
        Me.txtAnrede.IsButtonEnabled = True
        Me.txtAnrede.IsClosePopupIfNone = True
        Me.txtAnrede.IsLabelBold = False
        Me.txtAnrede.IsLabelVisible = True
        Me.txtAnrede.IsOpenPopupIfNone = True
        Me.txtAnrede.IsReadOnly = False
        Me.txtAnrede.IsResetTextOnValidate = True
        Me.txtAnrede.IsShowActiveBackColor = False
        Me.txtAnrede.IsShowAllIfNone = True
        Me.txtAnrede.IsShowAllIfOnlyOneLeft = False
        Me.txtAnrede.IsShowInfoTextTooltip = False
        Me.txtAnrede.IsShowListToolTips = True
        Me.txtAnrede.IsShowReadOnlyBackColor = True
        Me.txtAnrede.IsSorted = True
        Me.txtAnrede.Label = "Anrede"
        Me.txtAnrede.LabelWidth = 150
        Me.txtAnrede.ListTimerInterval = 400
        Me.txtAnrede.ListToolTipsDelay = 1000
        Me.txtAnrede.ListToolTipsPositionDelta_X = 10
        Me.txtAnrede.ListToolTipsPositionDelta_Y = 24
        Me.txtAnrede.Location = New System.Drawing.Point(3, 60)
        Me.txtAnrede.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnrede.Name = "txtAnrede"
        Me.txtAnrede.OnlySearchColumns = CType(resources.GetObject("txtAnrede.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnrede.OwnerForm = Nothing
        Me.txtAnrede.PopupMinimumWidth = 300
        Me.txtAnrede.SearchInText = True
        Me.txtAnrede.SearchInValueMember = True
        Me.txtAnrede.SearchOnlyDisplayMember = False
        Me.txtAnrede.SelectOnFocus = True
        Me.txtAnrede.Size = New System.Drawing.Size(469, 21)
        Me.txtAnrede.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAnrede.SortedColumn = ""
        Me.txtAnrede.TabIndex = 3
        Me.txtAnrede.TagExt = Nothing
        Me.txtAnrede.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnrede.TextBackColor = System.Drawing.Color.White
        Me.txtAnrede.TextColor = System.Drawing.Color.Black
        Me.txtAnrede.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnrede.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnrede.Ticks = CType(0, Long)
        Me.txtAnrede.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtAnrede.Value = ""
        Me.txtAnrede.ValueMember = ""
        Me.txtAnrede.VisibleColumns = CType(resources.GetObject("txtAnrede.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnrede.WatermarkText = ""
        '
        'chkeMailOnlineAuskunft
        '
        Me.chkeMailOnlineAuskunft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkeMailOnlineAuskunft.Location = New System.Drawing.Point(288, 548)
        Me.chkeMailOnlineAuskunft.Name = "chkeMailOnlineAuskunft"
        Me.chkeMailOnlineAuskunft.Size = New System.Drawing.Size(210, 20)
        Me.chkeMailOnlineAuskunft.TabIndex = 22
        Me.chkeMailOnlineAuskunft.Values.Text = "E-Mail-Adresse in Online-Auskunft"
        '
        'chkOnlineAuskunft
        '
        Me.chkOnlineAuskunft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOnlineAuskunft.Location = New System.Drawing.Point(156, 548)
        Me.chkOnlineAuskunft.Name = "chkOnlineAuskunft"
        Me.chkOnlineAuskunft.Size = New System.Drawing.Size(113, 20)
        Me.chkOnlineAuskunft.TabIndex = 21
        Me.chkOnlineAuskunft.Values.Text = "Online-Auskunft"
        '
        'txtGeburtsdatum
        '
        Me.txtGeburtsdatum.AllowedChars = "0123456789."
        Me.txtGeburtsdatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeburtsdatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeburtsdatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeburtsdatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeburtsdatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeburtsdatum.ButtonTabStop = False
        Me.txtGeburtsdatum.ButtonToolTip = ""
        Me.txtGeburtsdatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeburtsdatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGeburtsdatum.ContextMenuInt = Nothing
        Me.txtGeburtsdatum.DisplayMember = ""
        Me.txtGeburtsdatum.DisplayText = ""
        Me.txtGeburtsdatum.DropDownWidth = 80
        Me.txtGeburtsdatum.EingabeToolTip = ""
        Me.txtGeburtsdatum.Einheit = "Label1"
        Me.txtGeburtsdatum.EinheitWidth = 30
        Me.txtGeburtsdatum.ForeColor = System.Drawing.Color.Coral
        Me.txtGeburtsdatum.IsButtonEnabled = True
        Me.txtGeburtsdatum.IsButtonVisible = False
        Me.txtGeburtsdatum.IsCheckForDistinctValues = True
        Me.txtGeburtsdatum.IsCheckForListItems = False
        Me.txtGeburtsdatum.IsDisableEvents = False
        Me.txtGeburtsdatum.IsEinheitVisible = False
        Me.txtGeburtsdatum.IsLabelBold = False
        Me.txtGeburtsdatum.IsLabelVisible = True
        Me.txtGeburtsdatum.IsMultiLine = False
        Me.txtGeburtsdatum.IsReadOnly = False
        Me.txtGeburtsdatum.IsShowActiveBackColor = False
        Me.txtGeburtsdatum.IsShowReadOnlyBackColor = True
        Me.txtGeburtsdatum.IsSorted = True
        Me.txtGeburtsdatum.IsUseAdjustWidthComboBox = True
        Me.txtGeburtsdatum.Label = "Geburtsdatum"
        Me.txtGeburtsdatum.LabelWidth = 150
        Me.txtGeburtsdatum.Location = New System.Drawing.Point(3, 434)
        Me.txtGeburtsdatum.MaxLength = 10
        Me.txtGeburtsdatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeburtsdatum.Name = "txtGeburtsdatum"
        Me.txtGeburtsdatum.OLEDBConnection = Nothing
        Me.txtGeburtsdatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeburtsdatum.SelectOnFocus = True
        Me.txtGeburtsdatum.SelectSQL = ""
        Me.txtGeburtsdatum.Size = New System.Drawing.Size(469, 21)
        Me.txtGeburtsdatum.TabIndex = 18
        Me.txtGeburtsdatum.TagExt = Nothing
        Me.txtGeburtsdatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeburtsdatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeburtsdatum.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGeburtsdatum.TextColor = System.Drawing.Color.Black
        Me.txtGeburtsdatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeburtsdatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeburtsdatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtGeburtsdatum.Value = ""
        Me.txtGeburtsdatum.ValueMember = ""
        '
        'txtInstitution
        '
        Me.txtInstitution.AllowedChars = ""
        Me.txtInstitution.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInstitution.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInstitution.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtInstitution.BackGroundColor = System.Drawing.Color.Empty
        Me.txtInstitution.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtInstitution.ButtonTabStop = False
        Me.txtInstitution.ButtonToolTip = ""
        Me.txtInstitution.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtInstitution.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtInstitution.ContextMenuInt = Nothing
        Me.txtInstitution.DisplayMember = ""
        Me.txtInstitution.DisplayText = ""
        Me.txtInstitution.DropDownWidth = 80
        Me.txtInstitution.EingabeToolTip = ""
        Me.txtInstitution.Einheit = "Label1"
        Me.txtInstitution.EinheitWidth = 30
        Me.txtInstitution.ForeColor = System.Drawing.Color.Coral
        Me.txtInstitution.IsButtonEnabled = True
        Me.txtInstitution.IsButtonVisible = False
        Me.txtInstitution.IsCheckForDistinctValues = True
        Me.txtInstitution.IsCheckForListItems = False
        Me.txtInstitution.IsDisableEvents = False
        Me.txtInstitution.IsEinheitVisible = False
        Me.txtInstitution.IsLabelBold = False
        Me.txtInstitution.IsLabelVisible = True
        Me.txtInstitution.IsMultiLine = False
        Me.txtInstitution.IsReadOnly = False
        Me.txtInstitution.IsShowActiveBackColor = False
        Me.txtInstitution.IsShowReadOnlyBackColor = True
        Me.txtInstitution.IsSorted = True
        Me.txtInstitution.IsUseAdjustWidthComboBox = True
        Me.txtInstitution.Label = "Institution"
        Me.txtInstitution.LabelWidth = 150
        Me.txtInstitution.Location = New System.Drawing.Point(3, 140)
        Me.txtInstitution.MaxLength = 32767
        Me.txtInstitution.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtInstitution.Name = "txtInstitution"
        Me.txtInstitution.OLEDBConnection = Nothing
        Me.txtInstitution.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtInstitution.SelectOnFocus = True
        Me.txtInstitution.SelectSQL = ""
        Me.txtInstitution.Size = New System.Drawing.Size(469, 21)
        Me.txtInstitution.TabIndex = 6
        Me.txtInstitution.TagExt = Nothing
        Me.txtInstitution.TextActiveBackColor = System.Drawing.Color.White
        Me.txtInstitution.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInstitution.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtInstitution.TextColor = System.Drawing.Color.Black
        Me.txtInstitution.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtInstitution.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtInstitution.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtInstitution.Value = ""
        Me.txtInstitution.ValueMember = ""
        '
        'txtSprache
        '
        Me.txtSprache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSprache.ButtonTabStop = False
        Me.txtSprache.ButtonToolTip = ""
        Me.txtSprache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSprache.DataFilter = ""
        Me.txtSprache.DataTable = Nothing
        Me.txtSprache.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSprache.DisplayMember = ""
        Me.txtSprache.ExcludeSearchColumns = CType(resources.GetObject("txtSprache.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSprache.InfoText = ""
        Me.txtSprache.IsButtonEnabled = True
        Me.txtSprache.IsClosePopupIfNone = True
        Me.txtSprache.IsLabelBold = False
        Me.txtSprache.IsLabelVisible = True
        Me.txtSprache.IsOpenPopupIfNone = True
        Me.txtSprache.IsReadOnly = False
        Me.txtSprache.IsResetTextOnValidate = True
        Me.txtSprache.IsShowActiveBackColor = False
        Me.txtSprache.IsShowAllIfNone = True
        Me.txtSprache.IsShowAllIfOnlyOneLeft = False
        Me.txtSprache.IsShowInfoTextTooltip = False
        Me.txtSprache.IsShowListToolTips = True
        Me.txtSprache.IsShowReadOnlyBackColor = True
        Me.txtSprache.IsSorted = True
        Me.txtSprache.Label = "Sprache"
        Me.txtSprache.LabelWidth = 150
        Me.txtSprache.ListTimerInterval = 400
        Me.txtSprache.ListToolTipsDelay = 1000
        Me.txtSprache.ListToolTipsPositionDelta_X = 10
        Me.txtSprache.ListToolTipsPositionDelta_Y = 24
        Me.txtSprache.Location = New System.Drawing.Point(3, 407)
        Me.txtSprache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSprache.Name = "txtSprache"
        Me.txtSprache.OnlySearchColumns = CType(resources.GetObject("txtSprache.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSprache.OwnerForm = Nothing
        Me.txtSprache.PopupMinimumWidth = 300
        Me.txtSprache.SearchInText = True
        Me.txtSprache.SearchInValueMember = True
        Me.txtSprache.SearchOnlyDisplayMember = False
        Me.txtSprache.SelectOnFocus = True
        Me.txtSprache.Size = New System.Drawing.Size(469, 21)
        Me.txtSprache.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSprache.SortedColumn = ""
        Me.txtSprache.TabIndex = 17
        Me.txtSprache.TagExt = Nothing
        Me.txtSprache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSprache.TextBackColor = System.Drawing.Color.White
        Me.txtSprache.TextColor = System.Drawing.Color.Black
        Me.txtSprache.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSprache.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSprache.Ticks = CType(0, Long)
        Me.txtSprache.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSprache.Value = ""
        Me.txtSprache.ValueMember = ""
        Me.txtSprache.VisibleColumns = CType(resources.GetObject("txtSprache.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSprache.WatermarkText = ""
        '
        'txtFax
        '
        Me.txtFax.AllowedChars = ""
        Me.txtFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFax.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFax.ButtonTabStop = False
        Me.txtFax.ButtonToolTip = ""
        Me.txtFax.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFax.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFax.ContextMenuInt = Nothing
        Me.txtFax.DisplayMember = ""
        Me.txtFax.DisplayText = ""
        Me.txtFax.DropDownWidth = 80
        Me.txtFax.EingabeToolTip = ""
        Me.txtFax.Einheit = "Label1"
        Me.txtFax.EinheitWidth = 30
        Me.txtFax.ForeColor = System.Drawing.Color.Coral
        Me.txtFax.IsButtonEnabled = True
        Me.txtFax.IsButtonVisible = False
        Me.txtFax.IsCheckForDistinctValues = True
        Me.txtFax.IsCheckForListItems = False
        Me.txtFax.IsDisableEvents = False
        Me.txtFax.IsEinheitVisible = False
        Me.txtFax.IsLabelBold = False
        Me.txtFax.IsLabelVisible = True
        Me.txtFax.IsMultiLine = False
        Me.txtFax.IsReadOnly = False
        Me.txtFax.IsShowActiveBackColor = False
        Me.txtFax.IsShowReadOnlyBackColor = True
        Me.txtFax.IsSorted = True
        Me.txtFax.IsUseAdjustWidthComboBox = True
        Me.txtFax.Label = "Fax"
        Me.txtFax.LabelWidth = 150
        Me.txtFax.Location = New System.Drawing.Point(3, 300)
        Me.txtFax.MaxLength = 32767
        Me.txtFax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.OLEDBConnection = Nothing
        Me.txtFax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFax.SelectOnFocus = True
        Me.txtFax.SelectSQL = ""
        Me.txtFax.Size = New System.Drawing.Size(469, 21)
        Me.txtFax.TabIndex = 13
        Me.txtFax.TagExt = Nothing
        Me.txtFax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFax.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFax.TextColor = System.Drawing.Color.Black
        Me.txtFax.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFax.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFax.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFax.Value = ""
        Me.txtFax.ValueMember = ""
        '
        'txtRegion
        '
        Me.txtRegion.AllowedChars = ""
        Me.txtRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRegion.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRegion.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRegion.ButtonTabStop = False
        Me.txtRegion.ButtonToolTip = ""
        Me.txtRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRegion.ContextMenuInt = Nothing
        Me.txtRegion.DisplayMember = ""
        Me.txtRegion.DisplayText = ""
        Me.txtRegion.DropDownWidth = 80
        Me.txtRegion.EingabeToolTip = ""
        Me.txtRegion.Einheit = "Label1"
        Me.txtRegion.EinheitWidth = 30
        Me.txtRegion.ForeColor = System.Drawing.Color.Coral
        Me.txtRegion.IsButtonEnabled = True
        Me.txtRegion.IsButtonVisible = False
        Me.txtRegion.IsCheckForDistinctValues = True
        Me.txtRegion.IsCheckForListItems = False
        Me.txtRegion.IsDisableEvents = False
        Me.txtRegion.IsEinheitVisible = False
        Me.txtRegion.IsLabelBold = False
        Me.txtRegion.IsLabelVisible = True
        Me.txtRegion.IsMultiLine = False
        Me.txtRegion.IsReadOnly = False
        Me.txtRegion.IsShowActiveBackColor = False
        Me.txtRegion.IsShowReadOnlyBackColor = True
        Me.txtRegion.IsSorted = True
        Me.txtRegion.IsUseAdjustWidthComboBox = True
        Me.txtRegion.Label = "Region"
        Me.txtRegion.LabelWidth = 150
        Me.txtRegion.Location = New System.Drawing.Point(3, 221)
        Me.txtRegion.MaxLength = 32767
        Me.txtRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.OLEDBConnection = Nothing
        Me.txtRegion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion.SelectOnFocus = True
        Me.txtRegion.SelectSQL = ""
        Me.txtRegion.Size = New System.Drawing.Size(469, 21)
        Me.txtRegion.TabIndex = 10
        Me.txtRegion.TagExt = Nothing
        Me.txtRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRegion.TextColor = System.Drawing.Color.Black
        Me.txtRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRegion.Value = ""
        Me.txtRegion.ValueMember = ""
        '
        'txtPersonentyp
        '
        Me.txtPersonentyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonentyp.ButtonTabStop = False
        Me.txtPersonentyp.ButtonToolTip = ""
        Me.txtPersonentyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPersonentyp.DataFilter = ""
        Me.txtPersonentyp.DataTable = Nothing
        Me.txtPersonentyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtPersonentyp.DisplayMember = ""
        Me.txtPersonentyp.ExcludeSearchColumns = CType(resources.GetObject("txtPersonentyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtPersonentyp.InfoText = ""
        Me.txtPersonentyp.IsButtonEnabled = True
        Me.txtPersonentyp.IsClosePopupIfNone = True
        Me.txtPersonentyp.IsLabelBold = False
        Me.txtPersonentyp.IsLabelVisible = True
        Me.txtPersonentyp.IsOpenPopupIfNone = True
        Me.txtPersonentyp.IsReadOnly = False
        Me.txtPersonentyp.IsResetTextOnValidate = True
        Me.txtPersonentyp.IsShowActiveBackColor = False
        Me.txtPersonentyp.IsShowAllIfNone = True
        Me.txtPersonentyp.IsShowAllIfOnlyOneLeft = False
        Me.txtPersonentyp.IsShowInfoTextTooltip = False
        Me.txtPersonentyp.IsShowListToolTips = True
        Me.txtPersonentyp.IsShowReadOnlyBackColor = True
        Me.txtPersonentyp.IsSorted = True
        Me.txtPersonentyp.Label = "Personentyp"
        Me.txtPersonentyp.LabelWidth = 150
        Me.txtPersonentyp.ListTimerInterval = 400
        Me.txtPersonentyp.ListToolTipsDelay = 1000
        Me.txtPersonentyp.ListToolTipsPositionDelta_X = 10
        Me.txtPersonentyp.ListToolTipsPositionDelta_Y = 24
        Me.txtPersonentyp.Location = New System.Drawing.Point(3, 380)
        Me.txtPersonentyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPersonentyp.Name = "txtPersonentyp"
        Me.txtPersonentyp.OnlySearchColumns = CType(resources.GetObject("txtPersonentyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtPersonentyp.OwnerForm = Nothing
        Me.txtPersonentyp.PopupMinimumWidth = 300
        Me.txtPersonentyp.SearchInText = True
        Me.txtPersonentyp.SearchInValueMember = True
        Me.txtPersonentyp.SearchOnlyDisplayMember = False
        Me.txtPersonentyp.SelectOnFocus = True
        Me.txtPersonentyp.Size = New System.Drawing.Size(469, 21)
        Me.txtPersonentyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtPersonentyp.SortedColumn = ""
        Me.txtPersonentyp.TabIndex = 16
        Me.txtPersonentyp.TagExt = Nothing
        Me.txtPersonentyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPersonentyp.TextBackColor = System.Drawing.Color.White
        Me.txtPersonentyp.TextColor = System.Drawing.Color.Black
        Me.txtPersonentyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPersonentyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtPersonentyp.Ticks = CType(0, Long)
        Me.txtPersonentyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtPersonentyp.Value = ""
        Me.txtPersonentyp.ValueMember = ""
        Me.txtPersonentyp.VisibleColumns = CType(resources.GetObject("txtPersonentyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtPersonentyp.WatermarkText = ""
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
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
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
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(3, 461)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(469, 57)
        Me.txtBemerkung.TabIndex = 19
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txteMail
        '
        Me.txteMail.AllowedChars = ""
        Me.txteMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txteMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txteMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txteMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txteMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txteMail.ButtonTabStop = False
        Me.txteMail.ButtonToolTip = ""
        Me.txteMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txteMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txteMail.ContextMenuInt = Nothing
        Me.txteMail.DisplayMember = ""
        Me.txteMail.DisplayText = ""
        Me.txteMail.DropDownWidth = 80
        Me.txteMail.EingabeToolTip = ""
        Me.txteMail.Einheit = "Label1"
        Me.txteMail.EinheitWidth = 30
        Me.txteMail.ForeColor = System.Drawing.Color.Coral
        Me.txteMail.IsButtonEnabled = True
        Me.txteMail.IsButtonVisible = False
        Me.txteMail.IsCheckForDistinctValues = True
        Me.txteMail.IsCheckForListItems = False
        Me.txteMail.IsDisableEvents = False
        Me.txteMail.IsEinheitVisible = False
        Me.txteMail.IsLabelBold = False
        Me.txteMail.IsLabelVisible = True
        Me.txteMail.IsMultiLine = False
        Me.txteMail.IsReadOnly = False
        Me.txteMail.IsShowActiveBackColor = False
        Me.txteMail.IsShowReadOnlyBackColor = True
        Me.txteMail.IsSorted = True
        Me.txteMail.IsUseAdjustWidthComboBox = True
        Me.txteMail.Label = "E-Mail-Adresse"
        Me.txteMail.LabelWidth = 150
        Me.txteMail.Location = New System.Drawing.Point(3, 353)
        Me.txteMail.MaxLength = 32767
        Me.txteMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txteMail.Name = "txteMail"
        Me.txteMail.OLEDBConnection = Nothing
        Me.txteMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txteMail.SelectOnFocus = True
        Me.txteMail.SelectSQL = ""
        Me.txteMail.Size = New System.Drawing.Size(469, 21)
        Me.txteMail.TabIndex = 15
        Me.txteMail.TagExt = Nothing
        Me.txteMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txteMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txteMail.TextBackColor = System.Drawing.SystemColors.Window
        Me.txteMail.TextColor = System.Drawing.Color.Black
        Me.txteMail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txteMail.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txteMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txteMail.Value = ""
        Me.txteMail.ValueMember = ""
        '
        'txtLand
        '
        Me.txtLand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLand.ButtonTabStop = False
        Me.txtLand.ButtonToolTip = ""
        Me.txtLand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLand.DataFilter = ""
        Me.txtLand.DataTable = Nothing
        Me.txtLand.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtLand.DisplayMember = ""
        Me.txtLand.ExcludeSearchColumns = CType(resources.GetObject("txtLand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLand.InfoText = ""
        Me.txtLand.IsButtonEnabled = True
        Me.txtLand.IsClosePopupIfNone = True
        Me.txtLand.IsLabelBold = False
        Me.txtLand.IsLabelVisible = True
        Me.txtLand.IsOpenPopupIfNone = True
        Me.txtLand.IsReadOnly = False
        Me.txtLand.IsResetTextOnValidate = True
        Me.txtLand.IsShowActiveBackColor = False
        Me.txtLand.IsShowAllIfNone = True
        Me.txtLand.IsShowAllIfOnlyOneLeft = False
        Me.txtLand.IsShowInfoTextTooltip = False
        Me.txtLand.IsShowListToolTips = True
        Me.txtLand.IsShowReadOnlyBackColor = True
        Me.txtLand.IsSorted = True
        Me.txtLand.Label = "Land"
        Me.txtLand.LabelWidth = 150
        Me.txtLand.ListTimerInterval = 400
        Me.txtLand.ListToolTipsDelay = 1000
        Me.txtLand.ListToolTipsPositionDelta_X = 10
        Me.txtLand.ListToolTipsPositionDelta_Y = 24
        Me.txtLand.Location = New System.Drawing.Point(3, 246)
        Me.txtLand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLand.Name = "txtLand"
        Me.txtLand.OnlySearchColumns = CType(resources.GetObject("txtLand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLand.OwnerForm = Nothing
        Me.txtLand.PopupMinimumWidth = 300
        Me.txtLand.SearchInText = True
        Me.txtLand.SearchInValueMember = True
        Me.txtLand.SearchOnlyDisplayMember = False
        Me.txtLand.SelectOnFocus = True
        Me.txtLand.Size = New System.Drawing.Size(469, 21)
        Me.txtLand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLand.SortedColumn = ""
        Me.txtLand.TabIndex = 11
        Me.txtLand.TagExt = Nothing
        Me.txtLand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLand.TextBackColor = System.Drawing.Color.White
        Me.txtLand.TextColor = System.Drawing.Color.Black
        Me.txtLand.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLand.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLand.Ticks = CType(0, Long)
        Me.txtLand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtLand.Value = ""
        Me.txtLand.ValueMember = ""
        Me.txtLand.VisibleColumns = CType(resources.GetObject("txtLand.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLand.WatermarkText = ""
        '
        'txtMobiltelefon
        '
        Me.txtMobiltelefon.AllowedChars = ""
        Me.txtMobiltelefon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobiltelefon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMobiltelefon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMobiltelefon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMobiltelefon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMobiltelefon.ButtonTabStop = False
        Me.txtMobiltelefon.ButtonToolTip = ""
        Me.txtMobiltelefon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMobiltelefon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMobiltelefon.ContextMenuInt = Nothing
        Me.txtMobiltelefon.DisplayMember = ""
        Me.txtMobiltelefon.DisplayText = ""
        Me.txtMobiltelefon.DropDownWidth = 80
        Me.txtMobiltelefon.EingabeToolTip = ""
        Me.txtMobiltelefon.Einheit = "Label1"
        Me.txtMobiltelefon.EinheitWidth = 30
        Me.txtMobiltelefon.ForeColor = System.Drawing.Color.Coral
        Me.txtMobiltelefon.IsButtonEnabled = True
        Me.txtMobiltelefon.IsButtonVisible = False
        Me.txtMobiltelefon.IsCheckForDistinctValues = True
        Me.txtMobiltelefon.IsCheckForListItems = False
        Me.txtMobiltelefon.IsDisableEvents = False
        Me.txtMobiltelefon.IsEinheitVisible = False
        Me.txtMobiltelefon.IsLabelBold = False
        Me.txtMobiltelefon.IsLabelVisible = True
        Me.txtMobiltelefon.IsMultiLine = False
        Me.txtMobiltelefon.IsReadOnly = False
        Me.txtMobiltelefon.IsShowActiveBackColor = False
        Me.txtMobiltelefon.IsShowReadOnlyBackColor = True
        Me.txtMobiltelefon.IsSorted = True
        Me.txtMobiltelefon.IsUseAdjustWidthComboBox = True
        Me.txtMobiltelefon.Label = "Mobiltelefon"
        Me.txtMobiltelefon.LabelWidth = 150
        Me.txtMobiltelefon.Location = New System.Drawing.Point(3, 326)
        Me.txtMobiltelefon.MaxLength = 32767
        Me.txtMobiltelefon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMobiltelefon.Name = "txtMobiltelefon"
        Me.txtMobiltelefon.OLEDBConnection = Nothing
        Me.txtMobiltelefon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMobiltelefon.SelectOnFocus = True
        Me.txtMobiltelefon.SelectSQL = ""
        Me.txtMobiltelefon.Size = New System.Drawing.Size(469, 21)
        Me.txtMobiltelefon.TabIndex = 14
        Me.txtMobiltelefon.TagExt = Nothing
        Me.txtMobiltelefon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMobiltelefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMobiltelefon.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMobiltelefon.TextColor = System.Drawing.Color.Black
        Me.txtMobiltelefon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMobiltelefon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMobiltelefon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMobiltelefon.Value = ""
        Me.txtMobiltelefon.ValueMember = ""
        '
        'txtTelefon
        '
        Me.txtTelefon.AllowedChars = ""
        Me.txtTelefon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelefon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTelefon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTelefon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTelefon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtTelefon.ButtonTabStop = False
        Me.txtTelefon.ButtonToolTip = ""
        Me.txtTelefon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTelefon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtTelefon.ContextMenuInt = Nothing
        Me.txtTelefon.DisplayMember = ""
        Me.txtTelefon.DisplayText = ""
        Me.txtTelefon.DropDownWidth = 80
        Me.txtTelefon.EingabeToolTip = ""
        Me.txtTelefon.Einheit = "Label1"
        Me.txtTelefon.EinheitWidth = 30
        Me.txtTelefon.ForeColor = System.Drawing.Color.Coral
        Me.txtTelefon.IsButtonEnabled = True
        Me.txtTelefon.IsButtonVisible = False
        Me.txtTelefon.IsCheckForDistinctValues = True
        Me.txtTelefon.IsCheckForListItems = False
        Me.txtTelefon.IsDisableEvents = False
        Me.txtTelefon.IsEinheitVisible = False
        Me.txtTelefon.IsLabelBold = False
        Me.txtTelefon.IsLabelVisible = True
        Me.txtTelefon.IsMultiLine = False
        Me.txtTelefon.IsReadOnly = False
        Me.txtTelefon.IsShowActiveBackColor = False
        Me.txtTelefon.IsShowReadOnlyBackColor = True
        Me.txtTelefon.IsSorted = True
        Me.txtTelefon.IsUseAdjustWidthComboBox = True
        Me.txtTelefon.Label = "Telefon"
        Me.txtTelefon.LabelWidth = 150
        Me.txtTelefon.Location = New System.Drawing.Point(3, 273)
        Me.txtTelefon.MaxLength = 32767
        Me.txtTelefon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.OLEDBConnection = Nothing
        Me.txtTelefon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTelefon.SelectOnFocus = True
        Me.txtTelefon.SelectSQL = ""
        Me.txtTelefon.Size = New System.Drawing.Size(469, 21)
        Me.txtTelefon.TabIndex = 12
        Me.txtTelefon.TagExt = Nothing
        Me.txtTelefon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTelefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTelefon.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTelefon.TextColor = System.Drawing.Color.Black
        Me.txtTelefon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTelefon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTelefon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTelefon.Value = ""
        Me.txtTelefon.ValueMember = ""
        '
        'txtStrasse
        '
        Me.txtStrasse.AllowedChars = ""
        Me.txtStrasse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStrasse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStrasse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStrasse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStrasse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStrasse.ButtonTabStop = False
        Me.txtStrasse.ButtonToolTip = ""
        Me.txtStrasse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStrasse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStrasse.ContextMenuInt = Nothing
        Me.txtStrasse.DisplayMember = ""
        Me.txtStrasse.DisplayText = ""
        Me.txtStrasse.DropDownWidth = 80
        Me.txtStrasse.EingabeToolTip = ""
        Me.txtStrasse.Einheit = "Label1"
        Me.txtStrasse.EinheitWidth = 30
        Me.txtStrasse.ForeColor = System.Drawing.Color.Coral
        Me.txtStrasse.IsButtonEnabled = True
        Me.txtStrasse.IsButtonVisible = False
        Me.txtStrasse.IsCheckForDistinctValues = True
        Me.txtStrasse.IsCheckForListItems = False
        Me.txtStrasse.IsDisableEvents = False
        Me.txtStrasse.IsEinheitVisible = False
        Me.txtStrasse.IsLabelBold = False
        Me.txtStrasse.IsLabelVisible = True
        Me.txtStrasse.IsMultiLine = False
        Me.txtStrasse.IsReadOnly = False
        Me.txtStrasse.IsShowActiveBackColor = False
        Me.txtStrasse.IsShowReadOnlyBackColor = True
        Me.txtStrasse.IsSorted = True
        Me.txtStrasse.IsUseAdjustWidthComboBox = True
        Me.txtStrasse.Label = "Straße"
        Me.txtStrasse.LabelWidth = 150
        Me.txtStrasse.Location = New System.Drawing.Point(3, 165)
        Me.txtStrasse.MaxLength = 32767
        Me.txtStrasse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.OLEDBConnection = Nothing
        Me.txtStrasse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStrasse.SelectOnFocus = True
        Me.txtStrasse.SelectSQL = ""
        Me.txtStrasse.Size = New System.Drawing.Size(469, 21)
        Me.txtStrasse.TabIndex = 7
        Me.txtStrasse.TagExt = Nothing
        Me.txtStrasse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStrasse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStrasse.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtStrasse.TextColor = System.Drawing.Color.Black
        Me.txtStrasse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStrasse.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStrasse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStrasse.Value = ""
        Me.txtStrasse.ValueMember = ""
        '
        'txtOrt
        '
        Me.txtOrt.AllowedChars = ""
        Me.txtOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOrt.ButtonTabStop = False
        Me.txtOrt.ButtonToolTip = ""
        Me.txtOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtOrt.ContextMenuInt = Nothing
        Me.txtOrt.DisplayMember = ""
        Me.txtOrt.DisplayText = ""
        Me.txtOrt.DropDownWidth = 80
        Me.txtOrt.EingabeToolTip = ""
        Me.txtOrt.Einheit = "Label1"
        Me.txtOrt.EinheitWidth = 30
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
        Me.txtOrt.IsReadOnly = False
        Me.txtOrt.IsShowActiveBackColor = False
        Me.txtOrt.IsShowReadOnlyBackColor = True
        Me.txtOrt.IsSorted = True
        Me.txtOrt.IsUseAdjustWidthComboBox = True
        Me.txtOrt.Label = "Ort"
        Me.txtOrt.LabelWidth = 30
        Me.txtOrt.Location = New System.Drawing.Point(231, 192)
        Me.txtOrt.MaxLength = 32767
        Me.txtOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.OLEDBConnection = Nothing
        Me.txtOrt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrt.SelectOnFocus = True
        Me.txtOrt.SelectSQL = ""
        Me.txtOrt.Size = New System.Drawing.Size(241, 21)
        Me.txtOrt.TabIndex = 9
        Me.txtOrt.TagExt = Nothing
        Me.txtOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOrt.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtOrt.TextColor = System.Drawing.Color.Black
        Me.txtOrt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOrt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOrt.Value = ""
        Me.txtOrt.ValueMember = ""
        '
        'txtPLZ
        '
        Me.txtPLZ.AllowedChars = ""
        Me.txtPLZ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPLZ.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPLZ.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPLZ.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPLZ.ButtonTabStop = False
        Me.txtPLZ.ButtonToolTip = ""
        Me.txtPLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPLZ.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPLZ.ContextMenuInt = Nothing
        Me.txtPLZ.DisplayMember = ""
        Me.txtPLZ.DisplayText = ""
        Me.txtPLZ.DropDownWidth = 80
        Me.txtPLZ.EingabeToolTip = ""
        Me.txtPLZ.Einheit = "Label1"
        Me.txtPLZ.EinheitWidth = 30
        Me.txtPLZ.ForeColor = System.Drawing.Color.Coral
        Me.txtPLZ.IsButtonEnabled = True
        Me.txtPLZ.IsButtonVisible = False
        Me.txtPLZ.IsCheckForDistinctValues = True
        Me.txtPLZ.IsCheckForListItems = False
        Me.txtPLZ.IsDisableEvents = False
        Me.txtPLZ.IsEinheitVisible = False
        Me.txtPLZ.IsLabelBold = False
        Me.txtPLZ.IsLabelVisible = True
        Me.txtPLZ.IsMultiLine = False
        Me.txtPLZ.IsReadOnly = False
        Me.txtPLZ.IsShowActiveBackColor = False
        Me.txtPLZ.IsShowReadOnlyBackColor = True
        Me.txtPLZ.IsSorted = True
        Me.txtPLZ.IsUseAdjustWidthComboBox = True
        Me.txtPLZ.Label = "PLZ"
        Me.txtPLZ.LabelWidth = 150
        Me.txtPLZ.Location = New System.Drawing.Point(3, 192)
        Me.txtPLZ.MaxLength = 32767
        Me.txtPLZ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.OLEDBConnection = Nothing
        Me.txtPLZ.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPLZ.SelectOnFocus = True
        Me.txtPLZ.SelectSQL = ""
        Me.txtPLZ.Size = New System.Drawing.Size(224, 21)
        Me.txtPLZ.TabIndex = 8
        Me.txtPLZ.TagExt = Nothing
        Me.txtPLZ.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPLZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPLZ.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtPLZ.TextColor = System.Drawing.Color.Black
        Me.txtPLZ.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPLZ.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtPLZ.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPLZ.Value = ""
        Me.txtPLZ.ValueMember = ""
        '
        'txtNachname
        '
        Me.txtNachname.AllowedChars = ""
        Me.txtNachname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNachname.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNachname.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNachname.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNachname.ButtonTabStop = False
        Me.txtNachname.ButtonToolTip = ""
        Me.txtNachname.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNachname.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtNachname.ContextMenuInt = Nothing
        Me.txtNachname.DisplayMember = ""
        Me.txtNachname.DisplayText = ""
        Me.txtNachname.DropDownWidth = 80
        Me.txtNachname.EingabeToolTip = ""
        Me.txtNachname.Einheit = "Label1"
        Me.txtNachname.EinheitWidth = 30
        Me.txtNachname.ForeColor = System.Drawing.Color.Coral
        Me.txtNachname.IsButtonEnabled = True
        Me.txtNachname.IsButtonVisible = False
        Me.txtNachname.IsCheckForDistinctValues = True
        Me.txtNachname.IsCheckForListItems = False
        Me.txtNachname.IsDisableEvents = False
        Me.txtNachname.IsEinheitVisible = False
        Me.txtNachname.IsLabelBold = False
        Me.txtNachname.IsLabelVisible = True
        Me.txtNachname.IsMultiLine = False
        Me.txtNachname.IsReadOnly = False
        Me.txtNachname.IsShowActiveBackColor = False
        Me.txtNachname.IsShowReadOnlyBackColor = True
        Me.txtNachname.IsSorted = True
        Me.txtNachname.IsUseAdjustWidthComboBox = True
        Me.txtNachname.Label = "Nachname"
        Me.txtNachname.LabelWidth = 150
        Me.txtNachname.Location = New System.Drawing.Point(3, 113)
        Me.txtNachname.MaxLength = 32767
        Me.txtNachname.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachname.Name = "txtNachname"
        Me.txtNachname.OLEDBConnection = Nothing
        Me.txtNachname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNachname.SelectOnFocus = True
        Me.txtNachname.SelectSQL = ""
        Me.txtNachname.Size = New System.Drawing.Size(469, 21)
        Me.txtNachname.TabIndex = 5
        Me.txtNachname.TagExt = Nothing
        Me.txtNachname.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNachname.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtNachname.TextColor = System.Drawing.Color.Black
        Me.txtNachname.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachname.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachname.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNachname.Value = ""
        Me.txtNachname.ValueMember = ""
        '
        'txtVorname
        '
        Me.txtVorname.AllowedChars = ""
        Me.txtVorname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVorname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVorname.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtVorname.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVorname.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtVorname.ButtonTabStop = False
        Me.txtVorname.ButtonToolTip = ""
        Me.txtVorname.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVorname.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtVorname.ContextMenuInt = Nothing
        Me.txtVorname.DisplayMember = ""
        Me.txtVorname.DisplayText = ""
        Me.txtVorname.DropDownWidth = 80
        Me.txtVorname.EingabeToolTip = ""
        Me.txtVorname.Einheit = "Label1"
        Me.txtVorname.EinheitWidth = 30
        Me.txtVorname.ForeColor = System.Drawing.Color.Coral
        Me.txtVorname.IsButtonEnabled = True
        Me.txtVorname.IsButtonVisible = False
        Me.txtVorname.IsCheckForDistinctValues = True
        Me.txtVorname.IsCheckForListItems = False
        Me.txtVorname.IsDisableEvents = False
        Me.txtVorname.IsEinheitVisible = False
        Me.txtVorname.IsLabelBold = False
        Me.txtVorname.IsLabelVisible = True
        Me.txtVorname.IsMultiLine = False
        Me.txtVorname.IsReadOnly = False
        Me.txtVorname.IsShowActiveBackColor = False
        Me.txtVorname.IsShowReadOnlyBackColor = True
        Me.txtVorname.IsSorted = True
        Me.txtVorname.IsUseAdjustWidthComboBox = True
        Me.txtVorname.Label = "Vorname"
        Me.txtVorname.LabelWidth = 150
        Me.txtVorname.Location = New System.Drawing.Point(3, 87)
        Me.txtVorname.MaxLength = 32767
        Me.txtVorname.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.OLEDBConnection = Nothing
        Me.txtVorname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVorname.SelectOnFocus = True
        Me.txtVorname.SelectSQL = ""
        Me.txtVorname.Size = New System.Drawing.Size(469, 21)
        Me.txtVorname.TabIndex = 4
        Me.txtVorname.TagExt = Nothing
        Me.txtVorname.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVorname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVorname.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtVorname.TextColor = System.Drawing.Color.Black
        Me.txtVorname.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVorname.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVorname.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtVorname.Value = ""
        Me.txtVorname.ValueMember = ""
        '
        'chkIsVisible
        '
        Me.chkIsVisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsVisible.Location = New System.Drawing.Point(404, 7)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
        Me.chkIsVisible.TabIndex = 1
        Me.chkIsVisible.Values.Text = "Sichtbar"
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AllowedChars = ""
        Me.txtBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeobachter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = ""
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBeobachter.ContextMenuInt = Nothing
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.DisplayText = ""
        Me.txtBeobachter.DropDownWidth = 80
        Me.txtBeobachter.EingabeToolTip = ""
        Me.txtBeobachter.Einheit = "Label1"
        Me.txtBeobachter.EinheitWidth = 30
        Me.txtBeobachter.ForeColor = System.Drawing.Color.Coral
        Me.txtBeobachter.IsButtonEnabled = True
        Me.txtBeobachter.IsButtonVisible = False
        Me.txtBeobachter.IsCheckForDistinctValues = True
        Me.txtBeobachter.IsCheckForListItems = False
        Me.txtBeobachter.IsDisableEvents = False
        Me.txtBeobachter.IsEinheitVisible = False
        Me.txtBeobachter.IsLabelBold = True
        Me.txtBeobachter.IsLabelVisible = True
        Me.txtBeobachter.IsMultiLine = False
        Me.txtBeobachter.IsReadOnly = False
        Me.txtBeobachter.IsShowActiveBackColor = False
        Me.txtBeobachter.IsShowReadOnlyBackColor = True
        Me.txtBeobachter.IsSorted = True
        Me.txtBeobachter.IsUseAdjustWidthComboBox = True
        Me.txtBeobachter.Label = "Angezeigter Name"
        Me.txtBeobachter.LabelWidth = 150
        Me.txtBeobachter.Location = New System.Drawing.Point(3, 33)
        Me.txtBeobachter.MaxLength = 32767
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OLEDBConnection = Nothing
        Me.txtBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.SelectSQL = ""
        Me.txtBeobachter.Size = New System.Drawing.Size(469, 21)
        Me.txtBeobachter.TabIndex = 2
        Me.txtBeobachter.TagExt = Nothing
        Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeobachter.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        '
        'txtGUIDBeobachter
        '
        Me.txtGUIDBeobachter.AllowedChars = ""
        Me.txtGUIDBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDBeobachter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDBeobachter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDBeobachter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDBeobachter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDBeobachter.ButtonTabStop = False
        Me.txtGUIDBeobachter.ButtonToolTip = ""
        Me.txtGUIDBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDBeobachter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGUIDBeobachter.ContextMenuInt = Nothing
        Me.txtGUIDBeobachter.DisplayMember = ""
        Me.txtGUIDBeobachter.DisplayText = ""
        Me.txtGUIDBeobachter.DropDownWidth = 80
        Me.txtGUIDBeobachter.EingabeToolTip = ""
        Me.txtGUIDBeobachter.Einheit = "Label1"
        Me.txtGUIDBeobachter.EinheitWidth = 30
        Me.txtGUIDBeobachter.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDBeobachter.IsButtonEnabled = True
        Me.txtGUIDBeobachter.IsButtonVisible = False
        Me.txtGUIDBeobachter.IsCheckForDistinctValues = True
        Me.txtGUIDBeobachter.IsCheckForListItems = False
        Me.txtGUIDBeobachter.IsDisableEvents = False
        Me.txtGUIDBeobachter.IsEinheitVisible = False
        Me.txtGUIDBeobachter.IsLabelBold = False
        Me.txtGUIDBeobachter.IsLabelVisible = True
        Me.txtGUIDBeobachter.IsMultiLine = False
        Me.txtGUIDBeobachter.IsReadOnly = True
        Me.txtGUIDBeobachter.IsShowActiveBackColor = False
        Me.txtGUIDBeobachter.IsShowReadOnlyBackColor = True
        Me.txtGUIDBeobachter.IsSorted = True
        Me.txtGUIDBeobachter.IsUseAdjustWidthComboBox = True
        Me.txtGUIDBeobachter.Label = "GUID-Beobachter"
        Me.txtGUIDBeobachter.LabelWidth = 150
        Me.txtGUIDBeobachter.Location = New System.Drawing.Point(3, 6)
        Me.txtGUIDBeobachter.MaxLength = 32767
        Me.txtGUIDBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDBeobachter.Name = "txtGUIDBeobachter"
        Me.txtGUIDBeobachter.OLEDBConnection = Nothing
        Me.txtGUIDBeobachter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDBeobachter.SelectOnFocus = True
        Me.txtGUIDBeobachter.SelectSQL = ""
        Me.txtGUIDBeobachter.Size = New System.Drawing.Size(395, 21)
        Me.txtGUIDBeobachter.TabIndex = 0
        Me.txtGUIDBeobachter.TagExt = Nothing
        Me.txtGUIDBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDBeobachter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDBeobachter.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGUIDBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtGUIDBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGUIDBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGUIDBeobachter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDBeobachter.Value = ""
        Me.txtGUIDBeobachter.ValueMember = ""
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
        Me.SplitterMain.Panel1.Controls.Add(Me.KryptonPanel1)
        Me.SplitterMain.Panel1.Controls.Add(Me.Header)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelDataBirdBaseLizenzen)
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelDataBirdBaseGruppen)
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelDataBatBase)
        Me.SplitterMain.Panel2.Controls.Add(Me.PanelDataBirdBase)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplitterMain.Size = New System.Drawing.Size(1088, 606)
        Me.SplitterMain.SplitterDistance = 482
        Me.SplitterMain.TabIndex = 25
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddBeobachterPublicDirectory, Me.cmdLockStatus, Me.cmdOffiziell, Me.cmdDetailMode})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(482, 31)
        Me.Header.TabIndex = 26
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Beobachter bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'cmdAddBeobachterPublicDirectory
        '
        Me.cmdAddBeobachterPublicDirectory.Image = My.Resources.Resources.add
        Me.cmdAddBeobachterPublicDirectory.UniqueName = "64646addef7d4ce188e0ad02690deef9"
        Me.cmdAddBeobachterPublicDirectory.Visible = False
        '
        'cmdLockStatus
        '
        Me.cmdLockStatus.Image = My.Resources.Resources.add
        Me.cmdLockStatus.UniqueName = "E66788756E7049E9E480911BAC9E3749"
        '
        'cmdOffiziell
        '
        Me.cmdOffiziell.Image = My.Resources.Resources.add
        Me.cmdOffiziell.UniqueName = "5E25030CC5A54B35108BC3E9EC05557D"
        '
        'cmdDetailMode
        '
        Me.cmdDetailMode.Image = My.Resources.Resources.add
        Me.cmdDetailMode.ToolTipTitle = "Detail-Ansicht auswählen"
        Me.cmdDetailMode.UniqueName = "8FA7618EA2A142080F8BA1F715F61309"
        '
        'PanelDataBirdBaseLizenzen
        '
        Me.PanelDataBirdBaseLizenzen.Controls.Add(Me.GridGroupingControlLizenzen)
        Me.PanelDataBirdBaseLizenzen.Controls.Add(Me.HeaderLizenzen)
        Me.PanelDataBirdBaseLizenzen.Location = New System.Drawing.Point(422, 3)
        Me.PanelDataBirdBaseLizenzen.Name = "PanelDataBirdBaseLizenzen"
        Me.PanelDataBirdBaseLizenzen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBirdBaseLizenzen.Size = New System.Drawing.Size(167, 162)
        Me.PanelDataBirdBaseLizenzen.TabIndex = 32
        '
        'GridGroupingControlLizenzen
        '
        Me.GridGroupingControlLizenzen.AllColumns = CType(resources.GetObject("GridGroupingControlLizenzen.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLizenzen.AllowDropDBFFiles = False
        Me.GridGroupingControlLizenzen.AllowUserEditColumnPositions = True
        Me.GridGroupingControlLizenzen.AllowUserResizeColumns = True
        Me.GridGroupingControlLizenzen.AllowUserResizeRows = False
        Me.GridGroupingControlLizenzen.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControlLizenzen.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControlLizenzen.AppTitle = ""
        Me.GridGroupingControlLizenzen.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControlLizenzen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControlLizenzen.ColumnCaptions = CType(resources.GetObject("GridGroupingControlLizenzen.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControlLizenzen.ColumnMinWidth = 100
        Me.GridGroupingControlLizenzen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControlLizenzen.ExcludeColumns = CType(resources.GetObject("GridGroupingControlLizenzen.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLizenzen.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControlLizenzen.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControlLizenzen.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControlLizenzen.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControlLizenzen.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControlLizenzen.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControlLizenzen.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControlLizenzen.IsCanEditCell = False
        Me.GridGroupingControlLizenzen.IsReadOnly = False
        Me.GridGroupingControlLizenzen.IsSetColumnsCaptions = True
        Me.GridGroupingControlLizenzen.IsSetColumnsPosition = True
        Me.GridGroupingControlLizenzen.IsSetColumnsWidth = True
        Me.GridGroupingControlLizenzen.IsSetVisibleColumns = True
        Me.GridGroupingControlLizenzen.IsShowFilterBar = False
        Me.GridGroupingControlLizenzen.IsToolTipVisible = True
        Me.GridGroupingControlLizenzen.IsUseAlternatingRowColor = True
        Me.GridGroupingControlLizenzen.IsUseAutoColumnWidths = False
        Me.GridGroupingControlLizenzen.IsUseGridLines = False
        Me.GridGroupingControlLizenzen.IsUseInternColumnRemove = False
        Me.GridGroupingControlLizenzen.IsUseInternColumnSelection = False
        Me.GridGroupingControlLizenzen.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControlLizenzen.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Small
        Me.GridGroupingControlLizenzen.Location = New System.Drawing.Point(0, 31)
        Me.GridGroupingControlLizenzen.MaxRowsFilterBar = 50000
        Me.GridGroupingControlLizenzen.MultiSelect = False
        Me.GridGroupingControlLizenzen.Name = "GridGroupingControlLizenzen"
        Me.GridGroupingControlLizenzen.RegistryName = ""
        Me.GridGroupingControlLizenzen.RegistryType = ""
        Me.GridGroupingControlLizenzen.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControlLizenzen.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControlLizenzen.Size = New System.Drawing.Size(167, 131)
        Me.GridGroupingControlLizenzen.StandardColumns = CType(resources.GetObject("GridGroupingControlLizenzen.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControlLizenzen.TabIndex = 30
        Me.GridGroupingControlLizenzen.TabStop = False
        Me.GridGroupingControlLizenzen.Text = "GridGroupingEx1"
        Me.GridGroupingControlLizenzen.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControlLizenzen.VersionInfo = "1.0.5.968"
        Me.GridGroupingControlLizenzen.WantTabKey = False
        '
        'HeaderLizenzen
        '
        Me.HeaderLizenzen.AllowButtonSpecToolTips = True
        Me.HeaderLizenzen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HeaderLizenzen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdLizenzAdd, Me.cmdLizenzEdit, Me.cmdLizenzRemove, Me.cmdLizenzClear})
        Me.HeaderLizenzen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLizenzen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderLizenzen.Name = "HeaderLizenzen"
        Me.HeaderLizenzen.Size = New System.Drawing.Size(167, 31)
        Me.HeaderLizenzen.TabIndex = 29
        Me.HeaderLizenzen.Values.Description = ""
        Me.HeaderLizenzen.Values.Heading = "Lizenzen"
        Me.HeaderLizenzen.Values.Image = Nothing
        '
        'cmdLizenzAdd
        '
        Me.cmdLizenzAdd.Image = My.Resources.Resources.add
        Me.cmdLizenzAdd.ToolTipTitle = "Lizenz hinzufügen"
        Me.cmdLizenzAdd.UniqueName = "35C07B23E6934ADFCCA1478B6F662419"
        '
        'cmdLizenzEdit
        '
        Me.cmdLizenzEdit.ToolTipTitle = "Lizenz bearbeiten"
        Me.cmdLizenzEdit.UniqueName = "41D1D9309A3C4071A79C664A97E9D86C"
        '
        'cmdLizenzRemove
        '
        Me.cmdLizenzRemove.ToolTipTitle = "Ausgewählte Lizenzen entfernen"
        Me.cmdLizenzRemove.UniqueName = "66D55C810D1647F961BA8B8B1568F4D9"
        '
        'cmdLizenzClear
        '
        Me.cmdLizenzClear.ToolTipTitle = "Alle Lizenzen entfernen"
        Me.cmdLizenzClear.UniqueName = "83FC4B43B3F5478C8EAC8D5C18048C3D"
        '
        'PanelDataBirdBaseGruppen
        '
        Me.PanelDataBirdBaseGruppen.Controls.Add(Me.lstGruppe)
        Me.PanelDataBirdBaseGruppen.Controls.Add(Me.HeaderGruppen)
        Me.PanelDataBirdBaseGruppen.Location = New System.Drawing.Point(441, 348)
        Me.PanelDataBirdBaseGruppen.Name = "PanelDataBirdBaseGruppen"
        Me.PanelDataBirdBaseGruppen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBirdBaseGruppen.Size = New System.Drawing.Size(139, 157)
        Me.PanelDataBirdBaseGruppen.TabIndex = 28
        '
        'lstGruppe
        '
        Me.lstGruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGruppe.Location = New System.Drawing.Point(0, 31)
        Me.lstGruppe.Name = "lstGruppe"
        Me.lstGruppe.Size = New System.Drawing.Size(139, 126)
        Me.lstGruppe.TabIndex = 30
        Me.lstGruppe.TabStop = False
        '
        'HeaderGruppen
        '
        Me.HeaderGruppen.AllowButtonSpecToolTips = True
        Me.HeaderGruppen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HeaderGruppen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdEWFAdd, Me.cmdEWFRemove, Me.cmdEWFClear, Me.cmdEWFSetAB})
        Me.HeaderGruppen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGruppen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGruppen.Name = "HeaderGruppen"
        Me.HeaderGruppen.Size = New System.Drawing.Size(139, 31)
        Me.HeaderGruppen.TabIndex = 29
        Me.HeaderGruppen.Values.Description = ""
        Me.HeaderGruppen.Values.Heading = "Mitglieder"
        Me.HeaderGruppen.Values.Image = Nothing
        '
        'cmdEWFAdd
        '
        Me.cmdEWFAdd.Image = My.Resources.Resources.add
        Me.cmdEWFAdd.ToolTipTitle = "Beringer hinzufügen"
        Me.cmdEWFAdd.UniqueName = "35C07B23E6934ADFCCA1478B6F662419"
        '
        'cmdEWFRemove
        '
        Me.cmdEWFRemove.ToolTipTitle = "Ausgewählte Beringer entfernen"
        Me.cmdEWFRemove.UniqueName = "66D55C810D1647F961BA8B8B1568F4D9"
        '
        'cmdEWFClear
        '
        Me.cmdEWFClear.ToolTipTitle = "Alle Beringer entfernen"
        Me.cmdEWFClear.UniqueName = "83FC4B43B3F5478C8EAC8D5C18048C3D"
        '
        'cmdEWFSetAB
        '
        Me.cmdEWFSetAB.Image = My.Resources.Resources.add
        Me.cmdEWFSetAB.ToolTipTitle = "Beringer als Ansprechpartner festlegen"
        Me.cmdEWFSetAB.UniqueName = "78970C8997E44E67A992A1B08403611A"
        '
        'PanelDataBatBase
        '
        Me.PanelDataBatBase.Controls.Add(Me.PanelDataBatBaseIntern)
        Me.PanelDataBatBase.Controls.Add(Me.HeaderBatBase)
        Me.PanelDataBatBase.Location = New System.Drawing.Point(221, 0)
        Me.PanelDataBatBase.Name = "PanelDataBatBase"
        Me.PanelDataBatBase.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBatBase.Size = New System.Drawing.Size(195, 511)
        Me.PanelDataBatBase.TabIndex = 26
        '
        'PanelDataBatBaseIntern
        '
        Me.PanelDataBatBaseIntern.Controls.Add(Me.PanelDataBatBaseMitglieder)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.txtAnsprechberinger)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.txtBeringungen)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.txtAnsprechberinger_OLD)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.txtWiederfunde)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.lblAnsprechberinger_OLD)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.lblBeringergemeinschaft_OLD)
        Me.PanelDataBatBaseIntern.Controls.Add(Me.txtBeringergemeinschaft_OLD)
        Me.PanelDataBatBaseIntern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataBatBaseIntern.Location = New System.Drawing.Point(0, 31)
        Me.PanelDataBatBaseIntern.Name = "PanelDataBatBaseIntern"
        Me.PanelDataBatBaseIntern.Padding = New System.Windows.Forms.Padding(7, 3, 3, 3)
        Me.PanelDataBatBaseIntern.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBatBaseIntern.Size = New System.Drawing.Size(195, 480)
        Me.PanelDataBatBaseIntern.TabIndex = 29
        '
        'PanelDataBatBaseMitglieder
        '
        Me.PanelDataBatBaseMitglieder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDataBatBaseMitglieder.Controls.Add(Me.lstBatBaseMitglieder)
        Me.PanelDataBatBaseMitglieder.Controls.Add(Me.HeaderBatBaseMitglieder)
        Me.PanelDataBatBaseMitglieder.Location = New System.Drawing.Point(5, 87)
        Me.PanelDataBatBaseMitglieder.Name = "PanelDataBatBaseMitglieder"
        Me.PanelDataBatBaseMitglieder.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBatBaseMitglieder.Size = New System.Drawing.Size(184, 251)
        Me.PanelDataBatBaseMitglieder.TabIndex = 3
        '
        'lstBatBaseMitglieder
        '
        Me.lstBatBaseMitglieder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBatBaseMitglieder.Location = New System.Drawing.Point(0, 26)
        Me.lstBatBaseMitglieder.Name = "lstBatBaseMitglieder"
        Me.lstBatBaseMitglieder.Size = New System.Drawing.Size(184, 225)
        Me.lstBatBaseMitglieder.Sorted = True
        Me.lstBatBaseMitglieder.TabIndex = 30
        Me.lstBatBaseMitglieder.TabStop = False
        '
        'HeaderBatBaseMitglieder
        '
        Me.HeaderBatBaseMitglieder.AllowButtonSpecToolTips = True
        Me.HeaderBatBaseMitglieder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HeaderBatBaseMitglieder.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdBatBaseMitgliederAdd, Me.cmdBatBaseMitgliederRemove, Me.cmdBatBaseMitgliederClear})
        Me.HeaderBatBaseMitglieder.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBatBaseMitglieder.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBatBaseMitglieder.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBatBaseMitglieder.Name = "HeaderBatBaseMitglieder"
        Me.HeaderBatBaseMitglieder.Size = New System.Drawing.Size(184, 26)
        Me.HeaderBatBaseMitglieder.TabIndex = 29
        Me.HeaderBatBaseMitglieder.Values.Description = ""
        Me.HeaderBatBaseMitglieder.Values.Heading = "Mitglieder Beringergemeinschaft"
        Me.HeaderBatBaseMitglieder.Values.Image = Nothing
        '
        'cmdBatBaseMitgliederAdd
        '
        Me.cmdBatBaseMitgliederAdd.Image = My.Resources.Resources.add
        Me.cmdBatBaseMitgliederAdd.ToolTipTitle = "Beringer hinzufügen"
        Me.cmdBatBaseMitgliederAdd.UniqueName = "35C07B23E6934ADFCCA1478B6F662419"
        '
        'cmdBatBaseMitgliederRemove
        '
        Me.cmdBatBaseMitgliederRemove.ToolTipTitle = "Ausgewählte Beringer entfernen"
        Me.cmdBatBaseMitgliederRemove.UniqueName = "66D55C810D1647F961BA8B8B1568F4D9"
        '
        'cmdBatBaseMitgliederClear
        '
        Me.cmdBatBaseMitgliederClear.ToolTipTitle = "Alle Beringer entfernen"
        Me.cmdBatBaseMitgliederClear.UniqueName = "83FC4B43B3F5478C8EAC8D5C18048C3D"
        '
        'txtAnsprechberinger
        '
        Me.txtAnsprechberinger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnsprechberinger.ButtonTabStop = False
        Me.txtAnsprechberinger.ButtonToolTip = ""
        Me.txtAnsprechberinger.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnsprechberinger.DataFilter = ""
        Me.txtAnsprechberinger.DataTable = Nothing
        Me.txtAnsprechberinger.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAnsprechberinger.DisplayMember = ""
        Me.txtAnsprechberinger.ExcludeSearchColumns = CType(resources.GetObject("txtAnsprechberinger.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnsprechberinger.InfoText = ""
        Me.txtAnsprechberinger.IsButtonEnabled = True
        Me.txtAnsprechberinger.IsClosePopupIfNone = True
        Me.txtAnsprechberinger.IsLabelBold = False
        Me.txtAnsprechberinger.IsLabelVisible = True
        Me.txtAnsprechberinger.IsOpenPopupIfNone = True
        Me.txtAnsprechberinger.IsReadOnly = False
        Me.txtAnsprechberinger.IsResetTextOnValidate = True
        Me.txtAnsprechberinger.IsShowActiveBackColor = False
        Me.txtAnsprechberinger.IsShowAllIfNone = True
        Me.txtAnsprechberinger.IsShowAllIfOnlyOneLeft = False
        Me.txtAnsprechberinger.IsShowInfoTextTooltip = False
        Me.txtAnsprechberinger.IsShowListToolTips = True
        Me.txtAnsprechberinger.IsShowReadOnlyBackColor = True
        Me.txtAnsprechberinger.IsSorted = True
        Me.txtAnsprechberinger.Label = "Ansprechberinger"
        Me.txtAnsprechberinger.LabelWidth = 130
        Me.txtAnsprechberinger.ListTimerInterval = 400
        Me.txtAnsprechberinger.ListToolTipsDelay = 1000
        Me.txtAnsprechberinger.ListToolTipsPositionDelta_X = 10
        Me.txtAnsprechberinger.ListToolTipsPositionDelta_Y = 24
        Me.txtAnsprechberinger.Location = New System.Drawing.Point(5, 60)
        Me.txtAnsprechberinger.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnsprechberinger.Name = "txtAnsprechberinger"
        Me.txtAnsprechberinger.OnlySearchColumns = CType(resources.GetObject("txtAnsprechberinger.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnsprechberinger.OwnerForm = Nothing
        Me.txtAnsprechberinger.PopupMinimumWidth = 300
        Me.txtAnsprechberinger.SearchInText = True
        Me.txtAnsprechberinger.SearchInValueMember = True
        Me.txtAnsprechberinger.SearchOnlyDisplayMember = False
        Me.txtAnsprechberinger.SelectOnFocus = True
        Me.txtAnsprechberinger.Size = New System.Drawing.Size(184, 21)
        Me.txtAnsprechberinger.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAnsprechberinger.SortedColumn = ""
        Me.txtAnsprechberinger.TabIndex = 2
        Me.txtAnsprechberinger.TagExt = Nothing
        Me.txtAnsprechberinger.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnsprechberinger.TextBackColor = System.Drawing.Color.White
        Me.txtAnsprechberinger.TextColor = System.Drawing.Color.Black
        Me.txtAnsprechberinger.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnsprechberinger.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnsprechberinger.Ticks = CType(0, Long)
        Me.txtAnsprechberinger.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtAnsprechberinger.Value = ""
        Me.txtAnsprechberinger.ValueMember = ""
        Me.txtAnsprechberinger.VisibleColumns = CType(resources.GetObject("txtAnsprechberinger.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnsprechberinger.WatermarkText = ""
        '
        'txtBeringungen
        '
        Me.txtBeringungen.AllowedChars = ""
        Me.txtBeringungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeringungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeringungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBeringungen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBeringungen.ButtonTabStop = False
        Me.txtBeringungen.ButtonToolTip = ""
        Me.txtBeringungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringungen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBeringungen.ContextMenuInt = Nothing
        Me.txtBeringungen.DisplayMember = ""
        Me.txtBeringungen.DisplayText = ""
        Me.txtBeringungen.DropDownWidth = 80
        Me.txtBeringungen.EingabeToolTip = ""
        Me.txtBeringungen.Einheit = "Label1"
        Me.txtBeringungen.EinheitWidth = 30
        Me.txtBeringungen.ForeColor = System.Drawing.Color.Coral
        Me.txtBeringungen.IsButtonEnabled = True
        Me.txtBeringungen.IsButtonVisible = False
        Me.txtBeringungen.IsCheckForDistinctValues = True
        Me.txtBeringungen.IsCheckForListItems = False
        Me.txtBeringungen.IsDisableEvents = False
        Me.txtBeringungen.IsEinheitVisible = False
        Me.txtBeringungen.IsLabelBold = False
        Me.txtBeringungen.IsLabelVisible = True
        Me.txtBeringungen.IsMultiLine = False
        Me.txtBeringungen.IsReadOnly = True
        Me.txtBeringungen.IsShowActiveBackColor = False
        Me.txtBeringungen.IsShowReadOnlyBackColor = True
        Me.txtBeringungen.IsSorted = True
        Me.txtBeringungen.IsUseAdjustWidthComboBox = True
        Me.txtBeringungen.Label = "Anzahl Beringungen"
        Me.txtBeringungen.LabelWidth = 130
        Me.txtBeringungen.Location = New System.Drawing.Point(5, 6)
        Me.txtBeringungen.MaxLength = 32767
        Me.txtBeringungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringungen.Name = "txtBeringungen"
        Me.txtBeringungen.OLEDBConnection = Nothing
        Me.txtBeringungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeringungen.SelectOnFocus = True
        Me.txtBeringungen.SelectSQL = ""
        Me.txtBeringungen.Size = New System.Drawing.Size(184, 21)
        Me.txtBeringungen.TabIndex = 0
        Me.txtBeringungen.TabStop = False
        Me.txtBeringungen.TagExt = Nothing
        Me.txtBeringungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeringungen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeringungen.TextColor = System.Drawing.Color.Black
        Me.txtBeringungen.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtBeringungen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeringungen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeringungen.Value = ""
        Me.txtBeringungen.ValueMember = ""
        '
        'txtAnsprechberinger_OLD
        '
        Me.txtAnsprechberinger_OLD.AllowedChars = ""
        Me.txtAnsprechberinger_OLD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnsprechberinger_OLD.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnsprechberinger_OLD.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnsprechberinger_OLD.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnsprechberinger_OLD.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnsprechberinger_OLD.ButtonTabStop = False
        Me.txtAnsprechberinger_OLD.ButtonToolTip = ""
        Me.txtAnsprechberinger_OLD.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnsprechberinger_OLD.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnsprechberinger_OLD.ContextMenuInt = Nothing
        Me.txtAnsprechberinger_OLD.DisplayMember = ""
        Me.txtAnsprechberinger_OLD.DisplayText = ""
        Me.txtAnsprechberinger_OLD.DropDownWidth = 80
        Me.txtAnsprechberinger_OLD.EingabeToolTip = ""
        Me.txtAnsprechberinger_OLD.Einheit = "Label1"
        Me.txtAnsprechberinger_OLD.EinheitWidth = 30
        Me.txtAnsprechberinger_OLD.ForeColor = System.Drawing.Color.Coral
        Me.txtAnsprechberinger_OLD.IsButtonEnabled = True
        Me.txtAnsprechberinger_OLD.IsButtonVisible = False
        Me.txtAnsprechberinger_OLD.IsCheckForDistinctValues = True
        Me.txtAnsprechberinger_OLD.IsCheckForListItems = False
        Me.txtAnsprechberinger_OLD.IsDisableEvents = False
        Me.txtAnsprechberinger_OLD.IsEinheitVisible = False
        Me.txtAnsprechberinger_OLD.IsLabelBold = False
        Me.txtAnsprechberinger_OLD.IsLabelVisible = False
        Me.txtAnsprechberinger_OLD.IsMultiLine = False
        Me.txtAnsprechberinger_OLD.IsReadOnly = False
        Me.txtAnsprechberinger_OLD.IsShowActiveBackColor = False
        Me.txtAnsprechberinger_OLD.IsShowReadOnlyBackColor = True
        Me.txtAnsprechberinger_OLD.IsSorted = True
        Me.txtAnsprechberinger_OLD.IsUseAdjustWidthComboBox = True
        Me.txtAnsprechberinger_OLD.Label = "Bemerkung"
        Me.txtAnsprechberinger_OLD.LabelWidth = 150
        Me.txtAnsprechberinger_OLD.Location = New System.Drawing.Point(5, 453)
        Me.txtAnsprechberinger_OLD.MaxLength = 32767
        Me.txtAnsprechberinger_OLD.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnsprechberinger_OLD.Name = "txtAnsprechberinger_OLD"
        Me.txtAnsprechberinger_OLD.OLEDBConnection = Nothing
        Me.txtAnsprechberinger_OLD.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnsprechberinger_OLD.SelectOnFocus = True
        Me.txtAnsprechberinger_OLD.SelectSQL = ""
        Me.txtAnsprechberinger_OLD.Size = New System.Drawing.Size(184, 21)
        Me.txtAnsprechberinger_OLD.TabIndex = 5
        Me.txtAnsprechberinger_OLD.TagExt = Nothing
        Me.txtAnsprechberinger_OLD.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnsprechberinger_OLD.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnsprechberinger_OLD.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAnsprechberinger_OLD.TextColor = System.Drawing.Color.Black
        Me.txtAnsprechberinger_OLD.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnsprechberinger_OLD.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnsprechberinger_OLD.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnsprechberinger_OLD.Value = ""
        Me.txtAnsprechberinger_OLD.ValueMember = ""
        '
        'txtWiederfunde
        '
        Me.txtWiederfunde.AllowedChars = ""
        Me.txtWiederfunde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWiederfunde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWiederfunde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWiederfunde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWiederfunde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWiederfunde.ButtonTabStop = False
        Me.txtWiederfunde.ButtonToolTip = ""
        Me.txtWiederfunde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWiederfunde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWiederfunde.ContextMenuInt = Nothing
        Me.txtWiederfunde.DisplayMember = ""
        Me.txtWiederfunde.DisplayText = ""
        Me.txtWiederfunde.DropDownWidth = 80
        Me.txtWiederfunde.EingabeToolTip = ""
        Me.txtWiederfunde.Einheit = "Label1"
        Me.txtWiederfunde.EinheitWidth = 30
        Me.txtWiederfunde.ForeColor = System.Drawing.Color.Coral
        Me.txtWiederfunde.IsButtonEnabled = True
        Me.txtWiederfunde.IsButtonVisible = False
        Me.txtWiederfunde.IsCheckForDistinctValues = True
        Me.txtWiederfunde.IsCheckForListItems = False
        Me.txtWiederfunde.IsDisableEvents = False
        Me.txtWiederfunde.IsEinheitVisible = False
        Me.txtWiederfunde.IsLabelBold = False
        Me.txtWiederfunde.IsLabelVisible = True
        Me.txtWiederfunde.IsMultiLine = False
        Me.txtWiederfunde.IsReadOnly = True
        Me.txtWiederfunde.IsShowActiveBackColor = False
        Me.txtWiederfunde.IsShowReadOnlyBackColor = True
        Me.txtWiederfunde.IsSorted = True
        Me.txtWiederfunde.IsUseAdjustWidthComboBox = True
        Me.txtWiederfunde.Label = "Anzahl Wiederfunde"
        Me.txtWiederfunde.LabelWidth = 130
        Me.txtWiederfunde.Location = New System.Drawing.Point(5, 33)
        Me.txtWiederfunde.MaxLength = 32767
        Me.txtWiederfunde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWiederfunde.Name = "txtWiederfunde"
        Me.txtWiederfunde.OLEDBConnection = Nothing
        Me.txtWiederfunde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWiederfunde.SelectOnFocus = True
        Me.txtWiederfunde.SelectSQL = ""
        Me.txtWiederfunde.Size = New System.Drawing.Size(184, 21)
        Me.txtWiederfunde.TabIndex = 1
        Me.txtWiederfunde.TabStop = False
        Me.txtWiederfunde.TagExt = Nothing
        Me.txtWiederfunde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWiederfunde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWiederfunde.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtWiederfunde.TextColor = System.Drawing.Color.Black
        Me.txtWiederfunde.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtWiederfunde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWiederfunde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWiederfunde.Value = ""
        Me.txtWiederfunde.ValueMember = ""
        '
        'lblAnsprechberinger_OLD
        '
        Me.lblAnsprechberinger_OLD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAnsprechberinger_OLD.Location = New System.Drawing.Point(3, 427)
        Me.lblAnsprechberinger_OLD.Name = "lblAnsprechberinger_OLD"
        Me.lblAnsprechberinger_OLD.Size = New System.Drawing.Size(159, 20)
        Me.lblAnsprechberinger_OLD.TabIndex = 25
        Me.lblAnsprechberinger_OLD.Values.Text = "Ansprechberinger (veraltet)"
        '
        'lblBeringergemeinschaft_OLD
        '
        Me.lblBeringergemeinschaft_OLD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBeringergemeinschaft_OLD.Location = New System.Drawing.Point(0, 344)
        Me.lblBeringergemeinschaft_OLD.Name = "lblBeringergemeinschaft_OLD"
        Me.lblBeringergemeinschaft_OLD.Size = New System.Drawing.Size(181, 20)
        Me.lblBeringergemeinschaft_OLD.TabIndex = 17
        Me.lblBeringergemeinschaft_OLD.Values.Text = "Beringergemeinschaft (veraltet)"
        '
        'txtBeringergemeinschaft_OLD
        '
        Me.txtBeringergemeinschaft_OLD.AllowedChars = ""
        Me.txtBeringergemeinschaft_OLD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringergemeinschaft_OLD.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeringergemeinschaft_OLD.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeringergemeinschaft_OLD.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBeringergemeinschaft_OLD.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBeringergemeinschaft_OLD.ButtonTabStop = False
        Me.txtBeringergemeinschaft_OLD.ButtonToolTip = ""
        Me.txtBeringergemeinschaft_OLD.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringergemeinschaft_OLD.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBeringergemeinschaft_OLD.ContextMenuInt = Nothing
        Me.txtBeringergemeinschaft_OLD.DisplayMember = ""
        Me.txtBeringergemeinschaft_OLD.DisplayText = ""
        Me.txtBeringergemeinschaft_OLD.DropDownWidth = 80
        Me.txtBeringergemeinschaft_OLD.EingabeToolTip = ""
        Me.txtBeringergemeinschaft_OLD.Einheit = "Label1"
        Me.txtBeringergemeinschaft_OLD.EinheitWidth = 30
        Me.txtBeringergemeinschaft_OLD.ForeColor = System.Drawing.Color.Coral
        Me.txtBeringergemeinschaft_OLD.IsButtonEnabled = True
        Me.txtBeringergemeinschaft_OLD.IsButtonVisible = False
        Me.txtBeringergemeinschaft_OLD.IsCheckForDistinctValues = True
        Me.txtBeringergemeinschaft_OLD.IsCheckForListItems = False
        Me.txtBeringergemeinschaft_OLD.IsDisableEvents = False
        Me.txtBeringergemeinschaft_OLD.IsEinheitVisible = False
        Me.txtBeringergemeinschaft_OLD.IsLabelBold = False
        Me.txtBeringergemeinschaft_OLD.IsLabelVisible = False
        Me.txtBeringergemeinschaft_OLD.IsMultiLine = True
        Me.txtBeringergemeinschaft_OLD.IsReadOnly = False
        Me.txtBeringergemeinschaft_OLD.IsShowActiveBackColor = False
        Me.txtBeringergemeinschaft_OLD.IsShowReadOnlyBackColor = True
        Me.txtBeringergemeinschaft_OLD.IsSorted = True
        Me.txtBeringergemeinschaft_OLD.IsUseAdjustWidthComboBox = True
        Me.txtBeringergemeinschaft_OLD.Label = "Bemerkung"
        Me.txtBeringergemeinschaft_OLD.LabelWidth = 150
        Me.txtBeringergemeinschaft_OLD.Location = New System.Drawing.Point(5, 370)
        Me.txtBeringergemeinschaft_OLD.MaxLength = 32767
        Me.txtBeringergemeinschaft_OLD.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringergemeinschaft_OLD.Name = "txtBeringergemeinschaft_OLD"
        Me.txtBeringergemeinschaft_OLD.OLEDBConnection = Nothing
        Me.txtBeringergemeinschaft_OLD.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeringergemeinschaft_OLD.SelectOnFocus = True
        Me.txtBeringergemeinschaft_OLD.SelectSQL = ""
        Me.txtBeringergemeinschaft_OLD.Size = New System.Drawing.Size(184, 51)
        Me.txtBeringergemeinschaft_OLD.TabIndex = 4
        Me.txtBeringergemeinschaft_OLD.TagExt = Nothing
        Me.txtBeringergemeinschaft_OLD.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringergemeinschaft_OLD.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeringergemeinschaft_OLD.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeringergemeinschaft_OLD.TextColor = System.Drawing.Color.Black
        Me.txtBeringergemeinschaft_OLD.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeringergemeinschaft_OLD.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeringergemeinschaft_OLD.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeringergemeinschaft_OLD.Value = ""
        Me.txtBeringergemeinschaft_OLD.ValueMember = ""
        '
        'HeaderBatBase
        '
        Me.HeaderBatBase.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HeaderBatBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBatBase.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBatBase.Name = "HeaderBatBase"
        Me.HeaderBatBase.Size = New System.Drawing.Size(195, 31)
        Me.HeaderBatBase.TabIndex = 28
        Me.HeaderBatBase.Values.Description = ""
        Me.HeaderBatBase.Values.Heading = "BatBase Details"
        Me.HeaderBatBase.Values.Image = Nothing
        '
        'PanelDataBirdBase
        '
        Me.PanelDataBirdBase.Controls.Add(Me.PanelDataBirdBaseIntern)
        Me.PanelDataBirdBase.Controls.Add(Me.HeaderBirdBase)
        Me.PanelDataBirdBase.Location = New System.Drawing.Point(3, 0)
        Me.PanelDataBirdBase.Name = "PanelDataBirdBase"
        Me.PanelDataBirdBase.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBirdBase.Size = New System.Drawing.Size(212, 511)
        Me.PanelDataBirdBase.TabIndex = 27
        '
        'PanelDataBirdBaseIntern
        '
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtAdresseAlternativ)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtZentrale)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtAdressierung)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtBeringerStatus)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtAktivitaet)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtCodeBeringer)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtVerweis)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtMitteilung)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtSoftware)
        Me.PanelDataBirdBaseIntern.Controls.Add(Me.txtArten)
        Me.PanelDataBirdBaseIntern.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataBirdBaseIntern.Location = New System.Drawing.Point(0, 31)
        Me.PanelDataBirdBaseIntern.Name = "PanelDataBirdBaseIntern"
        Me.PanelDataBirdBaseIntern.Padding = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.PanelDataBirdBaseIntern.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelDataBirdBaseIntern.Size = New System.Drawing.Size(212, 480)
        Me.PanelDataBirdBaseIntern.TabIndex = 28
        '
        'txtAdresseAlternativ
        '
        Me.txtAdresseAlternativ.AllowedChars = ""
        Me.txtAdresseAlternativ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdresseAlternativ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdresseAlternativ.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdresseAlternativ.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdresseAlternativ.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdresseAlternativ.ButtonTabStop = False
        Me.txtAdresseAlternativ.ButtonToolTip = ""
        Me.txtAdresseAlternativ.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdresseAlternativ.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAdresseAlternativ.ContextMenuInt = Nothing
        Me.txtAdresseAlternativ.DisplayMember = ""
        Me.txtAdresseAlternativ.DisplayText = ""
        Me.txtAdresseAlternativ.DropDownWidth = 80
        Me.txtAdresseAlternativ.EingabeToolTip = ""
        Me.txtAdresseAlternativ.Einheit = "Label1"
        Me.txtAdresseAlternativ.EinheitWidth = 30
        Me.txtAdresseAlternativ.ForeColor = System.Drawing.Color.Coral
        Me.txtAdresseAlternativ.IsButtonEnabled = True
        Me.txtAdresseAlternativ.IsButtonVisible = False
        Me.txtAdresseAlternativ.IsCheckForDistinctValues = True
        Me.txtAdresseAlternativ.IsCheckForListItems = False
        Me.txtAdresseAlternativ.IsDisableEvents = False
        Me.txtAdresseAlternativ.IsEinheitVisible = False
        Me.txtAdresseAlternativ.IsLabelBold = False
        Me.txtAdresseAlternativ.IsLabelVisible = True
        Me.txtAdresseAlternativ.IsMultiLine = True
        Me.txtAdresseAlternativ.IsReadOnly = False
        Me.txtAdresseAlternativ.IsShowActiveBackColor = False
        Me.txtAdresseAlternativ.IsShowReadOnlyBackColor = True
        Me.txtAdresseAlternativ.IsSorted = True
        Me.txtAdresseAlternativ.IsUseAdjustWidthComboBox = True
        Me.txtAdresseAlternativ.Label = "Alternative Adresse"
        Me.txtAdresseAlternativ.LabelWidth = 150
        Me.txtAdresseAlternativ.Location = New System.Drawing.Point(8, 195)
        Me.txtAdresseAlternativ.MaxLength = 32767
        Me.txtAdresseAlternativ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdresseAlternativ.Name = "txtAdresseAlternativ"
        Me.txtAdresseAlternativ.OLEDBConnection = Nothing
        Me.txtAdresseAlternativ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAdresseAlternativ.SelectOnFocus = True
        Me.txtAdresseAlternativ.SelectSQL = ""
        Me.txtAdresseAlternativ.Size = New System.Drawing.Size(197, 75)
        Me.txtAdresseAlternativ.TabIndex = 7
        Me.txtAdresseAlternativ.TagExt = Nothing
        Me.txtAdresseAlternativ.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdresseAlternativ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdresseAlternativ.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAdresseAlternativ.TextColor = System.Drawing.Color.Black
        Me.txtAdresseAlternativ.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdresseAlternativ.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAdresseAlternativ.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdresseAlternativ.Value = ""
        Me.txtAdresseAlternativ.ValueMember = ""
        '
        'txtZentrale
        '
        Me.txtZentrale.AllowedChars = ""
        Me.txtZentrale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZentrale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZentrale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZentrale.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZentrale.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZentrale.ButtonTabStop = False
        Me.txtZentrale.ButtonToolTip = ""
        Me.txtZentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtZentrale.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtZentrale.ContextMenuInt = Nothing
        Me.txtZentrale.DisplayMember = ""
        Me.txtZentrale.DisplayText = ""
        Me.txtZentrale.DropDownWidth = 80
        Me.txtZentrale.EingabeToolTip = ""
        Me.txtZentrale.Einheit = "Label1"
        Me.txtZentrale.EinheitWidth = 30
        Me.txtZentrale.ForeColor = System.Drawing.Color.Coral
        Me.txtZentrale.IsButtonEnabled = True
        Me.txtZentrale.IsButtonVisible = False
        Me.txtZentrale.IsCheckForDistinctValues = True
        Me.txtZentrale.IsCheckForListItems = False
        Me.txtZentrale.IsDisableEvents = False
        Me.txtZentrale.IsEinheitVisible = False
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsMultiLine = False
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsShowReadOnlyBackColor = True
        Me.txtZentrale.IsSorted = True
        Me.txtZentrale.IsUseAdjustWidthComboBox = True
        Me.txtZentrale.Label = "Beringer der Zentrale"
        Me.txtZentrale.LabelWidth = 150
        Me.txtZentrale.Location = New System.Drawing.Point(8, 7)
        Me.txtZentrale.MaxLength = 4
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.OLEDBConnection = Nothing
        Me.txtZentrale.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.SelectSQL = ""
        Me.txtZentrale.Size = New System.Drawing.Size(197, 21)
        Me.txtZentrale.TabIndex = 0
        Me.txtZentrale.TagExt = Nothing
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZentrale.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZentrale.TextColor = System.Drawing.Color.Black
        Me.txtZentrale.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtZentrale.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZentrale.Value = ""
        Me.txtZentrale.ValueMember = ""
        '
        'txtAdressierung
        '
        Me.txtAdressierung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdressierung.ButtonTabStop = False
        Me.txtAdressierung.ButtonToolTip = ""
        Me.txtAdressierung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdressierung.DataFilter = ""
        Me.txtAdressierung.DataTable = Nothing
        Me.txtAdressierung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAdressierung.DisplayMember = ""
        Me.txtAdressierung.ExcludeSearchColumns = CType(resources.GetObject("txtAdressierung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressierung.InfoText = ""
        Me.txtAdressierung.IsButtonEnabled = True
        Me.txtAdressierung.IsClosePopupIfNone = True
        Me.txtAdressierung.IsLabelBold = False
        Me.txtAdressierung.IsLabelVisible = True
        Me.txtAdressierung.IsOpenPopupIfNone = True
        Me.txtAdressierung.IsReadOnly = False
        Me.txtAdressierung.IsResetTextOnValidate = True
        Me.txtAdressierung.IsShowActiveBackColor = False
        Me.txtAdressierung.IsShowAllIfNone = True
        Me.txtAdressierung.IsShowAllIfOnlyOneLeft = False
        Me.txtAdressierung.IsShowInfoTextTooltip = False
        Me.txtAdressierung.IsShowListToolTips = True
        Me.txtAdressierung.IsShowReadOnlyBackColor = True
        Me.txtAdressierung.IsSorted = True
        Me.txtAdressierung.Label = "Briefdruck (Adressierung)"
        Me.txtAdressierung.LabelWidth = 150
        Me.txtAdressierung.ListTimerInterval = 400
        Me.txtAdressierung.ListToolTipsDelay = 1000
        Me.txtAdressierung.ListToolTipsPositionDelta_X = 10
        Me.txtAdressierung.ListToolTipsPositionDelta_Y = 24
        Me.txtAdressierung.Location = New System.Drawing.Point(8, 168)
        Me.txtAdressierung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdressierung.Name = "txtAdressierung"
        Me.txtAdressierung.OnlySearchColumns = CType(resources.GetObject("txtAdressierung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressierung.OwnerForm = Nothing
        Me.txtAdressierung.PopupMinimumWidth = 300
        Me.txtAdressierung.SearchInText = True
        Me.txtAdressierung.SearchInValueMember = True
        Me.txtAdressierung.SearchOnlyDisplayMember = False
        Me.txtAdressierung.SelectOnFocus = True
        Me.txtAdressierung.Size = New System.Drawing.Size(197, 21)
        Me.txtAdressierung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAdressierung.SortedColumn = ""
        Me.txtAdressierung.TabIndex = 6
        Me.txtAdressierung.TagExt = Nothing
        Me.txtAdressierung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdressierung.TextBackColor = System.Drawing.Color.White
        Me.txtAdressierung.TextColor = System.Drawing.Color.Black
        Me.txtAdressierung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdressierung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAdressierung.Ticks = CType(0, Long)
        Me.txtAdressierung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtAdressierung.Value = ""
        Me.txtAdressierung.ValueMember = ""
        Me.txtAdressierung.VisibleColumns = CType(resources.GetObject("txtAdressierung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressierung.WatermarkText = ""
        '
        'txtBeringerStatus
        '
        Me.txtBeringerStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringerStatus.ButtonTabStop = False
        Me.txtBeringerStatus.ButtonToolTip = ""
        Me.txtBeringerStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringerStatus.DataFilter = ""
        Me.txtBeringerStatus.DataTable = Nothing
        Me.txtBeringerStatus.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBeringerStatus.DisplayMember = ""
        Me.txtBeringerStatus.ExcludeSearchColumns = CType(resources.GetObject("txtBeringerStatus.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringerStatus.InfoText = ""
        Me.txtBeringerStatus.IsButtonEnabled = True
        Me.txtBeringerStatus.IsClosePopupIfNone = True
        Me.txtBeringerStatus.IsLabelBold = False
        Me.txtBeringerStatus.IsLabelVisible = True
        Me.txtBeringerStatus.IsOpenPopupIfNone = True
        Me.txtBeringerStatus.IsReadOnly = False
        Me.txtBeringerStatus.IsResetTextOnValidate = True
        Me.txtBeringerStatus.IsShowActiveBackColor = False
        Me.txtBeringerStatus.IsShowAllIfNone = True
        Me.txtBeringerStatus.IsShowAllIfOnlyOneLeft = False
        Me.txtBeringerStatus.IsShowInfoTextTooltip = False
        Me.txtBeringerStatus.IsShowListToolTips = True
        Me.txtBeringerStatus.IsShowReadOnlyBackColor = True
        Me.txtBeringerStatus.IsSorted = True
        Me.txtBeringerStatus.Label = "Beringer-Status"
        Me.txtBeringerStatus.LabelWidth = 150
        Me.txtBeringerStatus.ListTimerInterval = 400
        Me.txtBeringerStatus.ListToolTipsDelay = 1000
        Me.txtBeringerStatus.ListToolTipsPositionDelta_X = 10
        Me.txtBeringerStatus.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringerStatus.Location = New System.Drawing.Point(8, 60)
        Me.txtBeringerStatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringerStatus.Name = "txtBeringerStatus"
        Me.txtBeringerStatus.OnlySearchColumns = CType(resources.GetObject("txtBeringerStatus.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringerStatus.OwnerForm = Nothing
        Me.txtBeringerStatus.PopupMinimumWidth = 300
        Me.txtBeringerStatus.SearchInText = True
        Me.txtBeringerStatus.SearchInValueMember = True
        Me.txtBeringerStatus.SearchOnlyDisplayMember = False
        Me.txtBeringerStatus.SelectOnFocus = True
        Me.txtBeringerStatus.Size = New System.Drawing.Size(197, 21)
        Me.txtBeringerStatus.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeringerStatus.SortedColumn = ""
        Me.txtBeringerStatus.TabIndex = 2
        Me.txtBeringerStatus.TagExt = Nothing
        Me.txtBeringerStatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringerStatus.TextBackColor = System.Drawing.Color.White
        Me.txtBeringerStatus.TextColor = System.Drawing.Color.Black
        Me.txtBeringerStatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeringerStatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeringerStatus.Ticks = CType(0, Long)
        Me.txtBeringerStatus.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBeringerStatus.Value = ""
        Me.txtBeringerStatus.ValueMember = ""
        Me.txtBeringerStatus.VisibleColumns = CType(resources.GetObject("txtBeringerStatus.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringerStatus.WatermarkText = ""
        '
        'txtAktivitaet
        '
        Me.txtAktivitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAktivitaet.ButtonTabStop = False
        Me.txtAktivitaet.ButtonToolTip = ""
        Me.txtAktivitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAktivitaet.DataFilter = ""
        Me.txtAktivitaet.DataTable = Nothing
        Me.txtAktivitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAktivitaet.DisplayMember = ""
        Me.txtAktivitaet.ExcludeSearchColumns = CType(resources.GetObject("txtAktivitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAktivitaet.InfoText = ""
        Me.txtAktivitaet.IsButtonEnabled = True
        Me.txtAktivitaet.IsClosePopupIfNone = True
        Me.txtAktivitaet.IsLabelBold = False
        Me.txtAktivitaet.IsLabelVisible = True
        Me.txtAktivitaet.IsOpenPopupIfNone = True
        Me.txtAktivitaet.IsReadOnly = False
        Me.txtAktivitaet.IsResetTextOnValidate = True
        Me.txtAktivitaet.IsShowActiveBackColor = False
        Me.txtAktivitaet.IsShowAllIfNone = True
        Me.txtAktivitaet.IsShowAllIfOnlyOneLeft = False
        Me.txtAktivitaet.IsShowInfoTextTooltip = False
        Me.txtAktivitaet.IsShowListToolTips = True
        Me.txtAktivitaet.IsShowReadOnlyBackColor = True
        Me.txtAktivitaet.IsSorted = True
        Me.txtAktivitaet.Label = "Aktivität"
        Me.txtAktivitaet.LabelWidth = 150
        Me.txtAktivitaet.ListTimerInterval = 400
        Me.txtAktivitaet.ListToolTipsDelay = 1000
        Me.txtAktivitaet.ListToolTipsPositionDelta_X = 10
        Me.txtAktivitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtAktivitaet.Location = New System.Drawing.Point(8, 87)
        Me.txtAktivitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAktivitaet.Name = "txtAktivitaet"
        Me.txtAktivitaet.OnlySearchColumns = CType(resources.GetObject("txtAktivitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAktivitaet.OwnerForm = Nothing
        Me.txtAktivitaet.PopupMinimumWidth = 300
        Me.txtAktivitaet.SearchInText = True
        Me.txtAktivitaet.SearchInValueMember = True
        Me.txtAktivitaet.SearchOnlyDisplayMember = False
        Me.txtAktivitaet.SelectOnFocus = True
        Me.txtAktivitaet.Size = New System.Drawing.Size(197, 21)
        Me.txtAktivitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAktivitaet.SortedColumn = ""
        Me.txtAktivitaet.TabIndex = 3
        Me.txtAktivitaet.TagExt = Nothing
        Me.txtAktivitaet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAktivitaet.TextBackColor = System.Drawing.Color.White
        Me.txtAktivitaet.TextColor = System.Drawing.Color.Black
        Me.txtAktivitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAktivitaet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAktivitaet.Ticks = CType(0, Long)
        Me.txtAktivitaet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtAktivitaet.Value = ""
        Me.txtAktivitaet.ValueMember = ""
        Me.txtAktivitaet.VisibleColumns = CType(resources.GetObject("txtAktivitaet.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAktivitaet.WatermarkText = ""
        '
        'txtCodeBeringer
        '
        Me.txtCodeBeringer.AllowedChars = ""
        Me.txtCodeBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodeBeringer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCodeBeringer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCodeBeringer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCodeBeringer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtCodeBeringer.ButtonTabStop = False
        Me.txtCodeBeringer.ButtonToolTip = ""
        Me.txtCodeBeringer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCodeBeringer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCodeBeringer.ContextMenuInt = Nothing
        Me.txtCodeBeringer.DisplayMember = ""
        Me.txtCodeBeringer.DisplayText = ""
        Me.txtCodeBeringer.DropDownWidth = 80
        Me.txtCodeBeringer.EingabeToolTip = ""
        Me.txtCodeBeringer.Einheit = "Label1"
        Me.txtCodeBeringer.EinheitWidth = 30
        Me.txtCodeBeringer.ForeColor = System.Drawing.Color.Coral
        Me.txtCodeBeringer.IsButtonEnabled = True
        Me.txtCodeBeringer.IsButtonVisible = False
        Me.txtCodeBeringer.IsCheckForDistinctValues = True
        Me.txtCodeBeringer.IsCheckForListItems = False
        Me.txtCodeBeringer.IsDisableEvents = False
        Me.txtCodeBeringer.IsEinheitVisible = False
        Me.txtCodeBeringer.IsLabelBold = False
        Me.txtCodeBeringer.IsLabelVisible = True
        Me.txtCodeBeringer.IsMultiLine = False
        Me.txtCodeBeringer.IsReadOnly = False
        Me.txtCodeBeringer.IsShowActiveBackColor = False
        Me.txtCodeBeringer.IsShowReadOnlyBackColor = True
        Me.txtCodeBeringer.IsSorted = True
        Me.txtCodeBeringer.IsUseAdjustWidthComboBox = True
        Me.txtCodeBeringer.Label = "Beringer Nummer"
        Me.txtCodeBeringer.LabelWidth = 150
        Me.txtCodeBeringer.Location = New System.Drawing.Point(8, 33)
        Me.txtCodeBeringer.MaxLength = 4
        Me.txtCodeBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCodeBeringer.Name = "txtCodeBeringer"
        Me.txtCodeBeringer.OLEDBConnection = Nothing
        Me.txtCodeBeringer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCodeBeringer.SelectOnFocus = True
        Me.txtCodeBeringer.SelectSQL = ""
        Me.txtCodeBeringer.Size = New System.Drawing.Size(197, 21)
        Me.txtCodeBeringer.TabIndex = 1
        Me.txtCodeBeringer.TagExt = Nothing
        Me.txtCodeBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCodeBeringer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCodeBeringer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCodeBeringer.TextColor = System.Drawing.Color.Black
        Me.txtCodeBeringer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCodeBeringer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtCodeBeringer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCodeBeringer.Value = ""
        Me.txtCodeBeringer.ValueMember = ""
        '
        'txtVerweis
        '
        Me.txtVerweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerweis.ButtonTabStop = False
        Me.txtVerweis.ButtonToolTip = ""
        Me.txtVerweis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerweis.DataFilter = ""
        Me.txtVerweis.DataTable = Nothing
        Me.txtVerweis.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerweis.DisplayMember = ""
        Me.txtVerweis.ExcludeSearchColumns = CType(resources.GetObject("txtVerweis.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerweis.InfoText = ""
        Me.txtVerweis.IsButtonEnabled = True
        Me.txtVerweis.IsClosePopupIfNone = True
        Me.txtVerweis.IsLabelBold = False
        Me.txtVerweis.IsLabelVisible = True
        Me.txtVerweis.IsOpenPopupIfNone = True
        Me.txtVerweis.IsReadOnly = False
        Me.txtVerweis.IsResetTextOnValidate = True
        Me.txtVerweis.IsShowActiveBackColor = False
        Me.txtVerweis.IsShowAllIfNone = True
        Me.txtVerweis.IsShowAllIfOnlyOneLeft = False
        Me.txtVerweis.IsShowInfoTextTooltip = False
        Me.txtVerweis.IsShowListToolTips = True
        Me.txtVerweis.IsShowReadOnlyBackColor = True
        Me.txtVerweis.IsSorted = True
        Me.txtVerweis.Label = "Verweis"
        Me.txtVerweis.LabelWidth = 150
        Me.txtVerweis.ListTimerInterval = 400
        Me.txtVerweis.ListToolTipsDelay = 1000
        Me.txtVerweis.ListToolTipsPositionDelta_X = 10
        Me.txtVerweis.ListToolTipsPositionDelta_Y = 24
        Me.txtVerweis.Location = New System.Drawing.Point(8, 141)
        Me.txtVerweis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerweis.Name = "txtVerweis"
        Me.txtVerweis.OnlySearchColumns = CType(resources.GetObject("txtVerweis.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerweis.OwnerForm = Nothing
        Me.txtVerweis.PopupMinimumWidth = 300
        Me.txtVerweis.SearchInText = True
        Me.txtVerweis.SearchInValueMember = True
        Me.txtVerweis.SearchOnlyDisplayMember = False
        Me.txtVerweis.SelectOnFocus = True
        Me.txtVerweis.Size = New System.Drawing.Size(197, 21)
        Me.txtVerweis.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerweis.SortedColumn = ""
        Me.txtVerweis.TabIndex = 5
        Me.txtVerweis.TagExt = Nothing
        Me.txtVerweis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerweis.TextBackColor = System.Drawing.Color.White
        Me.txtVerweis.TextColor = System.Drawing.Color.Black
        Me.txtVerweis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerweis.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerweis.Ticks = CType(0, Long)
        Me.txtVerweis.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtVerweis.Value = ""
        Me.txtVerweis.ValueMember = ""
        Me.txtVerweis.VisibleColumns = CType(resources.GetObject("txtVerweis.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerweis.WatermarkText = ""
        '
        'txtMitteilung
        '
        Me.txtMitteilung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMitteilung.ButtonTabStop = False
        Me.txtMitteilung.ButtonToolTip = ""
        Me.txtMitteilung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMitteilung.DataFilter = ""
        Me.txtMitteilung.DataTable = Nothing
        Me.txtMitteilung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtMitteilung.DisplayMember = ""
        Me.txtMitteilung.ExcludeSearchColumns = CType(resources.GetObject("txtMitteilung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtMitteilung.InfoText = ""
        Me.txtMitteilung.IsButtonEnabled = True
        Me.txtMitteilung.IsClosePopupIfNone = True
        Me.txtMitteilung.IsLabelBold = False
        Me.txtMitteilung.IsLabelVisible = True
        Me.txtMitteilung.IsOpenPopupIfNone = True
        Me.txtMitteilung.IsReadOnly = False
        Me.txtMitteilung.IsResetTextOnValidate = True
        Me.txtMitteilung.IsShowActiveBackColor = False
        Me.txtMitteilung.IsShowAllIfNone = True
        Me.txtMitteilung.IsShowAllIfOnlyOneLeft = False
        Me.txtMitteilung.IsShowInfoTextTooltip = False
        Me.txtMitteilung.IsShowListToolTips = True
        Me.txtMitteilung.IsShowReadOnlyBackColor = True
        Me.txtMitteilung.IsSorted = True
        Me.txtMitteilung.Label = "Mitteilungen"
        Me.txtMitteilung.LabelWidth = 150
        Me.txtMitteilung.ListTimerInterval = 400
        Me.txtMitteilung.ListToolTipsDelay = 1000
        Me.txtMitteilung.ListToolTipsPositionDelta_X = 10
        Me.txtMitteilung.ListToolTipsPositionDelta_Y = 24
        Me.txtMitteilung.Location = New System.Drawing.Point(8, 114)
        Me.txtMitteilung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMitteilung.Name = "txtMitteilung"
        Me.txtMitteilung.OnlySearchColumns = CType(resources.GetObject("txtMitteilung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtMitteilung.OwnerForm = Nothing
        Me.txtMitteilung.PopupMinimumWidth = 300
        Me.txtMitteilung.SearchInText = True
        Me.txtMitteilung.SearchInValueMember = True
        Me.txtMitteilung.SearchOnlyDisplayMember = False
        Me.txtMitteilung.SelectOnFocus = True
        Me.txtMitteilung.Size = New System.Drawing.Size(197, 21)
        Me.txtMitteilung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtMitteilung.SortedColumn = ""
        Me.txtMitteilung.TabIndex = 4
        Me.txtMitteilung.TagExt = Nothing
        Me.txtMitteilung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMitteilung.TextBackColor = System.Drawing.Color.White
        Me.txtMitteilung.TextColor = System.Drawing.Color.Black
        Me.txtMitteilung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMitteilung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMitteilung.Ticks = CType(0, Long)
        Me.txtMitteilung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtMitteilung.Value = ""
        Me.txtMitteilung.ValueMember = ""
        Me.txtMitteilung.VisibleColumns = CType(resources.GetObject("txtMitteilung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtMitteilung.WatermarkText = ""
        '
        'txtSoftware
        '
        Me.txtSoftware.AllowedChars = ""
        Me.txtSoftware.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSoftware.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSoftware.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSoftware.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSoftware.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSoftware.ButtonTabStop = False
        Me.txtSoftware.ButtonToolTip = ""
        Me.txtSoftware.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSoftware.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSoftware.ContextMenuInt = Nothing
        Me.txtSoftware.DisplayMember = ""
        Me.txtSoftware.DisplayText = ""
        Me.txtSoftware.DropDownWidth = 80
        Me.txtSoftware.EingabeToolTip = ""
        Me.txtSoftware.Einheit = "Label1"
        Me.txtSoftware.EinheitWidth = 30
        Me.txtSoftware.ForeColor = System.Drawing.Color.Coral
        Me.txtSoftware.IsButtonEnabled = True
        Me.txtSoftware.IsButtonVisible = False
        Me.txtSoftware.IsCheckForDistinctValues = True
        Me.txtSoftware.IsCheckForListItems = False
        Me.txtSoftware.IsDisableEvents = False
        Me.txtSoftware.IsEinheitVisible = False
        Me.txtSoftware.IsLabelBold = False
        Me.txtSoftware.IsLabelVisible = True
        Me.txtSoftware.IsMultiLine = True
        Me.txtSoftware.IsReadOnly = False
        Me.txtSoftware.IsShowActiveBackColor = False
        Me.txtSoftware.IsShowReadOnlyBackColor = True
        Me.txtSoftware.IsSorted = True
        Me.txtSoftware.IsUseAdjustWidthComboBox = True
        Me.txtSoftware.Label = "Weitere Informationen"
        Me.txtSoftware.LabelWidth = 150
        Me.txtSoftware.Location = New System.Drawing.Point(8, 357)
        Me.txtSoftware.MaxLength = 32767
        Me.txtSoftware.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSoftware.Name = "txtSoftware"
        Me.txtSoftware.OLEDBConnection = Nothing
        Me.txtSoftware.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSoftware.SelectOnFocus = True
        Me.txtSoftware.SelectSQL = ""
        Me.txtSoftware.Size = New System.Drawing.Size(197, 120)
        Me.txtSoftware.TabIndex = 9
        Me.txtSoftware.TagExt = Nothing
        Me.txtSoftware.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSoftware.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSoftware.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSoftware.TextColor = System.Drawing.Color.Black
        Me.txtSoftware.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSoftware.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSoftware.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSoftware.Value = ""
        Me.txtSoftware.ValueMember = ""
        '
        'txtArten
        '
        Me.txtArten.AllowedChars = ""
        Me.txtArten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArten.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArten.ButtonTabStop = False
        Me.txtArten.ButtonToolTip = ""
        Me.txtArten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArten.ContextMenuInt = Nothing
        Me.txtArten.DisplayMember = ""
        Me.txtArten.DisplayText = ""
        Me.txtArten.DropDownWidth = 80
        Me.txtArten.EingabeToolTip = ""
        Me.txtArten.Einheit = "Label1"
        Me.txtArten.EinheitWidth = 30
        Me.txtArten.ForeColor = System.Drawing.Color.Coral
        Me.txtArten.IsButtonEnabled = True
        Me.txtArten.IsButtonVisible = False
        Me.txtArten.IsCheckForDistinctValues = True
        Me.txtArten.IsCheckForListItems = False
        Me.txtArten.IsDisableEvents = False
        Me.txtArten.IsEinheitVisible = False
        Me.txtArten.IsLabelBold = False
        Me.txtArten.IsLabelVisible = True
        Me.txtArten.IsMultiLine = True
        Me.txtArten.IsReadOnly = False
        Me.txtArten.IsShowActiveBackColor = False
        Me.txtArten.IsShowReadOnlyBackColor = True
        Me.txtArten.IsSorted = True
        Me.txtArten.IsUseAdjustWidthComboBox = True
        Me.txtArten.Label = "Arten"
        Me.txtArten.LabelWidth = 150
        Me.txtArten.Location = New System.Drawing.Point(8, 276)
        Me.txtArten.MaxLength = 32767
        Me.txtArten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArten.Name = "txtArten"
        Me.txtArten.OLEDBConnection = Nothing
        Me.txtArten.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtArten.SelectOnFocus = True
        Me.txtArten.SelectSQL = ""
        Me.txtArten.Size = New System.Drawing.Size(197, 75)
        Me.txtArten.TabIndex = 8
        Me.txtArten.TagExt = Nothing
        Me.txtArten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArten.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArten.TextColor = System.Drawing.Color.Black
        Me.txtArten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArten.Value = ""
        Me.txtArten.ValueMember = ""
        '
        'HeaderBirdBase
        '
        Me.HeaderBirdBase.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HeaderBirdBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBirdBase.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBirdBase.Name = "HeaderBirdBase"
        Me.HeaderBirdBase.Size = New System.Drawing.Size(212, 31)
        Me.HeaderBirdBase.TabIndex = 27
        Me.HeaderBirdBase.Values.Description = ""
        Me.HeaderBirdBase.Values.Heading = "BirdBase Details"
        Me.HeaderBirdBase.Values.Image = Nothing
        '
        'frmEditBeobachter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1088, 644)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.FormFooter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditBeobachter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        Me.SplitterMain.Panel1.PerformLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.PanelDataBirdBaseLizenzen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBirdBaseLizenzen.ResumeLayout(False)
        Me.PanelDataBirdBaseLizenzen.PerformLayout()
        CType(Me.GridGroupingControlLizenzen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelDataBirdBaseGruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBirdBaseGruppen.ResumeLayout(False)
        Me.PanelDataBirdBaseGruppen.PerformLayout()
        CType(Me.PanelDataBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBatBase.ResumeLayout(False)
        Me.PanelDataBatBase.PerformLayout()
        CType(Me.PanelDataBatBaseIntern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBatBaseIntern.ResumeLayout(False)
        Me.PanelDataBatBaseIntern.PerformLayout()
        CType(Me.PanelDataBatBaseMitglieder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBatBaseMitglieder.ResumeLayout(False)
        Me.PanelDataBatBaseMitglieder.PerformLayout()
        CType(Me.PanelDataBirdBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBirdBase.ResumeLayout(False)
        Me.PanelDataBirdBase.PerformLayout()
        CType(Me.PanelDataBirdBaseIntern, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDataBirdBaseIntern.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
