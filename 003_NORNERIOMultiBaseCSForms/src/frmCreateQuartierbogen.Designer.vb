<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCreateQuartierbogen
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm
    
    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.chkUseMassstabsleiste = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUsePuffer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboBuffer = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkPrintArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.panData1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderData1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cboMapType = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboMapMode = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.cboArtname = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkPrintBemerkungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintOnlyArtenImQuartier = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtPrintJahresbereich = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboSortierung = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkPrintDokumentation = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkPrintImages = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.panData1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData1.SuspendLayout()
        CType(Me.HeaderData1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderData1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderData1.Panel.SuspendLayout()
        Me.HeaderData1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.KryptonPanel1)
        Me.PanelMain.Controls.Add(Me.panData1)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 31)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelGroupBackground
        Me.PanelMain.Size = New System.Drawing.Size(585, 402)
        Me.PanelMain.TabIndex = 28
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 149)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelGroupBackground
        Me.KryptonPanel1.Size = New System.Drawing.Size(585, 253)
        Me.KryptonPanel1.TabIndex = 31
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup3})
        Me.KryptonHeaderGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(5, 5)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkPrintImages)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkPrintDokumentation)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cboSortierung)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtPrintJahresbereich)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkPrintOnlyArtenImQuartier)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkPrintBemerkungen)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.cboArtname)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkPrintArten)
        Me.KryptonHeaderGroup1.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.KryptonHeaderGroup1.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(575, 243)
        Me.KryptonHeaderGroup1.TabIndex = 6
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Weitere Ausgabeoptionen"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup3
        '
        Me.ButtonSpecHeaderGroup3.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup3.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup3.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'chkUseMassstabsleiste
        '
        Me.chkUseMassstabsleiste.Location = New System.Drawing.Point(13, 86)
        Me.chkUseMassstabsleiste.Name = "chkUseMassstabsleiste"
        Me.chkUseMassstabsleiste.Size = New System.Drawing.Size(157, 20)
        Me.chkUseMassstabsleiste.TabIndex = 4
        Me.chkUseMassstabsleiste.Values.Text = "Maßstabsleiste anzeigen"
        '
        'chkUsePuffer
        '
        Me.chkUsePuffer.Location = New System.Drawing.Point(13, 60)
        Me.chkUsePuffer.Name = "chkUsePuffer"
        Me.chkUsePuffer.Size = New System.Drawing.Size(155, 20)
        Me.chkUsePuffer.TabIndex = 2
        Me.chkUsePuffer.Values.Text = "Puffer hinzufügen (in m)"
        '
        'cboBuffer
        '
        Me.cboBuffer.AccessibleName = "Puffer in m"
        Me.cboBuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBuffer.AllowedChars = "0123456789"
        Me.cboBuffer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.TwoDots
        Me.cboBuffer.ButtonImageUser = Nothing
        Me.cboBuffer.ButtonTabStop = False
        Me.cboBuffer.ButtonToolTip = ""
        Me.cboBuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.ShowAll
        Me.cboBuffer.ContextMenuInt = Nothing
        Me.cboBuffer.DisplayMember = ""
        Me.cboBuffer.DisplayText = ""
        Me.cboBuffer.DropDownWidth = 80
        Me.cboBuffer.EingabeToolTip = ""
        Me.cboBuffer.Einheit = "Label1"
        Me.cboBuffer.EinheitWidth = 30
        Me.cboBuffer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBuffer.FileDialog_FilterIndex = 1
        Me.cboBuffer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBuffer.FileDialog_ShowNewFolderButton = True
        Me.cboBuffer.ForeColor = System.Drawing.Color.Coral
        Me.cboBuffer.IsButtonEnabled = True
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.IsCheckForDistinctValues = True
        Me.cboBuffer.IsCheckForListItems = False
        Me.cboBuffer.IsDisableEvents = False
        Me.cboBuffer.IsEinheitVisible = False
        Me.cboBuffer.IsLabelBold = False
        Me.cboBuffer.IsLabelVisible = False
        Me.cboBuffer.IsMultiLine = False
        Me.cboBuffer.IsReadOnly = False
        Me.cboBuffer.IsShowActiveBackColor = False
        Me.cboBuffer.IsShowReadOnlyBackColor = True
        Me.cboBuffer.IsSorted = False
        Me.cboBuffer.IsUseAdjustWidthComboBox = True
        Me.cboBuffer.Label = "Pufferweite in m"
        Me.cboBuffer.LabelWidth = 85
        Me.cboBuffer.Location = New System.Drawing.Point(176, 60)
        Me.cboBuffer.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBuffer.MaxLength = 0
        Me.cboBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.OLEDBConnection = Nothing
        Me.cboBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBuffer.SelectOnFocus = True
        Me.cboBuffer.SelectSQL = ""
        Me.cboBuffer.Size = New System.Drawing.Size(391, 21)
        Me.cboBuffer.TabIndex = 3
        Me.cboBuffer.TagExt = Nothing
        Me.cboBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBuffer.TextBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextBorderColor = Nothing
        Me.cboBuffer.TextColor = System.Drawing.Color.Black
        Me.cboBuffer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBuffer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Labels
        Me.cboBuffer.Value = ""
        Me.cboBuffer.ValueMember = ""
        '
        'chkPrintArten
        '
        Me.chkPrintArten.Location = New System.Drawing.Point(13, 8)
        Me.chkPrintArten.Name = "chkPrintArten"
        Me.chkPrintArten.Size = New System.Drawing.Size(152, 20)
        Me.chkPrintArten.TabIndex = 0
        Me.chkPrintArten.Values.Text = "Artnachweise ausgeben"
        '
        'panData1
        '
        Me.panData1.Controls.Add(Me.HeaderData1)
        Me.panData1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panData1.Location = New System.Drawing.Point(0, 0)
        Me.panData1.Name = "panData1"
        Me.panData1.Padding = New System.Windows.Forms.Padding(5)
        Me.panData1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelGroupBackground
        Me.panData1.Size = New System.Drawing.Size(585, 149)
        Me.panData1.TabIndex = 29
        '
        'HeaderData1
        '
        Me.HeaderData1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup2})
        Me.HeaderData1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderData1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderData1.HeaderVisibleSecondary = False
        Me.HeaderData1.Location = New System.Drawing.Point(5, 5)
        Me.HeaderData1.Name = "HeaderData1"
        '
        'HeaderData1.Panel
        '
        Me.HeaderData1.Panel.Controls.Add(Me.chkUseMassstabsleiste)
        Me.HeaderData1.Panel.Controls.Add(Me.cboMapType)
        Me.HeaderData1.Panel.Controls.Add(Me.cboBuffer)
        Me.HeaderData1.Panel.Controls.Add(Me.chkUsePuffer)
        Me.HeaderData1.Panel.Controls.Add(Me.cboMapMode)
        Me.HeaderData1.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderData1.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderData1.Size = New System.Drawing.Size(575, 139)
        Me.HeaderData1.TabIndex = 6
        Me.HeaderData1.ValuesPrimary.Heading = "Grundeinstellungen der Karte"
        Me.HeaderData1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup2.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup2.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'cboMapType
        '
        Me.cboMapType.AccessibleName = "Hintergrundkarte: Karte"
        Me.cboMapType.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboMapType.AllowedChars = ""
        Me.cboMapType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.TwoDots
        Me.cboMapType.ButtonImageUser = Nothing
        Me.cboMapType.ButtonTabStop = False
        Me.cboMapType.ButtonToolTip = ""
        Me.cboMapType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.ShowAll
        Me.cboMapType.ContextMenuInt = Nothing
        Me.cboMapType.DisplayMember = ""
        Me.cboMapType.DisplayText = ""
        Me.cboMapType.DropDownWidth = 80
        Me.cboMapType.EingabeToolTip = ""
        Me.cboMapType.Einheit = "Label1"
        Me.cboMapType.EinheitWidth = 30
        Me.cboMapType.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboMapType.FileDialog_FilterIndex = 1
        Me.cboMapType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboMapType.FileDialog_ShowNewFolderButton = True
        Me.cboMapType.ForeColor = System.Drawing.Color.Coral
        Me.cboMapType.IsButtonEnabled = True
        Me.cboMapType.IsButtonVisible = False
        Me.cboMapType.IsCheckForDistinctValues = True
        Me.cboMapType.IsCheckForListItems = False
        Me.cboMapType.IsDisableEvents = False
        Me.cboMapType.IsEinheitVisible = False
        Me.cboMapType.IsLabelBold = False
        Me.cboMapType.IsLabelVisible = True
        Me.cboMapType.IsMultiLine = False
        Me.cboMapType.IsReadOnly = False
        Me.cboMapType.IsShowActiveBackColor = False
        Me.cboMapType.IsShowReadOnlyBackColor = True
        Me.cboMapType.IsSorted = True
        Me.cboMapType.IsUseAdjustWidthComboBox = True
        Me.cboMapType.Label = "Hintergrundkarte: Karte"
        Me.cboMapType.LabelWidth = 170
        Me.cboMapType.Location = New System.Drawing.Point(6, 33)
        Me.cboMapType.MaxLength = 0
        Me.cboMapType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.OLEDBConnection = Nothing
        Me.cboMapType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapType.SelectOnFocus = True
        Me.cboMapType.SelectSQL = ""
        Me.cboMapType.Size = New System.Drawing.Size(561, 21)
        Me.cboMapType.TabIndex = 1
        Me.cboMapType.TagExt = Nothing
        Me.cboMapType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapType.TextBackColor = System.Drawing.Color.White
        Me.cboMapType.TextBorderColor = Nothing
        Me.cboMapType.TextColor = System.Drawing.Color.Black
        Me.cboMapType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMapType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMapType.Value = ""
        Me.cboMapType.ValueMember = ""
        '
        'cboMapMode
        '
        Me.cboMapMode.AccessibleName = "Hintergrundkarte: Typ"
        Me.cboMapMode.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboMapMode.AllowedChars = ""
        Me.cboMapMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapMode.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.TwoDots
        Me.cboMapMode.ButtonImageUser = Nothing
        Me.cboMapMode.ButtonTabStop = False
        Me.cboMapMode.ButtonToolTip = ""
        Me.cboMapMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.ShowAll
        Me.cboMapMode.ContextMenuInt = Nothing
        Me.cboMapMode.DisplayMember = ""
        Me.cboMapMode.DisplayText = ""
        Me.cboMapMode.DropDownWidth = 80
        Me.cboMapMode.EingabeToolTip = ""
        Me.cboMapMode.Einheit = "Label1"
        Me.cboMapMode.EinheitWidth = 30
        Me.cboMapMode.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboMapMode.FileDialog_FilterIndex = 1
        Me.cboMapMode.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboMapMode.FileDialog_ShowNewFolderButton = True
        Me.cboMapMode.ForeColor = System.Drawing.Color.Coral
        Me.cboMapMode.IsButtonEnabled = True
        Me.cboMapMode.IsButtonVisible = False
        Me.cboMapMode.IsCheckForDistinctValues = True
        Me.cboMapMode.IsCheckForListItems = False
        Me.cboMapMode.IsDisableEvents = False
        Me.cboMapMode.IsEinheitVisible = False
        Me.cboMapMode.IsLabelBold = False
        Me.cboMapMode.IsLabelVisible = True
        Me.cboMapMode.IsMultiLine = False
        Me.cboMapMode.IsReadOnly = False
        Me.cboMapMode.IsShowActiveBackColor = False
        Me.cboMapMode.IsShowReadOnlyBackColor = True
        Me.cboMapMode.IsSorted = True
        Me.cboMapMode.IsUseAdjustWidthComboBox = True
        Me.cboMapMode.Label = "Hintergrundkarte: Typ"
        Me.cboMapMode.LabelWidth = 170
        Me.cboMapMode.Location = New System.Drawing.Point(6, 6)
        Me.cboMapMode.MaxLength = 0
        Me.cboMapMode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapMode.Name = "cboMapMode"
        Me.cboMapMode.OLEDBConnection = Nothing
        Me.cboMapMode.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapMode.SelectOnFocus = True
        Me.cboMapMode.SelectSQL = ""
        Me.cboMapMode.Size = New System.Drawing.Size(561, 21)
        Me.cboMapMode.TabIndex = 0
        Me.cboMapMode.TagExt = Nothing
        Me.cboMapMode.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapMode.TextBackColor = System.Drawing.Color.White
        Me.cboMapMode.TextBorderColor = Nothing
        Me.cboMapMode.TextColor = System.Drawing.Color.Black
        Me.cboMapMode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapMode.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMapMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMapMode.Value = ""
        Me.cboMapMode.ValueMember = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(585, 31)
        Me.KryptonHeader.TabIndex = 0
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Quartierbogen erstellen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'ButtonSpecAny
        '
        Me.ButtonSpecAny.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 433)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Quartierbogen erstellen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(585, 38)
        Me.FormFooter.TabIndex = 0
        '
        'cboArtname
        '
        Me.cboArtname.AccessibleName = "Modus: Artbezeichnung"
        Me.cboArtname.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboArtname.AllowedChars = ""
        Me.cboArtname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArtname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArtname.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboArtname.BackGroundColor = System.Drawing.Color.Empty
        Me.cboArtname.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.TwoDots
        Me.cboArtname.ButtonImageUser = Nothing
        Me.cboArtname.ButtonTabStop = False
        Me.cboArtname.ButtonToolTip = ""
        Me.cboArtname.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArtname.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.ShowAll
        Me.cboArtname.ContextMenuInt = Nothing
        Me.cboArtname.DisplayMember = ""
        Me.cboArtname.DisplayText = ""
        Me.cboArtname.DropDownWidth = 80
        Me.cboArtname.EingabeToolTip = ""
        Me.cboArtname.Einheit = "Label1"
        Me.cboArtname.EinheitWidth = 30
        Me.cboArtname.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboArtname.FileDialog_FilterIndex = 1
        Me.cboArtname.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboArtname.FileDialog_ShowNewFolderButton = True
        Me.cboArtname.ForeColor = System.Drawing.Color.Coral
        Me.cboArtname.IsButtonEnabled = True
        Me.cboArtname.IsButtonVisible = False
        Me.cboArtname.IsCheckForDistinctValues = True
        Me.cboArtname.IsCheckForListItems = False
        Me.cboArtname.IsDisableEvents = False
        Me.cboArtname.IsEinheitVisible = False
        Me.cboArtname.IsLabelBold = False
        Me.cboArtname.IsLabelVisible = True
        Me.cboArtname.IsMultiLine = False
        Me.cboArtname.IsReadOnly = False
        Me.cboArtname.IsShowActiveBackColor = False
        Me.cboArtname.IsShowReadOnlyBackColor = True
        Me.cboArtname.IsSorted = True
        Me.cboArtname.IsUseAdjustWidthComboBox = True
        Me.cboArtname.Label = "Artbezeichnung"
        Me.cboArtname.LabelWidth = 152
        Me.cboArtname.Location = New System.Drawing.Point(24, 61)
        Me.cboArtname.MaxLength = 0
        Me.cboArtname.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArtname.Name = "cboArtname"
        Me.cboArtname.OLEDBConnection = Nothing
        Me.cboArtname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboArtname.SelectOnFocus = True
        Me.cboArtname.SelectSQL = ""
        Me.cboArtname.Size = New System.Drawing.Size(541, 21)
        Me.cboArtname.TabIndex = 2
        Me.cboArtname.TagExt = Nothing
        Me.cboArtname.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArtname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboArtname.TextBackColor = System.Drawing.Color.White
        Me.cboArtname.TextBorderColor = Nothing
        Me.cboArtname.TextColor = System.Drawing.Color.Black
        Me.cboArtname.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboArtname.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboArtname.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboArtname.Value = ""
        Me.cboArtname.ValueMember = ""
        '
        'chkPrintBemerkungen
        '
        Me.chkPrintBemerkungen.Location = New System.Drawing.Point(30, 115)
        Me.chkPrintBemerkungen.Name = "chkPrintBemerkungen"
        Me.chkPrintBemerkungen.Size = New System.Drawing.Size(281, 20)
        Me.chkPrintBemerkungen.TabIndex = 4
        Me.chkPrintBemerkungen.Values.Text = "Bemerkungen und Details zur Anzahl ausgeben"
        '
        'chkPrintOnlyArtenImQuartier
        '
        Me.chkPrintOnlyArtenImQuartier.Location = New System.Drawing.Point(30, 141)
        Me.chkPrintOnlyArtenImQuartier.Name = "chkPrintOnlyArtenImQuartier"
        Me.chkPrintOnlyArtenImQuartier.Size = New System.Drawing.Size(227, 20)
        Me.chkPrintOnlyArtenImQuartier.TabIndex = 5
        Me.chkPrintOnlyArtenImQuartier.Values.Text = "Nur Nachweise im Quartier ausgeben"
        '
        'txtPrintJahresbereich
        '
        Me.txtPrintJahresbereich.AccessibleName = "Jahr bzw. Jahresbereich"
        Me.txtPrintJahresbereich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPrintJahresbereich.AllowedChars = "0123456789 -"
        Me.txtPrintJahresbereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrintJahresbereich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPrintJahresbereich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPrintJahresbereich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPrintJahresbereich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.TwoDots
        Me.txtPrintJahresbereich.ButtonImageUser = Nothing
        Me.txtPrintJahresbereich.ButtonTabStop = False
        Me.txtPrintJahresbereich.ButtonToolTip = ""
        Me.txtPrintJahresbereich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPrintJahresbereich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.ShowAll
        Me.txtPrintJahresbereich.ContextMenuInt = Nothing
        Me.txtPrintJahresbereich.DisplayMember = ""
        Me.txtPrintJahresbereich.DisplayText = ""
        Me.txtPrintJahresbereich.DropDownWidth = 80
        Me.txtPrintJahresbereich.EingabeToolTip = ""
        Me.txtPrintJahresbereich.Einheit = "Label1"
        Me.txtPrintJahresbereich.EinheitWidth = 30
        Me.txtPrintJahresbereich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPrintJahresbereich.FileDialog_FilterIndex = 1
        Me.txtPrintJahresbereich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPrintJahresbereich.FileDialog_ShowNewFolderButton = True
        Me.txtPrintJahresbereich.ForeColor = System.Drawing.Color.Coral
        Me.txtPrintJahresbereich.IsButtonEnabled = True
        Me.txtPrintJahresbereich.IsButtonVisible = False
        Me.txtPrintJahresbereich.IsCheckForDistinctValues = True
        Me.txtPrintJahresbereich.IsCheckForListItems = False
        Me.txtPrintJahresbereich.IsDisableEvents = False
        Me.txtPrintJahresbereich.IsEinheitVisible = False
        Me.txtPrintJahresbereich.IsLabelBold = False
        Me.txtPrintJahresbereich.IsLabelVisible = True
        Me.txtPrintJahresbereich.IsMultiLine = False
        Me.txtPrintJahresbereich.IsReadOnly = False
        Me.txtPrintJahresbereich.IsShowActiveBackColor = False
        Me.txtPrintJahresbereich.IsShowReadOnlyBackColor = True
        Me.txtPrintJahresbereich.IsSorted = True
        Me.txtPrintJahresbereich.IsUseAdjustWidthComboBox = True
        Me.txtPrintJahresbereich.Label = "Jahr bzw. Jahresbereich"
        Me.txtPrintJahresbereich.LabelWidth = 152
        Me.txtPrintJahresbereich.Location = New System.Drawing.Point(24, 34)
        Me.txtPrintJahresbereich.MaxLength = 11
        Me.txtPrintJahresbereich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPrintJahresbereich.Name = "txtPrintJahresbereich"
        Me.txtPrintJahresbereich.OLEDBConnection = Nothing
        Me.txtPrintJahresbereich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPrintJahresbereich.SelectOnFocus = True
        Me.txtPrintJahresbereich.SelectSQL = ""
        Me.txtPrintJahresbereich.Size = New System.Drawing.Size(541, 21)
        Me.txtPrintJahresbereich.TabIndex = 1
        Me.txtPrintJahresbereich.TagExt = Nothing
        Me.txtPrintJahresbereich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPrintJahresbereich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPrintJahresbereich.TextBackColor = System.Drawing.Color.White
        Me.txtPrintJahresbereich.TextBorderColor = Nothing
        Me.txtPrintJahresbereich.TextColor = System.Drawing.Color.Black
        Me.txtPrintJahresbereich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPrintJahresbereich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPrintJahresbereich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Integer
        Me.txtPrintJahresbereich.Value = ""
        Me.txtPrintJahresbereich.ValueMember = ""
        '
        'cboSortierung
        '
        Me.cboSortierung.AccessibleName = "Modus: Sortierung"
        Me.cboSortierung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboSortierung.AllowedChars = ""
        Me.cboSortierung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSortierung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSortierung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSortierung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSortierung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.TwoDots
        Me.cboSortierung.ButtonImageUser = Nothing
        Me.cboSortierung.ButtonTabStop = False
        Me.cboSortierung.ButtonToolTip = ""
        Me.cboSortierung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSortierung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.ShowAll
        Me.cboSortierung.ContextMenuInt = Nothing
        Me.cboSortierung.DisplayMember = ""
        Me.cboSortierung.DisplayText = ""
        Me.cboSortierung.DropDownWidth = 80
        Me.cboSortierung.EingabeToolTip = ""
        Me.cboSortierung.Einheit = "Label1"
        Me.cboSortierung.EinheitWidth = 30
        Me.cboSortierung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboSortierung.FileDialog_FilterIndex = 1
        Me.cboSortierung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboSortierung.FileDialog_ShowNewFolderButton = True
        Me.cboSortierung.ForeColor = System.Drawing.Color.Coral
        Me.cboSortierung.IsButtonEnabled = True
        Me.cboSortierung.IsButtonVisible = False
        Me.cboSortierung.IsCheckForDistinctValues = True
        Me.cboSortierung.IsCheckForListItems = False
        Me.cboSortierung.IsDisableEvents = False
        Me.cboSortierung.IsEinheitVisible = False
        Me.cboSortierung.IsLabelBold = False
        Me.cboSortierung.IsLabelVisible = True
        Me.cboSortierung.IsMultiLine = False
        Me.cboSortierung.IsReadOnly = False
        Me.cboSortierung.IsShowActiveBackColor = False
        Me.cboSortierung.IsShowReadOnlyBackColor = True
        Me.cboSortierung.IsSorted = True
        Me.cboSortierung.IsUseAdjustWidthComboBox = True
        Me.cboSortierung.Label = "Sortierung"
        Me.cboSortierung.LabelWidth = 152
        Me.cboSortierung.Location = New System.Drawing.Point(24, 88)
        Me.cboSortierung.MaxLength = 0
        Me.cboSortierung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSortierung.Name = "cboSortierung"
        Me.cboSortierung.OLEDBConnection = Nothing
        Me.cboSortierung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSortierung.SelectOnFocus = True
        Me.cboSortierung.SelectSQL = ""
        Me.cboSortierung.Size = New System.Drawing.Size(541, 21)
        Me.cboSortierung.TabIndex = 3
        Me.cboSortierung.TagExt = Nothing
        Me.cboSortierung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSortierung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSortierung.TextBackColor = System.Drawing.Color.White
        Me.cboSortierung.TextBorderColor = Nothing
        Me.cboSortierung.TextColor = System.Drawing.Color.Black
        Me.cboSortierung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboSortierung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSortierung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSortierung.Value = ""
        Me.cboSortierung.ValueMember = ""
        '
        'chkPrintDokumentation
        '
        Me.chkPrintDokumentation.Location = New System.Drawing.Point(13, 167)
        Me.chkPrintDokumentation.Name = "chkPrintDokumentation"
        Me.chkPrintDokumentation.Size = New System.Drawing.Size(165, 20)
        Me.chkPrintDokumentation.TabIndex = 6
        Me.chkPrintDokumentation.Values.Text = "Dokumentation ausgeben"
        '
        'chkPrintImages
        '
        Me.chkPrintImages.Location = New System.Drawing.Point(13, 193)
        Me.chkPrintImages.Name = "chkPrintImages"
        Me.chkPrintImages.Size = New System.Drawing.Size(188, 20)
        Me.chkPrintImages.TabIndex = 7
        Me.chkPrintImages.Values.Text = "Fotodokumentation ausgeben"
        '
        'frmCreateQuartierbogen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 471)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateQuartierbogen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.panData1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData1.ResumeLayout(False)
        CType(Me.HeaderData1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData1.Panel.ResumeLayout(False)
        Me.HeaderData1.Panel.PerformLayout()
        CType(Me.HeaderData1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderData1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cboMapMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panData1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkUsePuffer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboBuffer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboMapType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup3 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents chkUseMassstabsleiste As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtPrintJahresbereich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkPrintOnlyArtenImQuartier As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintBemerkungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboArtname As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkPrintImages As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkPrintDokumentation As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboSortierung As NORNERIO.Standard.Controls.Eingabe
End Class
