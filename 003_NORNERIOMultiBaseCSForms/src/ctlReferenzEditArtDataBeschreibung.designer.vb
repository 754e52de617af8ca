<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataBeschreibung
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpData = New System.Windows.Forms.TableLayoutPanel()
        Me.KryptonLabel9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboVerbreitung = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBiologie = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboKennzeichen = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtVerbreitung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txtBeschreibung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txtKennzeichen = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txtBiologie = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdEditBeschreibung = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdEditBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdEditKennzeichen = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdEditBiologie = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdEditVerbreitung = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdStore = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowLogs = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.tlpData.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.tlpData)
        Me.PanelMain.Controls.Add(Me.Header)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(622, 468)
        Me.PanelMain.TabIndex = 1
        '
        'tlpData
        '
        Me.tlpData.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpData.ColumnCount = 3
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpData.Controls.Add(Me.KryptonLabel9, 0, 8)
        Me.tlpData.Controls.Add(Me.KryptonLabel8, 0, 6)
        Me.tlpData.Controls.Add(Me.KryptonLabel7, 0, 4)
        Me.tlpData.Controls.Add(Me.KryptonLabel6, 0, 2)
        Me.tlpData.Controls.Add(Me.cboVerbreitung, 1, 8)
        Me.tlpData.Controls.Add(Me.cboBiologie, 1, 6)
        Me.tlpData.Controls.Add(Me.cboKennzeichen, 1, 4)
        Me.tlpData.Controls.Add(Me.cboBemerkung, 1, 2)
        Me.tlpData.Controls.Add(Me.txtVerbreitung, 1, 7)
        Me.tlpData.Controls.Add(Me.txtBeschreibung, 1, 0)
        Me.tlpData.Controls.Add(Me.txtKennzeichen, 1, 3)
        Me.tlpData.Controls.Add(Me.txtBiologie, 1, 5)
        Me.tlpData.Controls.Add(Me.KryptonLabel5, 0, 7)
        Me.tlpData.Controls.Add(Me.KryptonLabel4, 0, 5)
        Me.tlpData.Controls.Add(Me.KryptonLabel3, 0, 3)
        Me.tlpData.Controls.Add(Me.KryptonLabel2, 0, 1)
        Me.tlpData.Controls.Add(Me.KryptonLabel1, 0, 0)
        Me.tlpData.Controls.Add(Me.cmdEditBeschreibung, 2, 0)
        Me.tlpData.Controls.Add(Me.cmdEditBemerkung, 2, 1)
        Me.tlpData.Controls.Add(Me.cmdEditKennzeichen, 2, 3)
        Me.tlpData.Controls.Add(Me.cmdEditBiologie, 2, 5)
        Me.tlpData.Controls.Add(Me.cmdEditVerbreitung, 2, 7)
        Me.tlpData.Controls.Add(Me.txtBemerkung, 1, 1)
        Me.tlpData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpData.Location = New System.Drawing.Point(0, 24)
        Me.tlpData.Name = "tlpData"
        Me.tlpData.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.tlpData.RowCount = 9
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpData.Size = New System.Drawing.Size(622, 444)
        Me.tlpData.TabIndex = 1
        '
        'KryptonLabel9
        '
        Me.KryptonLabel9.Location = New System.Drawing.Point(3, 418)
        Me.KryptonLabel9.Name = "KryptonLabel9"
        Me.KryptonLabel9.Size = New System.Drawing.Size(92, 20)
        Me.KryptonLabel9.TabIndex = 19
        Me.KryptonLabel9.Values.Text = "Anzeigemodus"
        '
        'KryptonLabel8
        '
        Me.KryptonLabel8.Location = New System.Drawing.Point(3, 325)
        Me.KryptonLabel8.Name = "KryptonLabel8"
        Me.KryptonLabel8.Size = New System.Drawing.Size(92, 20)
        Me.KryptonLabel8.TabIndex = 18
        Me.KryptonLabel8.Values.Text = "Anzeigemodus"
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(3, 232)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(92, 20)
        Me.KryptonLabel7.TabIndex = 17
        Me.KryptonLabel7.Values.Text = "Anzeigemodus"
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(3, 139)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(92, 20)
        Me.KryptonLabel6.TabIndex = 16
        Me.KryptonLabel6.Values.Text = "Anzeigemodus"
        '
        'cboVerbreitung
        '
        Me.cboVerbreitung.AccessibleName = "Anzeigemodus Verbreitung und Herkunft"
        Me.cboVerbreitung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.cboVerbreitung.AllowedChars = ""
        Me.cboVerbreitung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVerbreitung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVerbreitung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboVerbreitung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboVerbreitung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboVerbreitung.ButtonImageUser = Nothing
        Me.cboVerbreitung.ButtonTabStop = False
        Me.cboVerbreitung.ButtonToolTip = ""
        Me.cboVerbreitung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboVerbreitung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboVerbreitung.ContextMenuInt = Nothing
        Me.cboVerbreitung.DisplayMember = ""
        Me.cboVerbreitung.DisplayText = ""
        Me.cboVerbreitung.DropDownWidth = 80
        Me.cboVerbreitung.EingabeToolTip = ""
        Me.cboVerbreitung.Einheit = "Label1"
        Me.cboVerbreitung.EinheitWidth = 30
        Me.cboVerbreitung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboVerbreitung.FileDialog_FilterIndex = 1
        Me.cboVerbreitung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboVerbreitung.FileDialog_ShowNewFolderButton = True
        Me.cboVerbreitung.ForeColor = System.Drawing.Color.Coral
        Me.cboVerbreitung.IsButtonEnabled = True
        Me.cboVerbreitung.IsButtonVisible = False
        Me.cboVerbreitung.IsCheckForDistinctValues = True
        Me.cboVerbreitung.IsCheckForListItems = False
        Me.cboVerbreitung.IsDisableEvents = False
        Me.cboVerbreitung.IsEinheitVisible = False
        Me.cboVerbreitung.IsLabelBold = False
        Me.cboVerbreitung.IsLabelVisible = False
        Me.cboVerbreitung.IsMultiLine = False
        Me.cboVerbreitung.IsReadOnly = False
        Me.cboVerbreitung.IsShowActiveBackColor = False
        Me.cboVerbreitung.IsShowReadOnlyBackColor = True
        Me.cboVerbreitung.IsSorted = True
        Me.cboVerbreitung.IsUseAdjustWidthComboBox = True
        Me.cboVerbreitung.Label = "Anzeigemodus Verbreitung und Herkunft"
        Me.cboVerbreitung.LabelWidth = 160
        Me.cboVerbreitung.Location = New System.Drawing.Point(173, 418)
        Me.cboVerbreitung.MaxLength = 0
        Me.cboVerbreitung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboVerbreitung.Name = "cboVerbreitung"
        Me.cboVerbreitung.OLEDBConnection = Nothing
        Me.cboVerbreitung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboVerbreitung.SelectOnFocus = True
        Me.cboVerbreitung.SelectSQL = ""
        Me.cboVerbreitung.Size = New System.Drawing.Size(411, 21)
        Me.cboVerbreitung.TabIndex = 14
        Me.cboVerbreitung.TagExt = Nothing
        Me.cboVerbreitung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboVerbreitung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboVerbreitung.TextBackColor = System.Drawing.Color.White
        Me.cboVerbreitung.TextBorderColor = Nothing
        Me.cboVerbreitung.TextColor = System.Drawing.Color.Black
        Me.cboVerbreitung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboVerbreitung.TextReadOnlyColor = System.Drawing.Color.White
        Me.cboVerbreitung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownListExt
        Me.cboVerbreitung.Value = ""
        Me.cboVerbreitung.ValueMember = ""
        '
        'cboBiologie
        '
        Me.cboBiologie.AccessibleName = "Anzeigemodus Biologie und Ökologie"
        Me.cboBiologie.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.cboBiologie.AllowedChars = ""
        Me.cboBiologie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBiologie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBiologie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBiologie.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBiologie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBiologie.ButtonImageUser = Nothing
        Me.cboBiologie.ButtonTabStop = False
        Me.cboBiologie.ButtonToolTip = ""
        Me.cboBiologie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBiologie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboBiologie.ContextMenuInt = Nothing
        Me.cboBiologie.DisplayMember = ""
        Me.cboBiologie.DisplayText = ""
        Me.cboBiologie.DropDownWidth = 80
        Me.cboBiologie.EingabeToolTip = ""
        Me.cboBiologie.Einheit = "Label1"
        Me.cboBiologie.EinheitWidth = 30
        Me.cboBiologie.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBiologie.FileDialog_FilterIndex = 1
        Me.cboBiologie.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBiologie.FileDialog_ShowNewFolderButton = True
        Me.cboBiologie.ForeColor = System.Drawing.Color.Coral
        Me.cboBiologie.IsButtonEnabled = True
        Me.cboBiologie.IsButtonVisible = False
        Me.cboBiologie.IsCheckForDistinctValues = True
        Me.cboBiologie.IsCheckForListItems = False
        Me.cboBiologie.IsDisableEvents = False
        Me.cboBiologie.IsEinheitVisible = False
        Me.cboBiologie.IsLabelBold = False
        Me.cboBiologie.IsLabelVisible = False
        Me.cboBiologie.IsMultiLine = False
        Me.cboBiologie.IsReadOnly = False
        Me.cboBiologie.IsShowActiveBackColor = False
        Me.cboBiologie.IsShowReadOnlyBackColor = True
        Me.cboBiologie.IsSorted = True
        Me.cboBiologie.IsUseAdjustWidthComboBox = True
        Me.cboBiologie.Label = "Anzeigemodus Biologie und Ökologie"
        Me.cboBiologie.LabelWidth = 160
        Me.cboBiologie.Location = New System.Drawing.Point(173, 325)
        Me.cboBiologie.MaxLength = 0
        Me.cboBiologie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBiologie.Name = "cboBiologie"
        Me.cboBiologie.OLEDBConnection = Nothing
        Me.cboBiologie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBiologie.SelectOnFocus = True
        Me.cboBiologie.SelectSQL = ""
        Me.cboBiologie.Size = New System.Drawing.Size(411, 21)
        Me.cboBiologie.TabIndex = 11
        Me.cboBiologie.TagExt = Nothing
        Me.cboBiologie.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBiologie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBiologie.TextBackColor = System.Drawing.Color.White
        Me.cboBiologie.TextBorderColor = Nothing
        Me.cboBiologie.TextColor = System.Drawing.Color.Black
        Me.cboBiologie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBiologie.TextReadOnlyColor = System.Drawing.Color.White
        Me.cboBiologie.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownListExt
        Me.cboBiologie.Value = ""
        Me.cboBiologie.ValueMember = ""
        '
        'cboKennzeichen
        '
        Me.cboKennzeichen.AccessibleName = "Anzeigemodus Kennzeichen"
        Me.cboKennzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.cboKennzeichen.AllowedChars = ""
        Me.cboKennzeichen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboKennzeichen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboKennzeichen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboKennzeichen.BackGroundColor = System.Drawing.Color.Empty
        Me.cboKennzeichen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboKennzeichen.ButtonImageUser = Nothing
        Me.cboKennzeichen.ButtonTabStop = False
        Me.cboKennzeichen.ButtonToolTip = ""
        Me.cboKennzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboKennzeichen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboKennzeichen.ContextMenuInt = Nothing
        Me.cboKennzeichen.DisplayMember = ""
        Me.cboKennzeichen.DisplayText = ""
        Me.cboKennzeichen.DropDownWidth = 80
        Me.cboKennzeichen.EingabeToolTip = ""
        Me.cboKennzeichen.Einheit = "Label1"
        Me.cboKennzeichen.EinheitWidth = 30
        Me.cboKennzeichen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboKennzeichen.FileDialog_FilterIndex = 1
        Me.cboKennzeichen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboKennzeichen.FileDialog_ShowNewFolderButton = True
        Me.cboKennzeichen.ForeColor = System.Drawing.Color.Coral
        Me.cboKennzeichen.IsButtonEnabled = True
        Me.cboKennzeichen.IsButtonVisible = False
        Me.cboKennzeichen.IsCheckForDistinctValues = True
        Me.cboKennzeichen.IsCheckForListItems = False
        Me.cboKennzeichen.IsDisableEvents = False
        Me.cboKennzeichen.IsEinheitVisible = False
        Me.cboKennzeichen.IsLabelBold = False
        Me.cboKennzeichen.IsLabelVisible = False
        Me.cboKennzeichen.IsMultiLine = False
        Me.cboKennzeichen.IsReadOnly = False
        Me.cboKennzeichen.IsShowActiveBackColor = False
        Me.cboKennzeichen.IsShowReadOnlyBackColor = True
        Me.cboKennzeichen.IsSorted = True
        Me.cboKennzeichen.IsUseAdjustWidthComboBox = True
        Me.cboKennzeichen.Label = "Anzeigemodus Kennzeichen"
        Me.cboKennzeichen.LabelWidth = 160
        Me.cboKennzeichen.Location = New System.Drawing.Point(173, 232)
        Me.cboKennzeichen.MaxLength = 0
        Me.cboKennzeichen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboKennzeichen.Name = "cboKennzeichen"
        Me.cboKennzeichen.OLEDBConnection = Nothing
        Me.cboKennzeichen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboKennzeichen.SelectOnFocus = True
        Me.cboKennzeichen.SelectSQL = ""
        Me.cboKennzeichen.Size = New System.Drawing.Size(411, 21)
        Me.cboKennzeichen.TabIndex = 8
        Me.cboKennzeichen.TagExt = Nothing
        Me.cboKennzeichen.TextActiveBackColor = System.Drawing.Color.White
        Me.cboKennzeichen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboKennzeichen.TextBackColor = System.Drawing.Color.White
        Me.cboKennzeichen.TextBorderColor = Nothing
        Me.cboKennzeichen.TextColor = System.Drawing.Color.Black
        Me.cboKennzeichen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboKennzeichen.TextReadOnlyColor = System.Drawing.Color.White
        Me.cboKennzeichen.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownListExt
        Me.cboKennzeichen.Value = ""
        Me.cboKennzeichen.ValueMember = ""
        '
        'cboBemerkung
        '
        Me.cboBemerkung.AccessibleName = "Anzeigemodus Bemerkung Taxonomie"
        Me.cboBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.cboBemerkung.AllowedChars = ""
        Me.cboBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBemerkung.ButtonImageUser = Nothing
        Me.cboBemerkung.ButtonTabStop = False
        Me.cboBemerkung.ButtonToolTip = ""
        Me.cboBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboBemerkung.ContextMenuInt = Nothing
        Me.cboBemerkung.DisplayMember = ""
        Me.cboBemerkung.DisplayText = ""
        Me.cboBemerkung.DropDownWidth = 80
        Me.cboBemerkung.EingabeToolTip = ""
        Me.cboBemerkung.Einheit = "Label1"
        Me.cboBemerkung.EinheitWidth = 30
        Me.cboBemerkung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBemerkung.FileDialog_FilterIndex = 1
        Me.cboBemerkung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBemerkung.FileDialog_ShowNewFolderButton = True
        Me.cboBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.cboBemerkung.IsButtonEnabled = True
        Me.cboBemerkung.IsButtonVisible = False
        Me.cboBemerkung.IsCheckForDistinctValues = True
        Me.cboBemerkung.IsCheckForListItems = False
        Me.cboBemerkung.IsDisableEvents = False
        Me.cboBemerkung.IsEinheitVisible = False
        Me.cboBemerkung.IsLabelBold = False
        Me.cboBemerkung.IsLabelVisible = False
        Me.cboBemerkung.IsMultiLine = False
        Me.cboBemerkung.IsReadOnly = False
        Me.cboBemerkung.IsShowActiveBackColor = False
        Me.cboBemerkung.IsShowReadOnlyBackColor = True
        Me.cboBemerkung.IsSorted = True
        Me.cboBemerkung.IsUseAdjustWidthComboBox = True
        Me.cboBemerkung.Label = "Anzeigemodus Bemerkung Taxonomie"
        Me.cboBemerkung.LabelWidth = 160
        Me.cboBemerkung.Location = New System.Drawing.Point(173, 139)
        Me.cboBemerkung.MaxLength = 0
        Me.cboBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBemerkung.Name = "cboBemerkung"
        Me.cboBemerkung.OLEDBConnection = Nothing
        Me.cboBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBemerkung.SelectOnFocus = True
        Me.cboBemerkung.SelectSQL = ""
        Me.cboBemerkung.Size = New System.Drawing.Size(411, 21)
        Me.cboBemerkung.TabIndex = 5
        Me.cboBemerkung.TagExt = Nothing
        Me.cboBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBemerkung.TextBackColor = System.Drawing.Color.White
        Me.cboBemerkung.TextBorderColor = Nothing
        Me.cboBemerkung.TextColor = System.Drawing.Color.Black
        Me.cboBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBemerkung.TextReadOnlyColor = System.Drawing.Color.White
        Me.cboBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownListExt
        Me.cboBemerkung.Value = ""
        Me.cboBemerkung.ValueMember = ""
        '
        'txtVerbreitung
        '
        Me.txtVerbreitung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerbreitung.Location = New System.Drawing.Point(173, 351)
        Me.txtVerbreitung.Multiline = True
        Me.txtVerbreitung.Name = "txtVerbreitung"
        Me.txtVerbreitung.ReadOnly = True
        Me.txtVerbreitung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerbreitung.Size = New System.Drawing.Size(411, 61)
        Me.txtVerbreitung.TabIndex = 12
        Me.txtVerbreitung.Text = "KryptonTextBox1"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBeschreibung.Location = New System.Drawing.Point(173, 5)
        Me.txtBeschreibung.Multiline = True
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.ReadOnly = True
        Me.txtBeschreibung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBeschreibung.Size = New System.Drawing.Size(411, 61)
        Me.txtBeschreibung.TabIndex = 0
        Me.txtBeschreibung.Text = "KryptonTextBox1"
        '
        'txtKennzeichen
        '
        Me.txtKennzeichen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKennzeichen.Location = New System.Drawing.Point(173, 165)
        Me.txtKennzeichen.Multiline = True
        Me.txtKennzeichen.Name = "txtKennzeichen"
        Me.txtKennzeichen.ReadOnly = True
        Me.txtKennzeichen.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtKennzeichen.Size = New System.Drawing.Size(411, 61)
        Me.txtKennzeichen.TabIndex = 6
        Me.txtKennzeichen.Text = "KryptonTextBox1"
        '
        'txtBiologie
        '
        Me.txtBiologie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBiologie.Location = New System.Drawing.Point(173, 258)
        Me.txtBiologie.Multiline = True
        Me.txtBiologie.Name = "txtBiologie"
        Me.txtBiologie.ReadOnly = True
        Me.txtBiologie.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBiologie.Size = New System.Drawing.Size(411, 61)
        Me.txtBiologie.TabIndex = 9
        Me.txtBiologie.Text = "KryptonTextBox1"
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(3, 351)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(151, 20)
        Me.KryptonLabel5.TabIndex = 15
        Me.KryptonLabel5.Values.Text = "Verbreitung und Herkunft"
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(3, 258)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(133, 20)
        Me.KryptonLabel4.TabIndex = 14
        Me.KryptonLabel4.Values.Text = "Biologie und Ökologie"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(3, 165)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(79, 20)
        Me.KryptonLabel3.TabIndex = 13
        Me.KryptonLabel3.Values.Text = "Kennzeichen"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 72)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(136, 20)
        Me.KryptonLabel2.TabIndex = 2
        Me.KryptonLabel2.Values.Text = "Bemerkung Taxonomie"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 5)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(91, 36)
        Me.KryptonLabel1.TabIndex = 5
        Me.KryptonLabel1.Values.Text = "Bemerkung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(nicht sichtbar)"
        '
        'cmdEditBeschreibung
        '
        Me.cmdEditBeschreibung.Location = New System.Drawing.Point(590, 5)
        Me.cmdEditBeschreibung.Name = "cmdEditBeschreibung"
        Me.cmdEditBeschreibung.Size = New System.Drawing.Size(29, 25)
        Me.cmdEditBeschreibung.TabIndex = 1
        Me.cmdEditBeschreibung.Values.Text = "..."
        '
        'cmdEditBemerkung
        '
        Me.cmdEditBemerkung.Location = New System.Drawing.Point(590, 72)
        Me.cmdEditBemerkung.Name = "cmdEditBemerkung"
        Me.cmdEditBemerkung.Size = New System.Drawing.Size(29, 25)
        Me.cmdEditBemerkung.TabIndex = 4
        Me.cmdEditBemerkung.Values.Text = "..."
        '
        'cmdEditKennzeichen
        '
        Me.cmdEditKennzeichen.Location = New System.Drawing.Point(590, 165)
        Me.cmdEditKennzeichen.Name = "cmdEditKennzeichen"
        Me.cmdEditKennzeichen.Size = New System.Drawing.Size(29, 25)
        Me.cmdEditKennzeichen.TabIndex = 7
        Me.cmdEditKennzeichen.Values.Text = "..."
        '
        'cmdEditBiologie
        '
        Me.cmdEditBiologie.Location = New System.Drawing.Point(590, 258)
        Me.cmdEditBiologie.Name = "cmdEditBiologie"
        Me.cmdEditBiologie.Size = New System.Drawing.Size(29, 25)
        Me.cmdEditBiologie.TabIndex = 10
        Me.cmdEditBiologie.Values.Text = "..."
        '
        'cmdEditVerbreitung
        '
        Me.cmdEditVerbreitung.Location = New System.Drawing.Point(590, 351)
        Me.cmdEditVerbreitung.Name = "cmdEditVerbreitung"
        Me.cmdEditVerbreitung.Size = New System.Drawing.Size(29, 25)
        Me.cmdEditVerbreitung.TabIndex = 13
        Me.cmdEditVerbreitung.Values.Text = "..."
        '
        'txtBemerkung
        '
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBemerkung.Location = New System.Drawing.Point(173, 72)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.ReadOnly = True
        Me.txtBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.Size = New System.Drawing.Size(411, 61)
        Me.txtBemerkung.TabIndex = 3
        Me.txtBemerkung.Text = "KryptonTextBox1"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdStore, Me.cmdShowLogs})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(622, 24)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Artensteckbrief: Allgemeine Daten"
        Me.Header.Values.Image = Nothing
        '
        'cmdStore
        '
        Me.cmdStore.Image = My.Resources.Resources.add
        Me.cmdStore.ToolTipTitle = "Daten speichern"
        Me.cmdStore.UniqueName = "FABA573514BD4F403890F06491191BE6"
        '
        'cmdShowLogs
        '
        Me.cmdShowLogs.Image = My.Resources.Resources.add
        Me.cmdShowLogs.ToolTipTitle = "Änderungsprotokoll anzeigen"
        Me.cmdShowLogs.UniqueName = "FF64F03DE19D442C30ADD6E32C080210"
        '
        'ctlReferenzEditArtDataBeschreibung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtDataBeschreibung"
        Me.Size = New System.Drawing.Size(622, 468)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.tlpData.ResumeLayout(False)
        Me.tlpData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents tlpData As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdShowLogs As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdStore As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdEditBeschreibung As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdEditBemerkung As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdEditKennzeichen As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdEditBiologie As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdEditVerbreitung As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtBemerkung As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtVerbreitung As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtBeschreibung As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtKennzeichen As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtBiologie As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents cboVerbreitung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBiologie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboKennzeichen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
