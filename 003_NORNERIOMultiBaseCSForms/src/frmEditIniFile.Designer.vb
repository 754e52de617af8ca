<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditIniFile
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.panDefault = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Default = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtDefaultWebFileTileCache = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboDefaultMapMode = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDefaultPicturePath = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDefaultConnectionWebTileCache = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDefaultConnectionReferenz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDefaultConnectionStringLicense = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDefaultConnectionString = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panProxy = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Proxy = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtProxyPort = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboProxyModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtProxyAdresse = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.panAdmin = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Admin = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtAdminWebFileTileCache = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdminPicturePath = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdminConnectionWebTileCache = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdminConnectionReferenz = New NORNERIO.Standard.Controls.Eingabe()
        Me.panDataBases = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstDataBase = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Header_DataBases = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddDataBase = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRemoveDataBase = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.tlpAdmin = New System.Windows.Forms.TableLayoutPanel()
        Me.chkNoLastDataBaseList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoBrowserConnection = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoShowUserList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoDataBaseConnectionDialog = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoShowServerName = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoAutoCheckUpdate = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoSplashScreen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.HeaderAdminRights = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panAdminSettings = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.panDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDefault.SuspendLayout()
        CType(Me.panProxy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panProxy.SuspendLayout()
        CType(Me.panAdmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAdmin.SuspendLayout()
        CType(Me.panDataBases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDataBases.SuspendLayout()
        Me.tlpAdmin.SuspendLayout()
        CType(Me.panAdminSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAdminSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'panDefault
        '
        Me.panDefault.Controls.Add(Me.Header_Default)
        Me.panDefault.Controls.Add(Me.txtDefaultWebFileTileCache)
        Me.panDefault.Controls.Add(Me.cboDefaultMapMode)
        Me.panDefault.Controls.Add(Me.txtDefaultPicturePath)
        Me.panDefault.Controls.Add(Me.txtDefaultConnectionWebTileCache)
        Me.panDefault.Controls.Add(Me.txtDefaultConnectionReferenz)
        Me.panDefault.Controls.Add(Me.txtDefaultConnectionStringLicense)
        Me.panDefault.Controls.Add(Me.txtDefaultConnectionString)
        Me.panDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.panDefault.Location = New System.Drawing.Point(0, 31)
        Me.panDefault.Name = "panDefault"
        Me.panDefault.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.panDefault.Size = New System.Drawing.Size(884, 222)
        Me.panDefault.TabIndex = 13
        '
        'Header_Default
        '
        Me.Header_Default.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header_Default.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Default.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Default.Location = New System.Drawing.Point(0, 0)
        Me.Header_Default.Name = "Header_Default"
        Me.Header_Default.Size = New System.Drawing.Size(884, 22)
        Me.Header_Default.TabIndex = 18
        Me.Header_Default.Values.Description = ""
        Me.Header_Default.Values.Heading = "Default"
        Me.Header_Default.Values.Image = Nothing
        '
        'txtDefaultWebFileTileCache
        '
        Me.txtDefaultWebFileTileCache.AllowedChars = ""
        Me.txtDefaultWebFileTileCache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultWebFileTileCache.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultWebFileTileCache.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultWebFileTileCache.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultWebFileTileCache.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultWebFileTileCache.ButtonImageUser = Nothing
        Me.txtDefaultWebFileTileCache.ButtonTabStop = False
        Me.txtDefaultWebFileTileCache.ButtonToolTip = "Dateidialog öffnen"
        Me.txtDefaultWebFileTileCache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultWebFileTileCache.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultWebFileTileCache.ContextMenuInt = Nothing
        Me.txtDefaultWebFileTileCache.DisplayMember = ""
        Me.txtDefaultWebFileTileCache.DisplayText = ""
        Me.txtDefaultWebFileTileCache.DropDownWidth = 80
        Me.txtDefaultWebFileTileCache.EingabeToolTip = ""
        Me.txtDefaultWebFileTileCache.Einheit = "Label1"
        Me.txtDefaultWebFileTileCache.EinheitWidth = 30
        Me.txtDefaultWebFileTileCache.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultWebFileTileCache.FileDialog_FilterIndex = 1
        Me.txtDefaultWebFileTileCache.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultWebFileTileCache.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultWebFileTileCache.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultWebFileTileCache.IsButtonEnabled = True
        Me.txtDefaultWebFileTileCache.IsButtonVisible = True
        Me.txtDefaultWebFileTileCache.IsCheckForDistinctValues = True
        Me.txtDefaultWebFileTileCache.IsCheckForListItems = False
        Me.txtDefaultWebFileTileCache.IsDisableEvents = False
        Me.txtDefaultWebFileTileCache.IsEinheitVisible = False
        Me.txtDefaultWebFileTileCache.IsLabelBold = False
        Me.txtDefaultWebFileTileCache.IsLabelVisible = True
        Me.txtDefaultWebFileTileCache.IsMultiLine = False
        Me.txtDefaultWebFileTileCache.IsReadOnly = False
        Me.txtDefaultWebFileTileCache.IsShowActiveBackColor = False
        Me.txtDefaultWebFileTileCache.IsShowReadOnlyBackColor = True
        Me.txtDefaultWebFileTileCache.IsSorted = True
        Me.txtDefaultWebFileTileCache.IsUseAdjustWidthComboBox = True
        Me.txtDefaultWebFileTileCache.Label = "Verzeichnis für WebTileFileCache"
        Me.txtDefaultWebFileTileCache.LabelWidth = 230
        Me.txtDefaultWebFileTileCache.Location = New System.Drawing.Point(12, 136)
        Me.txtDefaultWebFileTileCache.MaxLength = 255
        Me.txtDefaultWebFileTileCache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultWebFileTileCache.Name = "txtDefaultWebFileTileCache"
        Me.txtDefaultWebFileTileCache.OLEDBConnection = Nothing
        Me.txtDefaultWebFileTileCache.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultWebFileTileCache.SelectOnFocus = True
        Me.txtDefaultWebFileTileCache.SelectSQL = ""
        Me.txtDefaultWebFileTileCache.Size = New System.Drawing.Size(860, 21)
        Me.txtDefaultWebFileTileCache.TabIndex = 16
        Me.txtDefaultWebFileTileCache.TagExt = Nothing
        Me.txtDefaultWebFileTileCache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultWebFileTileCache.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultWebFileTileCache.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultWebFileTileCache.TextBorderColor = Nothing
        Me.txtDefaultWebFileTileCache.TextColor = System.Drawing.Color.Black
        Me.txtDefaultWebFileTileCache.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultWebFileTileCache.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultWebFileTileCache.Type = NORNERIO.Standard.Controls.Eingabe.eType.FolderSelect
        Me.txtDefaultWebFileTileCache.Value = ""
        Me.txtDefaultWebFileTileCache.ValueMember = ""
        '
        'cboDefaultMapMode
        '
        Me.cboDefaultMapMode.AllowedChars = ""
        Me.cboDefaultMapMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultMapMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDefaultMapMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDefaultMapMode.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDefaultMapMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDefaultMapMode.ButtonImageUser = Nothing
        Me.cboDefaultMapMode.ButtonTabStop = False
        Me.cboDefaultMapMode.ButtonToolTip = "Dateidialog öffnen"
        Me.cboDefaultMapMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDefaultMapMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboDefaultMapMode.ContextMenuInt = Nothing
        Me.cboDefaultMapMode.DisplayMember = ""
        Me.cboDefaultMapMode.DisplayText = ""
        Me.cboDefaultMapMode.DropDownWidth = 80
        Me.cboDefaultMapMode.EingabeToolTip = ""
        Me.cboDefaultMapMode.Einheit = "Label1"
        Me.cboDefaultMapMode.EinheitWidth = 30
        Me.cboDefaultMapMode.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboDefaultMapMode.FileDialog_FilterIndex = 1
        Me.cboDefaultMapMode.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboDefaultMapMode.FileDialog_ShowNewFolderButton = True
        Me.cboDefaultMapMode.ForeColor = System.Drawing.Color.Coral
        Me.cboDefaultMapMode.IsButtonEnabled = True
        Me.cboDefaultMapMode.IsButtonVisible = False
        Me.cboDefaultMapMode.IsCheckForDistinctValues = True
        Me.cboDefaultMapMode.IsCheckForListItems = False
        Me.cboDefaultMapMode.IsDisableEvents = False
        Me.cboDefaultMapMode.IsEinheitVisible = False
        Me.cboDefaultMapMode.IsLabelBold = False
        Me.cboDefaultMapMode.IsLabelVisible = True
        Me.cboDefaultMapMode.IsMultiLine = False
        Me.cboDefaultMapMode.IsReadOnly = False
        Me.cboDefaultMapMode.IsShowActiveBackColor = False
        Me.cboDefaultMapMode.IsShowReadOnlyBackColor = True
        Me.cboDefaultMapMode.IsSorted = True
        Me.cboDefaultMapMode.IsUseAdjustWidthComboBox = True
        Me.cboDefaultMapMode.Label = "Kartenmodus"
        Me.cboDefaultMapMode.LabelWidth = 230
        Me.cboDefaultMapMode.Location = New System.Drawing.Point(12, 190)
        Me.cboDefaultMapMode.MaxLength = 0
        Me.cboDefaultMapMode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDefaultMapMode.Name = "cboDefaultMapMode"
        Me.cboDefaultMapMode.OLEDBConnection = Nothing
        Me.cboDefaultMapMode.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDefaultMapMode.SelectOnFocus = True
        Me.cboDefaultMapMode.SelectSQL = ""
        Me.cboDefaultMapMode.Size = New System.Drawing.Size(860, 21)
        Me.cboDefaultMapMode.TabIndex = 15
        Me.cboDefaultMapMode.TagExt = Nothing
        Me.cboDefaultMapMode.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDefaultMapMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDefaultMapMode.TextBackColor = System.Drawing.Color.White
        Me.cboDefaultMapMode.TextBorderColor = Nothing
        Me.cboDefaultMapMode.TextColor = System.Drawing.Color.Black
        Me.cboDefaultMapMode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDefaultMapMode.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDefaultMapMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboDefaultMapMode.Value = ""
        Me.cboDefaultMapMode.ValueMember = ""
        '
        'txtDefaultPicturePath
        '
        Me.txtDefaultPicturePath.AllowedChars = ""
        Me.txtDefaultPicturePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultPicturePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultPicturePath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultPicturePath.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultPicturePath.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultPicturePath.ButtonImageUser = Nothing
        Me.txtDefaultPicturePath.ButtonTabStop = False
        Me.txtDefaultPicturePath.ButtonToolTip = "Dateidialog öffnen"
        Me.txtDefaultPicturePath.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultPicturePath.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultPicturePath.ContextMenuInt = Nothing
        Me.txtDefaultPicturePath.DisplayMember = ""
        Me.txtDefaultPicturePath.DisplayText = ""
        Me.txtDefaultPicturePath.DropDownWidth = 80
        Me.txtDefaultPicturePath.EingabeToolTip = ""
        Me.txtDefaultPicturePath.Einheit = "Label1"
        Me.txtDefaultPicturePath.EinheitWidth = 30
        Me.txtDefaultPicturePath.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultPicturePath.FileDialog_FilterIndex = 1
        Me.txtDefaultPicturePath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultPicturePath.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultPicturePath.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultPicturePath.IsButtonEnabled = True
        Me.txtDefaultPicturePath.IsButtonVisible = True
        Me.txtDefaultPicturePath.IsCheckForDistinctValues = True
        Me.txtDefaultPicturePath.IsCheckForListItems = False
        Me.txtDefaultPicturePath.IsDisableEvents = False
        Me.txtDefaultPicturePath.IsEinheitVisible = False
        Me.txtDefaultPicturePath.IsLabelBold = False
        Me.txtDefaultPicturePath.IsLabelVisible = True
        Me.txtDefaultPicturePath.IsMultiLine = False
        Me.txtDefaultPicturePath.IsReadOnly = False
        Me.txtDefaultPicturePath.IsShowActiveBackColor = False
        Me.txtDefaultPicturePath.IsShowReadOnlyBackColor = True
        Me.txtDefaultPicturePath.IsSorted = True
        Me.txtDefaultPicturePath.IsUseAdjustWidthComboBox = True
        Me.txtDefaultPicturePath.Label = "Verzeichnis für Bilder && Dokumente"
        Me.txtDefaultPicturePath.LabelWidth = 230
        Me.txtDefaultPicturePath.Location = New System.Drawing.Point(12, 163)
        Me.txtDefaultPicturePath.MaxLength = 255
        Me.txtDefaultPicturePath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultPicturePath.Name = "txtDefaultPicturePath"
        Me.txtDefaultPicturePath.OLEDBConnection = Nothing
        Me.txtDefaultPicturePath.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultPicturePath.SelectOnFocus = True
        Me.txtDefaultPicturePath.SelectSQL = ""
        Me.txtDefaultPicturePath.Size = New System.Drawing.Size(860, 21)
        Me.txtDefaultPicturePath.TabIndex = 14
        Me.txtDefaultPicturePath.TagExt = Nothing
        Me.txtDefaultPicturePath.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultPicturePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultPicturePath.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultPicturePath.TextBorderColor = Nothing
        Me.txtDefaultPicturePath.TextColor = System.Drawing.Color.Black
        Me.txtDefaultPicturePath.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultPicturePath.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultPicturePath.Type = NORNERIO.Standard.Controls.Eingabe.eType.FolderSelect
        Me.txtDefaultPicturePath.Value = ""
        Me.txtDefaultPicturePath.ValueMember = ""
        '
        'txtDefaultConnectionWebTileCache
        '
        Me.txtDefaultConnectionWebTileCache.AllowedChars = ""
        Me.txtDefaultConnectionWebTileCache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultConnectionWebTileCache.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultConnectionWebTileCache.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultConnectionWebTileCache.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultConnectionWebTileCache.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultConnectionWebTileCache.ButtonImageUser = Nothing
        Me.txtDefaultConnectionWebTileCache.ButtonTabStop = False
        Me.txtDefaultConnectionWebTileCache.ButtonToolTip = "Dateidialog öffnen"
        Me.txtDefaultConnectionWebTileCache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultConnectionWebTileCache.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultConnectionWebTileCache.ContextMenuInt = Nothing
        Me.txtDefaultConnectionWebTileCache.DisplayMember = ""
        Me.txtDefaultConnectionWebTileCache.DisplayText = ""
        Me.txtDefaultConnectionWebTileCache.DropDownWidth = 80
        Me.txtDefaultConnectionWebTileCache.EingabeToolTip = ""
        Me.txtDefaultConnectionWebTileCache.Einheit = "Label1"
        Me.txtDefaultConnectionWebTileCache.EinheitWidth = 30
        Me.txtDefaultConnectionWebTileCache.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultConnectionWebTileCache.FileDialog_FilterIndex = 1
        Me.txtDefaultConnectionWebTileCache.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultConnectionWebTileCache.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultConnectionWebTileCache.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultConnectionWebTileCache.IsButtonEnabled = True
        Me.txtDefaultConnectionWebTileCache.IsButtonVisible = True
        Me.txtDefaultConnectionWebTileCache.IsCheckForDistinctValues = True
        Me.txtDefaultConnectionWebTileCache.IsCheckForListItems = False
        Me.txtDefaultConnectionWebTileCache.IsDisableEvents = False
        Me.txtDefaultConnectionWebTileCache.IsEinheitVisible = False
        Me.txtDefaultConnectionWebTileCache.IsLabelBold = False
        Me.txtDefaultConnectionWebTileCache.IsLabelVisible = True
        Me.txtDefaultConnectionWebTileCache.IsMultiLine = False
        Me.txtDefaultConnectionWebTileCache.IsReadOnly = False
        Me.txtDefaultConnectionWebTileCache.IsShowActiveBackColor = False
        Me.txtDefaultConnectionWebTileCache.IsShowReadOnlyBackColor = True
        Me.txtDefaultConnectionWebTileCache.IsSorted = True
        Me.txtDefaultConnectionWebTileCache.IsUseAdjustWidthComboBox = True
        Me.txtDefaultConnectionWebTileCache.Label = "Connection-String (WebTileCache-DB)"
        Me.txtDefaultConnectionWebTileCache.LabelWidth = 230
        Me.txtDefaultConnectionWebTileCache.Location = New System.Drawing.Point(12, 109)
        Me.txtDefaultConnectionWebTileCache.MaxLength = 255
        Me.txtDefaultConnectionWebTileCache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultConnectionWebTileCache.Name = "txtDefaultConnectionWebTileCache"
        Me.txtDefaultConnectionWebTileCache.OLEDBConnection = Nothing
        Me.txtDefaultConnectionWebTileCache.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultConnectionWebTileCache.SelectOnFocus = True
        Me.txtDefaultConnectionWebTileCache.SelectSQL = ""
        Me.txtDefaultConnectionWebTileCache.Size = New System.Drawing.Size(860, 21)
        Me.txtDefaultConnectionWebTileCache.TabIndex = 13
        Me.txtDefaultConnectionWebTileCache.TagExt = Nothing
        Me.txtDefaultConnectionWebTileCache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionWebTileCache.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultConnectionWebTileCache.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionWebTileCache.TextBorderColor = Nothing
        Me.txtDefaultConnectionWebTileCache.TextColor = System.Drawing.Color.Black
        Me.txtDefaultConnectionWebTileCache.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultConnectionWebTileCache.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultConnectionWebTileCache.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDefaultConnectionWebTileCache.Value = ""
        Me.txtDefaultConnectionWebTileCache.ValueMember = ""
        '
        'txtDefaultConnectionReferenz
        '
        Me.txtDefaultConnectionReferenz.AllowedChars = ""
        Me.txtDefaultConnectionReferenz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultConnectionReferenz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultConnectionReferenz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultConnectionReferenz.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultConnectionReferenz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultConnectionReferenz.ButtonImageUser = Nothing
        Me.txtDefaultConnectionReferenz.ButtonTabStop = False
        Me.txtDefaultConnectionReferenz.ButtonToolTip = "Dateidialog öffnen"
        Me.txtDefaultConnectionReferenz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultConnectionReferenz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultConnectionReferenz.ContextMenuInt = Nothing
        Me.txtDefaultConnectionReferenz.DisplayMember = ""
        Me.txtDefaultConnectionReferenz.DisplayText = ""
        Me.txtDefaultConnectionReferenz.DropDownWidth = 80
        Me.txtDefaultConnectionReferenz.EingabeToolTip = ""
        Me.txtDefaultConnectionReferenz.Einheit = "Label1"
        Me.txtDefaultConnectionReferenz.EinheitWidth = 30
        Me.txtDefaultConnectionReferenz.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultConnectionReferenz.FileDialog_FilterIndex = 1
        Me.txtDefaultConnectionReferenz.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultConnectionReferenz.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultConnectionReferenz.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultConnectionReferenz.IsButtonEnabled = True
        Me.txtDefaultConnectionReferenz.IsButtonVisible = True
        Me.txtDefaultConnectionReferenz.IsCheckForDistinctValues = True
        Me.txtDefaultConnectionReferenz.IsCheckForListItems = False
        Me.txtDefaultConnectionReferenz.IsDisableEvents = False
        Me.txtDefaultConnectionReferenz.IsEinheitVisible = False
        Me.txtDefaultConnectionReferenz.IsLabelBold = False
        Me.txtDefaultConnectionReferenz.IsLabelVisible = True
        Me.txtDefaultConnectionReferenz.IsMultiLine = False
        Me.txtDefaultConnectionReferenz.IsReadOnly = False
        Me.txtDefaultConnectionReferenz.IsShowActiveBackColor = False
        Me.txtDefaultConnectionReferenz.IsShowReadOnlyBackColor = True
        Me.txtDefaultConnectionReferenz.IsSorted = True
        Me.txtDefaultConnectionReferenz.IsUseAdjustWidthComboBox = True
        Me.txtDefaultConnectionReferenz.Label = "Connection-String (Referenz-DB)"
        Me.txtDefaultConnectionReferenz.LabelWidth = 230
        Me.txtDefaultConnectionReferenz.Location = New System.Drawing.Point(12, 82)
        Me.txtDefaultConnectionReferenz.MaxLength = 255
        Me.txtDefaultConnectionReferenz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultConnectionReferenz.Name = "txtDefaultConnectionReferenz"
        Me.txtDefaultConnectionReferenz.OLEDBConnection = Nothing
        Me.txtDefaultConnectionReferenz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultConnectionReferenz.SelectOnFocus = True
        Me.txtDefaultConnectionReferenz.SelectSQL = ""
        Me.txtDefaultConnectionReferenz.Size = New System.Drawing.Size(860, 21)
        Me.txtDefaultConnectionReferenz.TabIndex = 12
        Me.txtDefaultConnectionReferenz.TagExt = Nothing
        Me.txtDefaultConnectionReferenz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionReferenz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultConnectionReferenz.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionReferenz.TextBorderColor = Nothing
        Me.txtDefaultConnectionReferenz.TextColor = System.Drawing.Color.Black
        Me.txtDefaultConnectionReferenz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultConnectionReferenz.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultConnectionReferenz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDefaultConnectionReferenz.Value = ""
        Me.txtDefaultConnectionReferenz.ValueMember = ""
        '
        'txtDefaultConnectionStringLicense
        '
        Me.txtDefaultConnectionStringLicense.AllowedChars = ""
        Me.txtDefaultConnectionStringLicense.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultConnectionStringLicense.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultConnectionStringLicense.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultConnectionStringLicense.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultConnectionStringLicense.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultConnectionStringLicense.ButtonImageUser = Nothing
        Me.txtDefaultConnectionStringLicense.ButtonTabStop = False
        Me.txtDefaultConnectionStringLicense.ButtonToolTip = "Dateidialog öffnen"
        Me.txtDefaultConnectionStringLicense.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultConnectionStringLicense.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultConnectionStringLicense.ContextMenuInt = Nothing
        Me.txtDefaultConnectionStringLicense.DisplayMember = ""
        Me.txtDefaultConnectionStringLicense.DisplayText = ""
        Me.txtDefaultConnectionStringLicense.DropDownWidth = 80
        Me.txtDefaultConnectionStringLicense.EingabeToolTip = ""
        Me.txtDefaultConnectionStringLicense.Einheit = "Label1"
        Me.txtDefaultConnectionStringLicense.EinheitWidth = 30
        Me.txtDefaultConnectionStringLicense.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultConnectionStringLicense.FileDialog_FilterIndex = 1
        Me.txtDefaultConnectionStringLicense.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultConnectionStringLicense.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultConnectionStringLicense.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultConnectionStringLicense.IsButtonEnabled = True
        Me.txtDefaultConnectionStringLicense.IsButtonVisible = True
        Me.txtDefaultConnectionStringLicense.IsCheckForDistinctValues = True
        Me.txtDefaultConnectionStringLicense.IsCheckForListItems = False
        Me.txtDefaultConnectionStringLicense.IsDisableEvents = False
        Me.txtDefaultConnectionStringLicense.IsEinheitVisible = False
        Me.txtDefaultConnectionStringLicense.IsLabelBold = False
        Me.txtDefaultConnectionStringLicense.IsLabelVisible = True
        Me.txtDefaultConnectionStringLicense.IsMultiLine = False
        Me.txtDefaultConnectionStringLicense.IsReadOnly = False
        Me.txtDefaultConnectionStringLicense.IsShowActiveBackColor = False
        Me.txtDefaultConnectionStringLicense.IsShowReadOnlyBackColor = True
        Me.txtDefaultConnectionStringLicense.IsSorted = True
        Me.txtDefaultConnectionStringLicense.IsUseAdjustWidthComboBox = True
        Me.txtDefaultConnectionStringLicense.Label = "Connection-String (Lizenz-DB)"
        Me.txtDefaultConnectionStringLicense.LabelWidth = 230
        Me.txtDefaultConnectionStringLicense.Location = New System.Drawing.Point(12, 55)
        Me.txtDefaultConnectionStringLicense.MaxLength = 255
        Me.txtDefaultConnectionStringLicense.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultConnectionStringLicense.Name = "txtDefaultConnectionStringLicense"
        Me.txtDefaultConnectionStringLicense.OLEDBConnection = Nothing
        Me.txtDefaultConnectionStringLicense.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultConnectionStringLicense.SelectOnFocus = True
        Me.txtDefaultConnectionStringLicense.SelectSQL = ""
        Me.txtDefaultConnectionStringLicense.Size = New System.Drawing.Size(860, 21)
        Me.txtDefaultConnectionStringLicense.TabIndex = 11
        Me.txtDefaultConnectionStringLicense.TagExt = Nothing
        Me.txtDefaultConnectionStringLicense.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionStringLicense.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultConnectionStringLicense.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionStringLicense.TextBorderColor = Nothing
        Me.txtDefaultConnectionStringLicense.TextColor = System.Drawing.Color.Black
        Me.txtDefaultConnectionStringLicense.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultConnectionStringLicense.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultConnectionStringLicense.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDefaultConnectionStringLicense.Value = ""
        Me.txtDefaultConnectionStringLicense.ValueMember = ""
        '
        'txtDefaultConnectionString
        '
        Me.txtDefaultConnectionString.AllowedChars = ""
        Me.txtDefaultConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultConnectionString.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDefaultConnectionString.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDefaultConnectionString.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDefaultConnectionString.ButtonImageUser = Nothing
        Me.txtDefaultConnectionString.ButtonTabStop = False
        Me.txtDefaultConnectionString.ButtonToolTip = ""
        Me.txtDefaultConnectionString.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDefaultConnectionString.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDefaultConnectionString.ContextMenuInt = Nothing
        Me.txtDefaultConnectionString.DisplayMember = ""
        Me.txtDefaultConnectionString.DisplayText = ""
        Me.txtDefaultConnectionString.DropDownWidth = 80
        Me.txtDefaultConnectionString.EingabeToolTip = ""
        Me.txtDefaultConnectionString.Einheit = "Label1"
        Me.txtDefaultConnectionString.EinheitWidth = 30
        Me.txtDefaultConnectionString.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDefaultConnectionString.FileDialog_FilterIndex = 1
        Me.txtDefaultConnectionString.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDefaultConnectionString.FileDialog_ShowNewFolderButton = True
        Me.txtDefaultConnectionString.ForeColor = System.Drawing.Color.Coral
        Me.txtDefaultConnectionString.IsButtonEnabled = True
        Me.txtDefaultConnectionString.IsButtonVisible = True
        Me.txtDefaultConnectionString.IsCheckForDistinctValues = True
        Me.txtDefaultConnectionString.IsCheckForListItems = False
        Me.txtDefaultConnectionString.IsDisableEvents = False
        Me.txtDefaultConnectionString.IsEinheitVisible = False
        Me.txtDefaultConnectionString.IsLabelBold = False
        Me.txtDefaultConnectionString.IsLabelVisible = True
        Me.txtDefaultConnectionString.IsMultiLine = False
        Me.txtDefaultConnectionString.IsReadOnly = False
        Me.txtDefaultConnectionString.IsShowActiveBackColor = False
        Me.txtDefaultConnectionString.IsShowReadOnlyBackColor = True
        Me.txtDefaultConnectionString.IsSorted = True
        Me.txtDefaultConnectionString.IsUseAdjustWidthComboBox = True
        Me.txtDefaultConnectionString.Label = "Connection-String (Datenbank)"
        Me.txtDefaultConnectionString.LabelWidth = 230
        Me.txtDefaultConnectionString.Location = New System.Drawing.Point(12, 28)
        Me.txtDefaultConnectionString.MaxLength = 255
        Me.txtDefaultConnectionString.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDefaultConnectionString.Name = "txtDefaultConnectionString"
        Me.txtDefaultConnectionString.OLEDBConnection = Nothing
        Me.txtDefaultConnectionString.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultConnectionString.SelectOnFocus = True
        Me.txtDefaultConnectionString.SelectSQL = ""
        Me.txtDefaultConnectionString.Size = New System.Drawing.Size(860, 21)
        Me.txtDefaultConnectionString.TabIndex = 2
        Me.txtDefaultConnectionString.TagExt = Nothing
        Me.txtDefaultConnectionString.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionString.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultConnectionString.TextBackColor = System.Drawing.Color.White
        Me.txtDefaultConnectionString.TextBorderColor = Nothing
        Me.txtDefaultConnectionString.TextColor = System.Drawing.Color.Black
        Me.txtDefaultConnectionString.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDefaultConnectionString.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDefaultConnectionString.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDefaultConnectionString.Value = ""
        Me.txtDefaultConnectionString.ValueMember = ""
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(884, 31)
        Me.Header.TabIndex = 17
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ini-Datei bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'panProxy
        '
        Me.panProxy.Controls.Add(Me.Header_Proxy)
        Me.panProxy.Controls.Add(Me.txtProxyPort)
        Me.panProxy.Controls.Add(Me.cboProxyModus)
        Me.panProxy.Controls.Add(Me.txtProxyAdresse)
        Me.panProxy.Dock = System.Windows.Forms.DockStyle.Top
        Me.panProxy.Location = New System.Drawing.Point(0, 474)
        Me.panProxy.Name = "panProxy"
        Me.panProxy.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.panProxy.Size = New System.Drawing.Size(884, 115)
        Me.panProxy.TabIndex = 19
        '
        'Header_Proxy
        '
        Me.Header_Proxy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header_Proxy.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Proxy.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Proxy.Location = New System.Drawing.Point(0, 0)
        Me.Header_Proxy.Name = "Header_Proxy"
        Me.Header_Proxy.Size = New System.Drawing.Size(884, 22)
        Me.Header_Proxy.TabIndex = 18
        Me.Header_Proxy.Values.Description = ""
        Me.Header_Proxy.Values.Heading = "Proxy"
        Me.Header_Proxy.Values.Image = Nothing
        '
        'txtProxyPort
        '
        Me.txtProxyPort.AllowedChars = "0123456789"
        Me.txtProxyPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProxyPort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProxyPort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProxyPort.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProxyPort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtProxyPort.ButtonImageUser = Nothing
        Me.txtProxyPort.ButtonTabStop = False
        Me.txtProxyPort.ButtonToolTip = ""
        Me.txtProxyPort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtProxyPort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtProxyPort.ContextMenuInt = Nothing
        Me.txtProxyPort.DisplayMember = ""
        Me.txtProxyPort.DisplayText = ""
        Me.txtProxyPort.DropDownWidth = 80
        Me.txtProxyPort.EingabeToolTip = ""
        Me.txtProxyPort.Einheit = "Label1"
        Me.txtProxyPort.EinheitWidth = 30
        Me.txtProxyPort.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtProxyPort.FileDialog_FilterIndex = 1
        Me.txtProxyPort.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtProxyPort.FileDialog_ShowNewFolderButton = True
        Me.txtProxyPort.ForeColor = System.Drawing.Color.Coral
        Me.txtProxyPort.IsButtonEnabled = True
        Me.txtProxyPort.IsButtonVisible = False
        Me.txtProxyPort.IsCheckForDistinctValues = True
        Me.txtProxyPort.IsCheckForListItems = False
        Me.txtProxyPort.IsDisableEvents = False
        Me.txtProxyPort.IsEinheitVisible = False
        Me.txtProxyPort.IsLabelBold = False
        Me.txtProxyPort.IsLabelVisible = True
        Me.txtProxyPort.IsMultiLine = False
        Me.txtProxyPort.IsReadOnly = False
        Me.txtProxyPort.IsShowActiveBackColor = False
        Me.txtProxyPort.IsShowReadOnlyBackColor = True
        Me.txtProxyPort.IsSorted = True
        Me.txtProxyPort.IsUseAdjustWidthComboBox = True
        Me.txtProxyPort.Label = "Proxy-Port"
        Me.txtProxyPort.LabelWidth = 230
        Me.txtProxyPort.Location = New System.Drawing.Point(12, 82)
        Me.txtProxyPort.MaxLength = 10
        Me.txtProxyPort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.OLEDBConnection = Nothing
        Me.txtProxyPort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProxyPort.SelectOnFocus = True
        Me.txtProxyPort.SelectSQL = ""
        Me.txtProxyPort.Size = New System.Drawing.Size(860, 21)
        Me.txtProxyPort.TabIndex = 19
        Me.txtProxyPort.TagExt = Nothing
        Me.txtProxyPort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProxyPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProxyPort.TextBackColor = System.Drawing.Color.White
        Me.txtProxyPort.TextBorderColor = Nothing
        Me.txtProxyPort.TextColor = System.Drawing.Color.Black
        Me.txtProxyPort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtProxyPort.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtProxyPort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtProxyPort.Value = ""
        Me.txtProxyPort.ValueMember = ""
        '
        'cboProxyModus
        '
        Me.cboProxyModus.AllowedChars = ""
        Me.cboProxyModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboProxyModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboProxyModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboProxyModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboProxyModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboProxyModus.ButtonImageUser = Nothing
        Me.cboProxyModus.ButtonTabStop = False
        Me.cboProxyModus.ButtonToolTip = "Dateidialog öffnen"
        Me.cboProxyModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboProxyModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboProxyModus.ContextMenuInt = Nothing
        Me.cboProxyModus.DisplayMember = ""
        Me.cboProxyModus.DisplayText = ""
        Me.cboProxyModus.DropDownWidth = 80
        Me.cboProxyModus.EingabeToolTip = ""
        Me.cboProxyModus.Einheit = "Label1"
        Me.cboProxyModus.EinheitWidth = 30
        Me.cboProxyModus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboProxyModus.FileDialog_FilterIndex = 1
        Me.cboProxyModus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboProxyModus.FileDialog_ShowNewFolderButton = True
        Me.cboProxyModus.ForeColor = System.Drawing.Color.Coral
        Me.cboProxyModus.IsButtonEnabled = True
        Me.cboProxyModus.IsButtonVisible = False
        Me.cboProxyModus.IsCheckForDistinctValues = True
        Me.cboProxyModus.IsCheckForListItems = False
        Me.cboProxyModus.IsDisableEvents = False
        Me.cboProxyModus.IsEinheitVisible = False
        Me.cboProxyModus.IsLabelBold = False
        Me.cboProxyModus.IsLabelVisible = True
        Me.cboProxyModus.IsMultiLine = False
        Me.cboProxyModus.IsReadOnly = False
        Me.cboProxyModus.IsShowActiveBackColor = False
        Me.cboProxyModus.IsShowReadOnlyBackColor = True
        Me.cboProxyModus.IsSorted = True
        Me.cboProxyModus.IsUseAdjustWidthComboBox = True
        Me.cboProxyModus.Label = "Proxy-Modus"
        Me.cboProxyModus.LabelWidth = 230
        Me.cboProxyModus.Location = New System.Drawing.Point(12, 28)
        Me.cboProxyModus.MaxLength = 0
        Me.cboProxyModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboProxyModus.Name = "cboProxyModus"
        Me.cboProxyModus.OLEDBConnection = Nothing
        Me.cboProxyModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboProxyModus.SelectOnFocus = True
        Me.cboProxyModus.SelectSQL = ""
        Me.cboProxyModus.Size = New System.Drawing.Size(860, 21)
        Me.cboProxyModus.TabIndex = 15
        Me.cboProxyModus.TagExt = Nothing
        Me.cboProxyModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboProxyModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboProxyModus.TextBackColor = System.Drawing.Color.White
        Me.cboProxyModus.TextBorderColor = Nothing
        Me.cboProxyModus.TextColor = System.Drawing.Color.Black
        Me.cboProxyModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboProxyModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboProxyModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboProxyModus.Value = ""
        Me.cboProxyModus.ValueMember = ""
        '
        'txtProxyAdresse
        '
        Me.txtProxyAdresse.AllowedChars = ""
        Me.txtProxyAdresse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProxyAdresse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProxyAdresse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProxyAdresse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProxyAdresse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtProxyAdresse.ButtonImageUser = Nothing
        Me.txtProxyAdresse.ButtonTabStop = False
        Me.txtProxyAdresse.ButtonToolTip = ""
        Me.txtProxyAdresse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtProxyAdresse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtProxyAdresse.ContextMenuInt = Nothing
        Me.txtProxyAdresse.DisplayMember = ""
        Me.txtProxyAdresse.DisplayText = ""
        Me.txtProxyAdresse.DropDownWidth = 80
        Me.txtProxyAdresse.EingabeToolTip = ""
        Me.txtProxyAdresse.Einheit = "Label1"
        Me.txtProxyAdresse.EinheitWidth = 30
        Me.txtProxyAdresse.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtProxyAdresse.FileDialog_FilterIndex = 1
        Me.txtProxyAdresse.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtProxyAdresse.FileDialog_ShowNewFolderButton = True
        Me.txtProxyAdresse.ForeColor = System.Drawing.Color.Coral
        Me.txtProxyAdresse.IsButtonEnabled = True
        Me.txtProxyAdresse.IsButtonVisible = False
        Me.txtProxyAdresse.IsCheckForDistinctValues = True
        Me.txtProxyAdresse.IsCheckForListItems = False
        Me.txtProxyAdresse.IsDisableEvents = False
        Me.txtProxyAdresse.IsEinheitVisible = False
        Me.txtProxyAdresse.IsLabelBold = False
        Me.txtProxyAdresse.IsLabelVisible = True
        Me.txtProxyAdresse.IsMultiLine = False
        Me.txtProxyAdresse.IsReadOnly = False
        Me.txtProxyAdresse.IsShowActiveBackColor = False
        Me.txtProxyAdresse.IsShowReadOnlyBackColor = True
        Me.txtProxyAdresse.IsSorted = True
        Me.txtProxyAdresse.IsUseAdjustWidthComboBox = True
        Me.txtProxyAdresse.Label = "Proxy-Adresse"
        Me.txtProxyAdresse.LabelWidth = 230
        Me.txtProxyAdresse.Location = New System.Drawing.Point(12, 55)
        Me.txtProxyAdresse.MaxLength = 0
        Me.txtProxyAdresse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProxyAdresse.Name = "txtProxyAdresse"
        Me.txtProxyAdresse.OLEDBConnection = Nothing
        Me.txtProxyAdresse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProxyAdresse.SelectOnFocus = True
        Me.txtProxyAdresse.SelectSQL = ""
        Me.txtProxyAdresse.Size = New System.Drawing.Size(860, 21)
        Me.txtProxyAdresse.TabIndex = 2
        Me.txtProxyAdresse.TagExt = Nothing
        Me.txtProxyAdresse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProxyAdresse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProxyAdresse.TextBackColor = System.Drawing.Color.White
        Me.txtProxyAdresse.TextBorderColor = Nothing
        Me.txtProxyAdresse.TextColor = System.Drawing.Color.Black
        Me.txtProxyAdresse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtProxyAdresse.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtProxyAdresse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtProxyAdresse.Value = ""
        Me.txtProxyAdresse.ValueMember = ""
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 823)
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
        Me.FormFooter.Size = New System.Drawing.Size(884, 38)
        Me.FormFooter.TabIndex = 10
        '
        'panAdmin
        '
        Me.panAdmin.Controls.Add(Me.Header_Admin)
        Me.panAdmin.Controls.Add(Me.txtAdminWebFileTileCache)
        Me.panAdmin.Controls.Add(Me.txtAdminPicturePath)
        Me.panAdmin.Controls.Add(Me.txtAdminConnectionWebTileCache)
        Me.panAdmin.Controls.Add(Me.txtAdminConnectionReferenz)
        Me.panAdmin.Dock = System.Windows.Forms.DockStyle.Top
        Me.panAdmin.Location = New System.Drawing.Point(0, 253)
        Me.panAdmin.Name = "panAdmin"
        Me.panAdmin.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.panAdmin.Size = New System.Drawing.Size(884, 144)
        Me.panAdmin.TabIndex = 20
        '
        'Header_Admin
        '
        Me.Header_Admin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header_Admin.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_Admin.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Admin.Location = New System.Drawing.Point(0, 0)
        Me.Header_Admin.Name = "Header_Admin"
        Me.Header_Admin.Size = New System.Drawing.Size(884, 22)
        Me.Header_Admin.TabIndex = 18
        Me.Header_Admin.Values.Description = ""
        Me.Header_Admin.Values.Heading = "Admin"
        Me.Header_Admin.Values.Image = Nothing
        '
        'txtAdminWebFileTileCache
        '
        Me.txtAdminWebFileTileCache.AllowedChars = ""
        Me.txtAdminWebFileTileCache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdminWebFileTileCache.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdminWebFileTileCache.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdminWebFileTileCache.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdminWebFileTileCache.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdminWebFileTileCache.ButtonImageUser = Nothing
        Me.txtAdminWebFileTileCache.ButtonTabStop = False
        Me.txtAdminWebFileTileCache.ButtonToolTip = "Dateidialog öffnen"
        Me.txtAdminWebFileTileCache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdminWebFileTileCache.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAdminWebFileTileCache.ContextMenuInt = Nothing
        Me.txtAdminWebFileTileCache.DisplayMember = ""
        Me.txtAdminWebFileTileCache.DisplayText = ""
        Me.txtAdminWebFileTileCache.DropDownWidth = 80
        Me.txtAdminWebFileTileCache.EingabeToolTip = ""
        Me.txtAdminWebFileTileCache.Einheit = "Label1"
        Me.txtAdminWebFileTileCache.EinheitWidth = 30
        Me.txtAdminWebFileTileCache.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAdminWebFileTileCache.FileDialog_FilterIndex = 1
        Me.txtAdminWebFileTileCache.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdminWebFileTileCache.FileDialog_ShowNewFolderButton = True
        Me.txtAdminWebFileTileCache.ForeColor = System.Drawing.Color.Coral
        Me.txtAdminWebFileTileCache.IsButtonEnabled = True
        Me.txtAdminWebFileTileCache.IsButtonVisible = True
        Me.txtAdminWebFileTileCache.IsCheckForDistinctValues = True
        Me.txtAdminWebFileTileCache.IsCheckForListItems = False
        Me.txtAdminWebFileTileCache.IsDisableEvents = False
        Me.txtAdminWebFileTileCache.IsEinheitVisible = False
        Me.txtAdminWebFileTileCache.IsLabelBold = False
        Me.txtAdminWebFileTileCache.IsLabelVisible = True
        Me.txtAdminWebFileTileCache.IsMultiLine = False
        Me.txtAdminWebFileTileCache.IsReadOnly = False
        Me.txtAdminWebFileTileCache.IsShowActiveBackColor = False
        Me.txtAdminWebFileTileCache.IsShowReadOnlyBackColor = True
        Me.txtAdminWebFileTileCache.IsSorted = True
        Me.txtAdminWebFileTileCache.IsUseAdjustWidthComboBox = True
        Me.txtAdminWebFileTileCache.Label = "Verzeichnis für WebTileFileCache"
        Me.txtAdminWebFileTileCache.LabelWidth = 230
        Me.txtAdminWebFileTileCache.Location = New System.Drawing.Point(12, 82)
        Me.txtAdminWebFileTileCache.MaxLength = 255
        Me.txtAdminWebFileTileCache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdminWebFileTileCache.Name = "txtAdminWebFileTileCache"
        Me.txtAdminWebFileTileCache.OLEDBConnection = Nothing
        Me.txtAdminWebFileTileCache.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdminWebFileTileCache.SelectOnFocus = True
        Me.txtAdminWebFileTileCache.SelectSQL = ""
        Me.txtAdminWebFileTileCache.Size = New System.Drawing.Size(860, 21)
        Me.txtAdminWebFileTileCache.TabIndex = 22
        Me.txtAdminWebFileTileCache.TagExt = Nothing
        Me.txtAdminWebFileTileCache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdminWebFileTileCache.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdminWebFileTileCache.TextBackColor = System.Drawing.Color.White
        Me.txtAdminWebFileTileCache.TextBorderColor = Nothing
        Me.txtAdminWebFileTileCache.TextColor = System.Drawing.Color.Black
        Me.txtAdminWebFileTileCache.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdminWebFileTileCache.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdminWebFileTileCache.Type = NORNERIO.Standard.Controls.Eingabe.eType.FolderSelect
        Me.txtAdminWebFileTileCache.Value = ""
        Me.txtAdminWebFileTileCache.ValueMember = ""
        '
        'txtAdminPicturePath
        '
        Me.txtAdminPicturePath.AllowedChars = ""
        Me.txtAdminPicturePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdminPicturePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdminPicturePath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdminPicturePath.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdminPicturePath.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdminPicturePath.ButtonImageUser = Nothing
        Me.txtAdminPicturePath.ButtonTabStop = False
        Me.txtAdminPicturePath.ButtonToolTip = "Dateidialog öffnen"
        Me.txtAdminPicturePath.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdminPicturePath.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAdminPicturePath.ContextMenuInt = Nothing
        Me.txtAdminPicturePath.DisplayMember = ""
        Me.txtAdminPicturePath.DisplayText = ""
        Me.txtAdminPicturePath.DropDownWidth = 80
        Me.txtAdminPicturePath.EingabeToolTip = ""
        Me.txtAdminPicturePath.Einheit = "Label1"
        Me.txtAdminPicturePath.EinheitWidth = 30
        Me.txtAdminPicturePath.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAdminPicturePath.FileDialog_FilterIndex = 1
        Me.txtAdminPicturePath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdminPicturePath.FileDialog_ShowNewFolderButton = True
        Me.txtAdminPicturePath.ForeColor = System.Drawing.Color.Coral
        Me.txtAdminPicturePath.IsButtonEnabled = True
        Me.txtAdminPicturePath.IsButtonVisible = True
        Me.txtAdminPicturePath.IsCheckForDistinctValues = True
        Me.txtAdminPicturePath.IsCheckForListItems = False
        Me.txtAdminPicturePath.IsDisableEvents = False
        Me.txtAdminPicturePath.IsEinheitVisible = False
        Me.txtAdminPicturePath.IsLabelBold = False
        Me.txtAdminPicturePath.IsLabelVisible = True
        Me.txtAdminPicturePath.IsMultiLine = False
        Me.txtAdminPicturePath.IsReadOnly = False
        Me.txtAdminPicturePath.IsShowActiveBackColor = False
        Me.txtAdminPicturePath.IsShowReadOnlyBackColor = True
        Me.txtAdminPicturePath.IsSorted = True
        Me.txtAdminPicturePath.IsUseAdjustWidthComboBox = True
        Me.txtAdminPicturePath.Label = "Verzeichnis für Bilder && Dokumente"
        Me.txtAdminPicturePath.LabelWidth = 230
        Me.txtAdminPicturePath.Location = New System.Drawing.Point(12, 109)
        Me.txtAdminPicturePath.MaxLength = 255
        Me.txtAdminPicturePath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdminPicturePath.Name = "txtAdminPicturePath"
        Me.txtAdminPicturePath.OLEDBConnection = Nothing
        Me.txtAdminPicturePath.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdminPicturePath.SelectOnFocus = True
        Me.txtAdminPicturePath.SelectSQL = ""
        Me.txtAdminPicturePath.Size = New System.Drawing.Size(860, 21)
        Me.txtAdminPicturePath.TabIndex = 21
        Me.txtAdminPicturePath.TagExt = Nothing
        Me.txtAdminPicturePath.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdminPicturePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdminPicturePath.TextBackColor = System.Drawing.Color.White
        Me.txtAdminPicturePath.TextBorderColor = Nothing
        Me.txtAdminPicturePath.TextColor = System.Drawing.Color.Black
        Me.txtAdminPicturePath.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdminPicturePath.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdminPicturePath.Type = NORNERIO.Standard.Controls.Eingabe.eType.FolderSelect
        Me.txtAdminPicturePath.Value = ""
        Me.txtAdminPicturePath.ValueMember = ""
        '
        'txtAdminConnectionWebTileCache
        '
        Me.txtAdminConnectionWebTileCache.AllowedChars = ""
        Me.txtAdminConnectionWebTileCache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdminConnectionWebTileCache.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdminConnectionWebTileCache.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdminConnectionWebTileCache.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdminConnectionWebTileCache.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdminConnectionWebTileCache.ButtonImageUser = Nothing
        Me.txtAdminConnectionWebTileCache.ButtonTabStop = False
        Me.txtAdminConnectionWebTileCache.ButtonToolTip = "Dateidialog öffnen"
        Me.txtAdminConnectionWebTileCache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdminConnectionWebTileCache.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAdminConnectionWebTileCache.ContextMenuInt = Nothing
        Me.txtAdminConnectionWebTileCache.DisplayMember = ""
        Me.txtAdminConnectionWebTileCache.DisplayText = ""
        Me.txtAdminConnectionWebTileCache.DropDownWidth = 80
        Me.txtAdminConnectionWebTileCache.EingabeToolTip = ""
        Me.txtAdminConnectionWebTileCache.Einheit = "Label1"
        Me.txtAdminConnectionWebTileCache.EinheitWidth = 30
        Me.txtAdminConnectionWebTileCache.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAdminConnectionWebTileCache.FileDialog_FilterIndex = 1
        Me.txtAdminConnectionWebTileCache.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdminConnectionWebTileCache.FileDialog_ShowNewFolderButton = True
        Me.txtAdminConnectionWebTileCache.ForeColor = System.Drawing.Color.Coral
        Me.txtAdminConnectionWebTileCache.IsButtonEnabled = True
        Me.txtAdminConnectionWebTileCache.IsButtonVisible = True
        Me.txtAdminConnectionWebTileCache.IsCheckForDistinctValues = True
        Me.txtAdminConnectionWebTileCache.IsCheckForListItems = False
        Me.txtAdminConnectionWebTileCache.IsDisableEvents = False
        Me.txtAdminConnectionWebTileCache.IsEinheitVisible = False
        Me.txtAdminConnectionWebTileCache.IsLabelBold = False
        Me.txtAdminConnectionWebTileCache.IsLabelVisible = True
        Me.txtAdminConnectionWebTileCache.IsMultiLine = False
        Me.txtAdminConnectionWebTileCache.IsReadOnly = False
        Me.txtAdminConnectionWebTileCache.IsShowActiveBackColor = False
        Me.txtAdminConnectionWebTileCache.IsShowReadOnlyBackColor = True
        Me.txtAdminConnectionWebTileCache.IsSorted = True
        Me.txtAdminConnectionWebTileCache.IsUseAdjustWidthComboBox = True
        Me.txtAdminConnectionWebTileCache.Label = "Connection-String (WebTileCache-DB)"
        Me.txtAdminConnectionWebTileCache.LabelWidth = 230
        Me.txtAdminConnectionWebTileCache.Location = New System.Drawing.Point(12, 55)
        Me.txtAdminConnectionWebTileCache.MaxLength = 255
        Me.txtAdminConnectionWebTileCache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdminConnectionWebTileCache.Name = "txtAdminConnectionWebTileCache"
        Me.txtAdminConnectionWebTileCache.OLEDBConnection = Nothing
        Me.txtAdminConnectionWebTileCache.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdminConnectionWebTileCache.SelectOnFocus = True
        Me.txtAdminConnectionWebTileCache.SelectSQL = ""
        Me.txtAdminConnectionWebTileCache.Size = New System.Drawing.Size(860, 21)
        Me.txtAdminConnectionWebTileCache.TabIndex = 20
        Me.txtAdminConnectionWebTileCache.TagExt = Nothing
        Me.txtAdminConnectionWebTileCache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdminConnectionWebTileCache.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdminConnectionWebTileCache.TextBackColor = System.Drawing.Color.White
        Me.txtAdminConnectionWebTileCache.TextBorderColor = Nothing
        Me.txtAdminConnectionWebTileCache.TextColor = System.Drawing.Color.Black
        Me.txtAdminConnectionWebTileCache.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdminConnectionWebTileCache.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdminConnectionWebTileCache.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdminConnectionWebTileCache.Value = ""
        Me.txtAdminConnectionWebTileCache.ValueMember = ""
        '
        'txtAdminConnectionReferenz
        '
        Me.txtAdminConnectionReferenz.AllowedChars = ""
        Me.txtAdminConnectionReferenz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdminConnectionReferenz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdminConnectionReferenz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdminConnectionReferenz.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdminConnectionReferenz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdminConnectionReferenz.ButtonImageUser = Nothing
        Me.txtAdminConnectionReferenz.ButtonTabStop = False
        Me.txtAdminConnectionReferenz.ButtonToolTip = "Dateidialog öffnen"
        Me.txtAdminConnectionReferenz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdminConnectionReferenz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAdminConnectionReferenz.ContextMenuInt = Nothing
        Me.txtAdminConnectionReferenz.DisplayMember = ""
        Me.txtAdminConnectionReferenz.DisplayText = ""
        Me.txtAdminConnectionReferenz.DropDownWidth = 80
        Me.txtAdminConnectionReferenz.EingabeToolTip = ""
        Me.txtAdminConnectionReferenz.Einheit = "Label1"
        Me.txtAdminConnectionReferenz.EinheitWidth = 30
        Me.txtAdminConnectionReferenz.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAdminConnectionReferenz.FileDialog_FilterIndex = 1
        Me.txtAdminConnectionReferenz.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdminConnectionReferenz.FileDialog_ShowNewFolderButton = True
        Me.txtAdminConnectionReferenz.ForeColor = System.Drawing.Color.Coral
        Me.txtAdminConnectionReferenz.IsButtonEnabled = True
        Me.txtAdminConnectionReferenz.IsButtonVisible = True
        Me.txtAdminConnectionReferenz.IsCheckForDistinctValues = True
        Me.txtAdminConnectionReferenz.IsCheckForListItems = False
        Me.txtAdminConnectionReferenz.IsDisableEvents = False
        Me.txtAdminConnectionReferenz.IsEinheitVisible = False
        Me.txtAdminConnectionReferenz.IsLabelBold = False
        Me.txtAdminConnectionReferenz.IsLabelVisible = True
        Me.txtAdminConnectionReferenz.IsMultiLine = False
        Me.txtAdminConnectionReferenz.IsReadOnly = False
        Me.txtAdminConnectionReferenz.IsShowActiveBackColor = False
        Me.txtAdminConnectionReferenz.IsShowReadOnlyBackColor = True
        Me.txtAdminConnectionReferenz.IsSorted = True
        Me.txtAdminConnectionReferenz.IsUseAdjustWidthComboBox = True
        Me.txtAdminConnectionReferenz.Label = "Connection-String (Referenz-DB)"
        Me.txtAdminConnectionReferenz.LabelWidth = 230
        Me.txtAdminConnectionReferenz.Location = New System.Drawing.Point(12, 28)
        Me.txtAdminConnectionReferenz.MaxLength = 255
        Me.txtAdminConnectionReferenz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdminConnectionReferenz.Name = "txtAdminConnectionReferenz"
        Me.txtAdminConnectionReferenz.OLEDBConnection = Nothing
        Me.txtAdminConnectionReferenz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdminConnectionReferenz.SelectOnFocus = True
        Me.txtAdminConnectionReferenz.SelectSQL = ""
        Me.txtAdminConnectionReferenz.Size = New System.Drawing.Size(860, 21)
        Me.txtAdminConnectionReferenz.TabIndex = 19
        Me.txtAdminConnectionReferenz.TagExt = Nothing
        Me.txtAdminConnectionReferenz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdminConnectionReferenz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdminConnectionReferenz.TextBackColor = System.Drawing.Color.White
        Me.txtAdminConnectionReferenz.TextBorderColor = Nothing
        Me.txtAdminConnectionReferenz.TextColor = System.Drawing.Color.Black
        Me.txtAdminConnectionReferenz.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdminConnectionReferenz.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdminConnectionReferenz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdminConnectionReferenz.Value = ""
        Me.txtAdminConnectionReferenz.ValueMember = ""
        '
        'panDataBases
        '
        Me.panDataBases.Controls.Add(Me.lstDataBase)
        Me.panDataBases.Controls.Add(Me.Header_DataBases)
        Me.panDataBases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDataBases.Location = New System.Drawing.Point(0, 589)
        Me.panDataBases.Name = "panDataBases"
        Me.panDataBases.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.panDataBases.Size = New System.Drawing.Size(884, 234)
        Me.panDataBases.TabIndex = 21
        '
        'lstDataBase
        '
        Me.lstDataBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDataBase.HorizontalScrollbar = True
        Me.lstDataBase.Location = New System.Drawing.Point(0, 22)
        Me.lstDataBase.Name = "lstDataBase"
        Me.lstDataBase.PaletteMode = CType(8, ComponentFactory.Krypton.Toolkit.PaletteMode)
        Me.lstDataBase.Size = New System.Drawing.Size(884, 212)
        Me.lstDataBase.Sorted = True
        Me.lstDataBase.TabIndex = 19
        '
        'Header_DataBases
        '
        Me.Header_DataBases.AllowButtonSpecToolTips = True
        Me.Header_DataBases.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header_DataBases.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddDataBase, Me.cmdRemoveDataBase})
        Me.Header_DataBases.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_DataBases.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_DataBases.Location = New System.Drawing.Point(0, 0)
        Me.Header_DataBases.Name = "Header_DataBases"
        Me.Header_DataBases.Size = New System.Drawing.Size(884, 22)
        Me.Header_DataBases.TabIndex = 18
        Me.Header_DataBases.Values.Description = ""
        Me.Header_DataBases.Values.Heading = "Datenbankverbindungen"
        Me.Header_DataBases.Values.Image = Nothing
        '
        'cmdAddDataBase
        '
        Me.cmdAddDataBase.ToolTipTitle = "Datenbank hinzufügen"
        Me.cmdAddDataBase.UniqueName = "d8ece6d8c3b645809a885cc5f0385b8f"
        '
        'cmdRemoveDataBase
        '
        Me.cmdRemoveDataBase.ToolTipTitle = "ausgewählte Datenbanken entfernen"
        Me.cmdRemoveDataBase.UniqueName = "04dd6c1ced4b4c8d8a5a10f56ec9798e"
        '
        'tlpAdmin
        '
        Me.tlpAdmin.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpAdmin.ColumnCount = 4
        Me.tlpAdmin.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAdmin.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAdmin.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAdmin.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAdmin.Controls.Add(Me.chkNoLastDataBaseList, 2, 1)
        Me.tlpAdmin.Controls.Add(Me.chkNoBrowserConnection, 1, 1)
        Me.tlpAdmin.Controls.Add(Me.chkNoShowUserList, 0, 1)
        Me.tlpAdmin.Controls.Add(Me.chkNoDataBaseConnectionDialog, 2, 0)
        Me.tlpAdmin.Controls.Add(Me.chkNoShowServerName, 3, 0)
        Me.tlpAdmin.Controls.Add(Me.chkNoAutoCheckUpdate, 0, 0)
        Me.tlpAdmin.Controls.Add(Me.chkNoSplashScreen, 1, 0)
        Me.tlpAdmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAdmin.Location = New System.Drawing.Point(0, 22)
        Me.tlpAdmin.Name = "tlpAdmin"
        Me.tlpAdmin.Padding = New System.Windows.Forms.Padding(16, 5, 5, 5)
        Me.tlpAdmin.RowCount = 2
        Me.tlpAdmin.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAdmin.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAdmin.Size = New System.Drawing.Size(884, 55)
        Me.tlpAdmin.TabIndex = 23
        '
        'chkNoLastDataBaseList
        '
        Me.chkNoLastDataBaseList.Location = New System.Drawing.Point(449, 28)
        Me.chkNoLastDataBaseList.Name = "chkNoLastDataBaseList"
        Me.chkNoLastDataBaseList.Size = New System.Drawing.Size(130, 19)
        Me.chkNoLastDataBaseList.TabIndex = 26
        Me.chkNoLastDataBaseList.Values.Text = "NoLastDataBaseList"
        '
        'chkNoBrowserConnection
        '
        Me.chkNoBrowserConnection.Location = New System.Drawing.Point(234, 28)
        Me.chkNoBrowserConnection.Name = "chkNoBrowserConnection"
        Me.chkNoBrowserConnection.Size = New System.Drawing.Size(146, 19)
        Me.chkNoBrowserConnection.TabIndex = 25
        Me.chkNoBrowserConnection.Values.Text = "NoBrowserConnection"
        '
        'chkNoShowUserList
        '
        Me.chkNoShowUserList.Location = New System.Drawing.Point(19, 28)
        Me.chkNoShowUserList.Name = "chkNoShowUserList"
        Me.chkNoShowUserList.Size = New System.Drawing.Size(112, 19)
        Me.chkNoShowUserList.TabIndex = 23
        Me.chkNoShowUserList.Values.Text = "NoShowUserList"
        '
        'chkNoDataBaseConnectionDialog
        '
        Me.chkNoDataBaseConnectionDialog.Location = New System.Drawing.Point(449, 8)
        Me.chkNoDataBaseConnectionDialog.Name = "chkNoDataBaseConnectionDialog"
        Me.chkNoDataBaseConnectionDialog.Size = New System.Drawing.Size(188, 14)
        Me.chkNoDataBaseConnectionDialog.TabIndex = 22
        Me.chkNoDataBaseConnectionDialog.Values.Text = "NoDataBaseConnectionDialog"
        '
        'chkNoShowServerName
        '
        Me.chkNoShowServerName.Location = New System.Drawing.Point(664, 8)
        Me.chkNoShowServerName.Name = "chkNoShowServerName"
        Me.chkNoShowServerName.Size = New System.Drawing.Size(136, 14)
        Me.chkNoShowServerName.TabIndex = 21
        Me.chkNoShowServerName.Values.Text = "NoShowServerName"
        '
        'chkNoAutoCheckUpdate
        '
        Me.chkNoAutoCheckUpdate.Location = New System.Drawing.Point(19, 8)
        Me.chkNoAutoCheckUpdate.Name = "chkNoAutoCheckUpdate"
        Me.chkNoAutoCheckUpdate.Size = New System.Drawing.Size(139, 14)
        Me.chkNoAutoCheckUpdate.TabIndex = 20
        Me.chkNoAutoCheckUpdate.Values.Text = "NoAutoCheckUpdate"
        '
        'chkNoSplashScreen
        '
        Me.chkNoSplashScreen.Location = New System.Drawing.Point(234, 8)
        Me.chkNoSplashScreen.Name = "chkNoSplashScreen"
        Me.chkNoSplashScreen.Size = New System.Drawing.Size(112, 14)
        Me.chkNoSplashScreen.TabIndex = 24
        Me.chkNoSplashScreen.Values.Text = "NoSplashScreen"
        '
        'HeaderAdminRights
        '
        Me.HeaderAdminRights.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.HeaderAdminRights.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAdminRights.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAdminRights.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAdminRights.Name = "HeaderAdminRights"
        Me.HeaderAdminRights.Size = New System.Drawing.Size(884, 22)
        Me.HeaderAdminRights.TabIndex = 24
        Me.HeaderAdminRights.Values.Description = ""
        Me.HeaderAdminRights.Values.Heading = "Admin-Settings"
        Me.HeaderAdminRights.Values.Image = Nothing
        '
        'panAdminSettings
        '
        Me.panAdminSettings.Controls.Add(Me.tlpAdmin)
        Me.panAdminSettings.Controls.Add(Me.HeaderAdminRights)
        Me.panAdminSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.panAdminSettings.Location = New System.Drawing.Point(0, 397)
        Me.panAdminSettings.Name = "panAdminSettings"
        Me.panAdminSettings.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.panAdminSettings.Size = New System.Drawing.Size(884, 77)
        Me.panAdminSettings.TabIndex = 22
        '
        'frmEditIniFile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(884, 861)
        Me.Controls.Add(Me.panDataBases)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.panProxy)
        Me.Controls.Add(Me.panAdminSettings)
        Me.Controls.Add(Me.panAdmin)
        Me.Controls.Add(Me.panDefault)
        Me.Controls.Add(Me.Header)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditIniFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panDefault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDefault.ResumeLayout(False)
        Me.panDefault.PerformLayout()
        CType(Me.panProxy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panProxy.ResumeLayout(False)
        Me.panProxy.PerformLayout()
        CType(Me.panAdmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAdmin.ResumeLayout(False)
        Me.panAdmin.PerformLayout()
        CType(Me.panDataBases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDataBases.ResumeLayout(False)
        Me.panDataBases.PerformLayout()
        Me.tlpAdmin.ResumeLayout(False)
        Me.tlpAdmin.PerformLayout()
        CType(Me.panAdminSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAdminSettings.ResumeLayout(False)
        Me.panAdminSettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panDefault As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtDefaultConnectionString As Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header_Default As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtDefaultConnectionReferenz As Standard.Controls.Eingabe
    Friend WithEvents txtDefaultConnectionStringLicense As Standard.Controls.Eingabe
    Friend WithEvents txtDefaultWebFileTileCache As Standard.Controls.Eingabe
    Friend WithEvents cboDefaultMapMode As Standard.Controls.Eingabe
    Friend WithEvents txtDefaultPicturePath As Standard.Controls.Eingabe
    Friend WithEvents txtDefaultConnectionWebTileCache As Standard.Controls.Eingabe
    Friend WithEvents panProxy As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Proxy As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cboProxyModus As Standard.Controls.Eingabe
    Friend WithEvents txtProxyAdresse As Standard.Controls.Eingabe
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents txtProxyPort As Standard.Controls.Eingabe
    Friend WithEvents panAdmin As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Admin As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtAdminWebFileTileCache As Standard.Controls.Eingabe
    Friend WithEvents txtAdminPicturePath As Standard.Controls.Eingabe
    Friend WithEvents txtAdminConnectionWebTileCache As Standard.Controls.Eingabe
    Friend WithEvents txtAdminConnectionReferenz As Standard.Controls.Eingabe
    Friend WithEvents panDataBases As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_DataBases As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents tlpAdmin As TableLayoutPanel
    Friend WithEvents chkNoLastDataBaseList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoBrowserConnection As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoShowUserList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoDataBaseConnectionDialog As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoShowServerName As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoAutoCheckUpdate As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoSplashScreen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents HeaderAdminRights As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panAdminSettings As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdAddDataBase As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRemoveDataBase As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Private WithEvents lstDataBase As ComponentFactory.Krypton.Toolkit.KryptonListBox
End Class
