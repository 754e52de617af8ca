<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlReferenzEditArtData
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditArtData))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panDaten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtSysCode = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEUNomen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSysCodeWeltweit = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtBirdBaseKuerzel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBFN_Code = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtBirdBase = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEuring = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtSpanish = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCodeEU = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtFrench = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRefID = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtEnglish = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtGerman = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdStore = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.ImageListListe = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        CType(Me.panDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDaten.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.panDaten)
        Me.PanelMain.Controls.Add(Me.Header)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(622, 390)
        Me.PanelMain.TabIndex = 0
        '
        'panDaten
        '
        Me.panDaten.Controls.Add(Me.txtSysCode)
        Me.panDaten.Controls.Add(Me.txtEUNomen)
        Me.panDaten.Controls.Add(Me.txtSysCodeWeltweit)
        Me.panDaten.Controls.Add(Me.txtArtBirdBaseKuerzel)
        Me.panDaten.Controls.Add(Me.txtBFN_Code)
        Me.panDaten.Controls.Add(Me.txtArtBirdBase)
        Me.panDaten.Controls.Add(Me.txtEuring)
        Me.panDaten.Controls.Add(Me.txtArtSpanish)
        Me.panDaten.Controls.Add(Me.txtCodeEU)
        Me.panDaten.Controls.Add(Me.txtArtFrench)
        Me.panDaten.Controls.Add(Me.txtRefID)
        Me.panDaten.Controls.Add(Me.txtArtEnglish)
        Me.panDaten.Controls.Add(Me.txtArtGerman)
        Me.panDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDaten.Location = New System.Drawing.Point(0, 26)
        Me.panDaten.Margin = New System.Windows.Forms.Padding(0)
        Me.panDaten.Name = "panDaten"
        Me.panDaten.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.panDaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panDaten.Size = New System.Drawing.Size(622, 364)
        Me.panDaten.TabIndex = 0
        '
        'txtSysCode
        '
        Me.txtSysCode.AllowedChars = ""
        Me.txtSysCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSysCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSysCode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSysCode.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSysCode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtSysCode.ButtonTabStop = False
        Me.txtSysCode.ButtonToolTip = ""
        Me.txtSysCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSysCode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSysCode.ContextMenuInt = Nothing
        Me.txtSysCode.DisplayMember = ""
        Me.txtSysCode.DisplayText = ""
        Me.txtSysCode.DropDownWidth = 80
        Me.txtSysCode.EingabeToolTip = ""
        Me.txtSysCode.Einheit = "Label1"
        Me.txtSysCode.EinheitWidth = 30
        Me.txtSysCode.ForeColor = System.Drawing.Color.Coral
        Me.txtSysCode.IsButtonEnabled = True
        Me.txtSysCode.IsButtonVisible = False
        Me.txtSysCode.IsCheckForDistinctValues = True
        Me.txtSysCode.IsCheckForListItems = False
        Me.txtSysCode.IsDisableEvents = False
        Me.txtSysCode.IsEinheitVisible = False
        Me.txtSysCode.IsLabelBold = False
        Me.txtSysCode.IsLabelVisible = True
        Me.txtSysCode.IsMultiLine = False
        Me.txtSysCode.IsReadOnly = False
        Me.txtSysCode.IsShowActiveBackColor = False
        Me.txtSysCode.IsShowReadOnlyBackColor = True
        Me.txtSysCode.IsSorted = True
        Me.txtSysCode.IsUseAdjustWidthComboBox = True
        Me.txtSysCode.Label = "SysCode"
        Me.txtSysCode.LabelWidth = 160
        Me.txtSysCode.Location = New System.Drawing.Point(3, 6)
        Me.txtSysCode.MaxLength = 32767
        Me.txtSysCode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSysCode.Name = "txtSysCode"
        Me.txtSysCode.OLEDBConnection = Nothing
        Me.txtSysCode.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSysCode.SelectOnFocus = True
        Me.txtSysCode.SelectSQL = ""
        Me.txtSysCode.Size = New System.Drawing.Size(616, 21)
        Me.txtSysCode.TabIndex = 0
        Me.txtSysCode.TagExt = Nothing
        Me.txtSysCode.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSysCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSysCode.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSysCode.TextColor = System.Drawing.Color.Black
        Me.txtSysCode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSysCode.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSysCode.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSysCode.Value = ""
        Me.txtSysCode.ValueMember = ""
        '
        'txtEUNomen
        '
        Me.txtEUNomen.AllowedChars = ""
        Me.txtEUNomen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEUNomen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEUNomen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEUNomen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEUNomen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtEUNomen.ButtonTabStop = False
        Me.txtEUNomen.ButtonToolTip = "EU-Nomen GUID ermitteln"
        Me.txtEUNomen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEUNomen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEUNomen.ContextMenuInt = Nothing
        Me.txtEUNomen.DisplayMember = ""
        Me.txtEUNomen.DisplayText = ""
        Me.txtEUNomen.DropDownWidth = 80
        Me.txtEUNomen.EingabeToolTip = ""
        Me.txtEUNomen.Einheit = "Label1"
        Me.txtEUNomen.EinheitWidth = 30
        Me.txtEUNomen.ForeColor = System.Drawing.Color.Coral
        Me.txtEUNomen.IsButtonEnabled = True
        Me.txtEUNomen.IsButtonVisible = True
        Me.txtEUNomen.IsCheckForDistinctValues = True
        Me.txtEUNomen.IsCheckForListItems = False
        Me.txtEUNomen.IsDisableEvents = False
        Me.txtEUNomen.IsEinheitVisible = False
        Me.txtEUNomen.IsLabelBold = False
        Me.txtEUNomen.IsLabelVisible = True
        Me.txtEUNomen.IsMultiLine = False
        Me.txtEUNomen.IsReadOnly = False
        Me.txtEUNomen.IsShowActiveBackColor = False
        Me.txtEUNomen.IsShowReadOnlyBackColor = True
        Me.txtEUNomen.IsSorted = True
        Me.txtEUNomen.IsUseAdjustWidthComboBox = True
        Me.txtEUNomen.Label = "EU-Nomen"
        Me.txtEUNomen.LabelWidth = 160
        Me.txtEUNomen.Location = New System.Drawing.Point(3, 114)
        Me.txtEUNomen.MaxLength = 32767
        Me.txtEUNomen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEUNomen.Name = "txtEUNomen"
        Me.txtEUNomen.OLEDBConnection = Nothing
        Me.txtEUNomen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEUNomen.SelectOnFocus = True
        Me.txtEUNomen.SelectSQL = ""
        Me.txtEUNomen.Size = New System.Drawing.Size(616, 21)
        Me.txtEUNomen.TabIndex = 4
        Me.txtEUNomen.TagExt = Nothing
        Me.txtEUNomen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEUNomen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEUNomen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtEUNomen.TextColor = System.Drawing.Color.Black
        Me.txtEUNomen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEUNomen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEUNomen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEUNomen.Value = ""
        Me.txtEUNomen.ValueMember = ""
        '
        'txtSysCodeWeltweit
        '
        Me.txtSysCodeWeltweit.AllowedChars = ""
        Me.txtSysCodeWeltweit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSysCodeWeltweit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSysCodeWeltweit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSysCodeWeltweit.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSysCodeWeltweit.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtSysCodeWeltweit.ButtonTabStop = False
        Me.txtSysCodeWeltweit.ButtonToolTip = ""
        Me.txtSysCodeWeltweit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSysCodeWeltweit.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSysCodeWeltweit.ContextMenuInt = Nothing
        Me.txtSysCodeWeltweit.DisplayMember = ""
        Me.txtSysCodeWeltweit.DisplayText = ""
        Me.txtSysCodeWeltweit.DropDownWidth = 80
        Me.txtSysCodeWeltweit.EingabeToolTip = ""
        Me.txtSysCodeWeltweit.Einheit = "Label1"
        Me.txtSysCodeWeltweit.EinheitWidth = 30
        Me.txtSysCodeWeltweit.ForeColor = System.Drawing.Color.Coral
        Me.txtSysCodeWeltweit.IsButtonEnabled = True
        Me.txtSysCodeWeltweit.IsButtonVisible = False
        Me.txtSysCodeWeltweit.IsCheckForDistinctValues = True
        Me.txtSysCodeWeltweit.IsCheckForListItems = False
        Me.txtSysCodeWeltweit.IsDisableEvents = False
        Me.txtSysCodeWeltweit.IsEinheitVisible = False
        Me.txtSysCodeWeltweit.IsLabelBold = False
        Me.txtSysCodeWeltweit.IsLabelVisible = True
        Me.txtSysCodeWeltweit.IsMultiLine = False
        Me.txtSysCodeWeltweit.IsReadOnly = False
        Me.txtSysCodeWeltweit.IsShowActiveBackColor = False
        Me.txtSysCodeWeltweit.IsShowReadOnlyBackColor = True
        Me.txtSysCodeWeltweit.IsSorted = True
        Me.txtSysCodeWeltweit.IsUseAdjustWidthComboBox = True
        Me.txtSysCodeWeltweit.Label = "SysCode (Weltweit)"
        Me.txtSysCodeWeltweit.LabelWidth = 160
        Me.txtSysCodeWeltweit.Location = New System.Drawing.Point(3, 33)
        Me.txtSysCodeWeltweit.MaxLength = 32767
        Me.txtSysCodeWeltweit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSysCodeWeltweit.Name = "txtSysCodeWeltweit"
        Me.txtSysCodeWeltweit.OLEDBConnection = Nothing
        Me.txtSysCodeWeltweit.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSysCodeWeltweit.SelectOnFocus = True
        Me.txtSysCodeWeltweit.SelectSQL = ""
        Me.txtSysCodeWeltweit.Size = New System.Drawing.Size(616, 21)
        Me.txtSysCodeWeltweit.TabIndex = 1
        Me.txtSysCodeWeltweit.TagExt = Nothing
        Me.txtSysCodeWeltweit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSysCodeWeltweit.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSysCodeWeltweit.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSysCodeWeltweit.TextColor = System.Drawing.Color.Black
        Me.txtSysCodeWeltweit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSysCodeWeltweit.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSysCodeWeltweit.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSysCodeWeltweit.Value = ""
        Me.txtSysCodeWeltweit.ValueMember = ""
        '
        'txtArtBirdBaseKuerzel
        '
        Me.txtArtBirdBaseKuerzel.AllowedChars = ""
        Me.txtArtBirdBaseKuerzel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtBirdBaseKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtBirdBaseKuerzel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtBirdBaseKuerzel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtBirdBaseKuerzel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtArtBirdBaseKuerzel.ButtonTabStop = False
        Me.txtArtBirdBaseKuerzel.ButtonToolTip = ""
        Me.txtArtBirdBaseKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtBirdBaseKuerzel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtBirdBaseKuerzel.ContextMenuInt = Nothing
        Me.txtArtBirdBaseKuerzel.DisplayMember = ""
        Me.txtArtBirdBaseKuerzel.DisplayText = ""
        Me.txtArtBirdBaseKuerzel.DropDownWidth = 80
        Me.txtArtBirdBaseKuerzel.EingabeToolTip = ""
        Me.txtArtBirdBaseKuerzel.Einheit = "Label1"
        Me.txtArtBirdBaseKuerzel.EinheitWidth = 30
        Me.txtArtBirdBaseKuerzel.ForeColor = System.Drawing.Color.Coral
        Me.txtArtBirdBaseKuerzel.IsButtonEnabled = True
        Me.txtArtBirdBaseKuerzel.IsButtonVisible = False
        Me.txtArtBirdBaseKuerzel.IsCheckForDistinctValues = True
        Me.txtArtBirdBaseKuerzel.IsCheckForListItems = False
        Me.txtArtBirdBaseKuerzel.IsDisableEvents = False
        Me.txtArtBirdBaseKuerzel.IsEinheitVisible = False
        Me.txtArtBirdBaseKuerzel.IsLabelBold = False
        Me.txtArtBirdBaseKuerzel.IsLabelVisible = True
        Me.txtArtBirdBaseKuerzel.IsMultiLine = False
        Me.txtArtBirdBaseKuerzel.IsReadOnly = False
        Me.txtArtBirdBaseKuerzel.IsShowActiveBackColor = False
        Me.txtArtBirdBaseKuerzel.IsShowReadOnlyBackColor = True
        Me.txtArtBirdBaseKuerzel.IsSorted = True
        Me.txtArtBirdBaseKuerzel.IsUseAdjustWidthComboBox = True
        Me.txtArtBirdBaseKuerzel.Label = "Art Kürzel (BirdBase)"
        Me.txtArtBirdBaseKuerzel.LabelWidth = 160
        Me.txtArtBirdBaseKuerzel.Location = New System.Drawing.Point(3, 330)
        Me.txtArtBirdBaseKuerzel.MaxLength = 32767
        Me.txtArtBirdBaseKuerzel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtBirdBaseKuerzel.Name = "txtArtBirdBaseKuerzel"
        Me.txtArtBirdBaseKuerzel.OLEDBConnection = Nothing
        Me.txtArtBirdBaseKuerzel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtBirdBaseKuerzel.SelectOnFocus = True
        Me.txtArtBirdBaseKuerzel.SelectSQL = ""
        Me.txtArtBirdBaseKuerzel.Size = New System.Drawing.Size(616, 21)
        Me.txtArtBirdBaseKuerzel.TabIndex = 13
        Me.txtArtBirdBaseKuerzel.TagExt = Nothing
        Me.txtArtBirdBaseKuerzel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtBirdBaseKuerzel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtBirdBaseKuerzel.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtBirdBaseKuerzel.TextColor = System.Drawing.Color.Black
        Me.txtArtBirdBaseKuerzel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtBirdBaseKuerzel.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtBirdBaseKuerzel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtBirdBaseKuerzel.Value = ""
        Me.txtArtBirdBaseKuerzel.ValueMember = ""
        '
        'txtBFN_Code
        '
        Me.txtBFN_Code.AllowedChars = ""
        Me.txtBFN_Code.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBFN_Code.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBFN_Code.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBFN_Code.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBFN_Code.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtBFN_Code.ButtonTabStop = False
        Me.txtBFN_Code.ButtonToolTip = ""
        Me.txtBFN_Code.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBFN_Code.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBFN_Code.ContextMenuInt = Nothing
        Me.txtBFN_Code.DisplayMember = ""
        Me.txtBFN_Code.DisplayText = ""
        Me.txtBFN_Code.DropDownWidth = 80
        Me.txtBFN_Code.EingabeToolTip = ""
        Me.txtBFN_Code.Einheit = "Label1"
        Me.txtBFN_Code.EinheitWidth = 30
        Me.txtBFN_Code.ForeColor = System.Drawing.Color.Coral
        Me.txtBFN_Code.IsButtonEnabled = True
        Me.txtBFN_Code.IsButtonVisible = False
        Me.txtBFN_Code.IsCheckForDistinctValues = True
        Me.txtBFN_Code.IsCheckForListItems = False
        Me.txtBFN_Code.IsDisableEvents = False
        Me.txtBFN_Code.IsEinheitVisible = False
        Me.txtBFN_Code.IsLabelBold = False
        Me.txtBFN_Code.IsLabelVisible = True
        Me.txtBFN_Code.IsMultiLine = False
        Me.txtBFN_Code.IsReadOnly = False
        Me.txtBFN_Code.IsShowActiveBackColor = False
        Me.txtBFN_Code.IsShowReadOnlyBackColor = True
        Me.txtBFN_Code.IsSorted = True
        Me.txtBFN_Code.IsUseAdjustWidthComboBox = True
        Me.txtBFN_Code.Label = "BfN-Code"
        Me.txtBFN_Code.LabelWidth = 160
        Me.txtBFN_Code.Location = New System.Drawing.Point(3, 141)
        Me.txtBFN_Code.MaxLength = 32767
        Me.txtBFN_Code.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBFN_Code.Name = "txtBFN_Code"
        Me.txtBFN_Code.OLEDBConnection = Nothing
        Me.txtBFN_Code.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBFN_Code.SelectOnFocus = True
        Me.txtBFN_Code.SelectSQL = ""
        Me.txtBFN_Code.Size = New System.Drawing.Size(616, 21)
        Me.txtBFN_Code.TabIndex = 6
        Me.txtBFN_Code.TagExt = Nothing
        Me.txtBFN_Code.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBFN_Code.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBFN_Code.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBFN_Code.TextColor = System.Drawing.Color.Black
        Me.txtBFN_Code.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBFN_Code.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBFN_Code.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBFN_Code.Value = ""
        Me.txtBFN_Code.ValueMember = ""
        '
        'txtArtBirdBase
        '
        Me.txtArtBirdBase.AllowedChars = ""
        Me.txtArtBirdBase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtBirdBase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtBirdBase.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtBirdBase.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtBirdBase.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtArtBirdBase.ButtonTabStop = False
        Me.txtArtBirdBase.ButtonToolTip = ""
        Me.txtArtBirdBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtBirdBase.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtBirdBase.ContextMenuInt = Nothing
        Me.txtArtBirdBase.DisplayMember = ""
        Me.txtArtBirdBase.DisplayText = ""
        Me.txtArtBirdBase.DropDownWidth = 80
        Me.txtArtBirdBase.EingabeToolTip = ""
        Me.txtArtBirdBase.Einheit = "Label1"
        Me.txtArtBirdBase.EinheitWidth = 30
        Me.txtArtBirdBase.ForeColor = System.Drawing.Color.Coral
        Me.txtArtBirdBase.IsButtonEnabled = True
        Me.txtArtBirdBase.IsButtonVisible = False
        Me.txtArtBirdBase.IsCheckForDistinctValues = True
        Me.txtArtBirdBase.IsCheckForListItems = False
        Me.txtArtBirdBase.IsDisableEvents = False
        Me.txtArtBirdBase.IsEinheitVisible = False
        Me.txtArtBirdBase.IsLabelBold = False
        Me.txtArtBirdBase.IsLabelVisible = True
        Me.txtArtBirdBase.IsMultiLine = False
        Me.txtArtBirdBase.IsReadOnly = False
        Me.txtArtBirdBase.IsShowActiveBackColor = False
        Me.txtArtBirdBase.IsShowReadOnlyBackColor = True
        Me.txtArtBirdBase.IsSorted = True
        Me.txtArtBirdBase.IsUseAdjustWidthComboBox = True
        Me.txtArtBirdBase.Label = "Art (BirdBase)"
        Me.txtArtBirdBase.LabelWidth = 160
        Me.txtArtBirdBase.Location = New System.Drawing.Point(3, 303)
        Me.txtArtBirdBase.MaxLength = 32767
        Me.txtArtBirdBase.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtBirdBase.Name = "txtArtBirdBase"
        Me.txtArtBirdBase.OLEDBConnection = Nothing
        Me.txtArtBirdBase.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtBirdBase.SelectOnFocus = True
        Me.txtArtBirdBase.SelectSQL = ""
        Me.txtArtBirdBase.Size = New System.Drawing.Size(616, 21)
        Me.txtArtBirdBase.TabIndex = 12
        Me.txtArtBirdBase.TagExt = Nothing
        Me.txtArtBirdBase.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtBirdBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtBirdBase.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtBirdBase.TextColor = System.Drawing.Color.Black
        Me.txtArtBirdBase.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtBirdBase.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtBirdBase.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtBirdBase.Value = ""
        Me.txtArtBirdBase.ValueMember = ""
        '
        'txtEuring
        '
        Me.txtEuring.AllowedChars = ""
        Me.txtEuring.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEuring.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEuring.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEuring.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEuring.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtEuring.ButtonTabStop = False
        Me.txtEuring.ButtonToolTip = ""
        Me.txtEuring.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEuring.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEuring.ContextMenuInt = Nothing
        Me.txtEuring.DisplayMember = ""
        Me.txtEuring.DisplayText = ""
        Me.txtEuring.DropDownWidth = 80
        Me.txtEuring.EingabeToolTip = ""
        Me.txtEuring.Einheit = "Label1"
        Me.txtEuring.EinheitWidth = 30
        Me.txtEuring.ForeColor = System.Drawing.Color.Coral
        Me.txtEuring.IsButtonEnabled = True
        Me.txtEuring.IsButtonVisible = False
        Me.txtEuring.IsCheckForDistinctValues = True
        Me.txtEuring.IsCheckForListItems = False
        Me.txtEuring.IsDisableEvents = False
        Me.txtEuring.IsEinheitVisible = False
        Me.txtEuring.IsLabelBold = False
        Me.txtEuring.IsLabelVisible = True
        Me.txtEuring.IsMultiLine = False
        Me.txtEuring.IsReadOnly = False
        Me.txtEuring.IsShowActiveBackColor = False
        Me.txtEuring.IsShowReadOnlyBackColor = True
        Me.txtEuring.IsSorted = True
        Me.txtEuring.IsUseAdjustWidthComboBox = True
        Me.txtEuring.Label = "Euring"
        Me.txtEuring.LabelWidth = 160
        Me.txtEuring.Location = New System.Drawing.Point(3, 60)
        Me.txtEuring.MaxLength = 32767
        Me.txtEuring.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEuring.Name = "txtEuring"
        Me.txtEuring.OLEDBConnection = Nothing
        Me.txtEuring.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEuring.SelectOnFocus = True
        Me.txtEuring.SelectSQL = ""
        Me.txtEuring.Size = New System.Drawing.Size(616, 21)
        Me.txtEuring.TabIndex = 2
        Me.txtEuring.TagExt = Nothing
        Me.txtEuring.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEuring.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEuring.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtEuring.TextColor = System.Drawing.Color.Black
        Me.txtEuring.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEuring.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEuring.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEuring.Value = ""
        Me.txtEuring.ValueMember = ""
        '
        'txtArtSpanish
        '
        Me.txtArtSpanish.AllowedChars = ""
        Me.txtArtSpanish.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtSpanish.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtSpanish.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtSpanish.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtSpanish.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtArtSpanish.ButtonTabStop = False
        Me.txtArtSpanish.ButtonToolTip = ""
        Me.txtArtSpanish.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtSpanish.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtSpanish.ContextMenuInt = Nothing
        Me.txtArtSpanish.DisplayMember = ""
        Me.txtArtSpanish.DisplayText = ""
        Me.txtArtSpanish.DropDownWidth = 80
        Me.txtArtSpanish.EingabeToolTip = ""
        Me.txtArtSpanish.Einheit = "Label1"
        Me.txtArtSpanish.EinheitWidth = 30
        Me.txtArtSpanish.ForeColor = System.Drawing.Color.Coral
        Me.txtArtSpanish.IsButtonEnabled = True
        Me.txtArtSpanish.IsButtonVisible = False
        Me.txtArtSpanish.IsCheckForDistinctValues = True
        Me.txtArtSpanish.IsCheckForListItems = False
        Me.txtArtSpanish.IsDisableEvents = False
        Me.txtArtSpanish.IsEinheitVisible = False
        Me.txtArtSpanish.IsLabelBold = False
        Me.txtArtSpanish.IsLabelVisible = True
        Me.txtArtSpanish.IsMultiLine = False
        Me.txtArtSpanish.IsReadOnly = False
        Me.txtArtSpanish.IsShowActiveBackColor = False
        Me.txtArtSpanish.IsShowReadOnlyBackColor = True
        Me.txtArtSpanish.IsSorted = True
        Me.txtArtSpanish.IsUseAdjustWidthComboBox = True
        Me.txtArtSpanish.Label = "Art (Spanish)"
        Me.txtArtSpanish.LabelWidth = 160
        Me.txtArtSpanish.Location = New System.Drawing.Point(3, 276)
        Me.txtArtSpanish.MaxLength = 32767
        Me.txtArtSpanish.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtSpanish.Name = "txtArtSpanish"
        Me.txtArtSpanish.OLEDBConnection = Nothing
        Me.txtArtSpanish.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtSpanish.SelectOnFocus = True
        Me.txtArtSpanish.SelectSQL = ""
        Me.txtArtSpanish.Size = New System.Drawing.Size(616, 21)
        Me.txtArtSpanish.TabIndex = 11
        Me.txtArtSpanish.TagExt = Nothing
        Me.txtArtSpanish.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtSpanish.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtSpanish.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtSpanish.TextColor = System.Drawing.Color.Black
        Me.txtArtSpanish.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtSpanish.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtSpanish.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtSpanish.Value = ""
        Me.txtArtSpanish.ValueMember = ""
        '
        'txtCodeEU
        '
        Me.txtCodeEU.AllowedChars = ""
        Me.txtCodeEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodeEU.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCodeEU.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCodeEU.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCodeEU.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCodeEU.ButtonTabStop = False
        Me.txtCodeEU.ButtonToolTip = ""
        Me.txtCodeEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCodeEU.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCodeEU.ContextMenuInt = Nothing
        Me.txtCodeEU.DisplayMember = ""
        Me.txtCodeEU.DisplayText = ""
        Me.txtCodeEU.DropDownWidth = 80
        Me.txtCodeEU.EingabeToolTip = ""
        Me.txtCodeEU.Einheit = "Label1"
        Me.txtCodeEU.EinheitWidth = 30
        Me.txtCodeEU.ForeColor = System.Drawing.Color.Coral
        Me.txtCodeEU.IsButtonEnabled = True
        Me.txtCodeEU.IsButtonVisible = False
        Me.txtCodeEU.IsCheckForDistinctValues = True
        Me.txtCodeEU.IsCheckForListItems = False
        Me.txtCodeEU.IsDisableEvents = False
        Me.txtCodeEU.IsEinheitVisible = False
        Me.txtCodeEU.IsLabelBold = False
        Me.txtCodeEU.IsLabelVisible = True
        Me.txtCodeEU.IsMultiLine = False
        Me.txtCodeEU.IsReadOnly = False
        Me.txtCodeEU.IsShowActiveBackColor = False
        Me.txtCodeEU.IsShowReadOnlyBackColor = True
        Me.txtCodeEU.IsSorted = True
        Me.txtCodeEU.IsUseAdjustWidthComboBox = True
        Me.txtCodeEU.Label = "Code EU"
        Me.txtCodeEU.LabelWidth = 160
        Me.txtCodeEU.Location = New System.Drawing.Point(3, 87)
        Me.txtCodeEU.MaxLength = 32767
        Me.txtCodeEU.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCodeEU.Name = "txtCodeEU"
        Me.txtCodeEU.OLEDBConnection = Nothing
        Me.txtCodeEU.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCodeEU.SelectOnFocus = True
        Me.txtCodeEU.SelectSQL = ""
        Me.txtCodeEU.Size = New System.Drawing.Size(616, 21)
        Me.txtCodeEU.TabIndex = 3
        Me.txtCodeEU.TagExt = Nothing
        Me.txtCodeEU.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCodeEU.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCodeEU.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCodeEU.TextColor = System.Drawing.Color.Black
        Me.txtCodeEU.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCodeEU.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCodeEU.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCodeEU.Value = ""
        Me.txtCodeEU.ValueMember = ""
        '
        'txtArtFrench
        '
        Me.txtArtFrench.AllowedChars = ""
        Me.txtArtFrench.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtFrench.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtFrench.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtFrench.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtFrench.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtArtFrench.ButtonTabStop = False
        Me.txtArtFrench.ButtonToolTip = ""
        Me.txtArtFrench.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtFrench.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtFrench.ContextMenuInt = Nothing
        Me.txtArtFrench.DisplayMember = ""
        Me.txtArtFrench.DisplayText = ""
        Me.txtArtFrench.DropDownWidth = 80
        Me.txtArtFrench.EingabeToolTip = ""
        Me.txtArtFrench.Einheit = "Label1"
        Me.txtArtFrench.EinheitWidth = 30
        Me.txtArtFrench.ForeColor = System.Drawing.Color.Coral
        Me.txtArtFrench.IsButtonEnabled = True
        Me.txtArtFrench.IsButtonVisible = False
        Me.txtArtFrench.IsCheckForDistinctValues = True
        Me.txtArtFrench.IsCheckForListItems = False
        Me.txtArtFrench.IsDisableEvents = False
        Me.txtArtFrench.IsEinheitVisible = False
        Me.txtArtFrench.IsLabelBold = False
        Me.txtArtFrench.IsLabelVisible = True
        Me.txtArtFrench.IsMultiLine = False
        Me.txtArtFrench.IsReadOnly = False
        Me.txtArtFrench.IsShowActiveBackColor = False
        Me.txtArtFrench.IsShowReadOnlyBackColor = True
        Me.txtArtFrench.IsSorted = True
        Me.txtArtFrench.IsUseAdjustWidthComboBox = True
        Me.txtArtFrench.Label = "Art (French)"
        Me.txtArtFrench.LabelWidth = 160
        Me.txtArtFrench.Location = New System.Drawing.Point(3, 249)
        Me.txtArtFrench.MaxLength = 32767
        Me.txtArtFrench.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtFrench.Name = "txtArtFrench"
        Me.txtArtFrench.OLEDBConnection = Nothing
        Me.txtArtFrench.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtFrench.SelectOnFocus = True
        Me.txtArtFrench.SelectSQL = ""
        Me.txtArtFrench.Size = New System.Drawing.Size(616, 21)
        Me.txtArtFrench.TabIndex = 10
        Me.txtArtFrench.TagExt = Nothing
        Me.txtArtFrench.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtFrench.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtFrench.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtFrench.TextColor = System.Drawing.Color.Black
        Me.txtArtFrench.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtFrench.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtFrench.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtFrench.Value = ""
        Me.txtArtFrench.ValueMember = ""
        '
        'txtRefID
        '
        Me.txtRefID.AllowedChars = "0123456789"
        Me.txtRefID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRefID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRefID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRefID.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRefID.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtRefID.ButtonTabStop = False
        Me.txtRefID.ButtonToolTip = ""
        Me.txtRefID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRefID.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRefID.ContextMenuInt = Nothing
        Me.txtRefID.DisplayMember = ""
        Me.txtRefID.DisplayText = ""
        Me.txtRefID.DropDownWidth = 80
        Me.txtRefID.EingabeToolTip = ""
        Me.txtRefID.Einheit = "Label1"
        Me.txtRefID.EinheitWidth = 30
        Me.txtRefID.ForeColor = System.Drawing.Color.Coral
        Me.txtRefID.IsButtonEnabled = True
        Me.txtRefID.IsButtonVisible = False
        Me.txtRefID.IsCheckForDistinctValues = True
        Me.txtRefID.IsCheckForListItems = False
        Me.txtRefID.IsDisableEvents = False
        Me.txtRefID.IsEinheitVisible = False
        Me.txtRefID.IsLabelBold = False
        Me.txtRefID.IsLabelVisible = True
        Me.txtRefID.IsMultiLine = False
        Me.txtRefID.IsReadOnly = False
        Me.txtRefID.IsShowActiveBackColor = False
        Me.txtRefID.IsShowReadOnlyBackColor = True
        Me.txtRefID.IsSorted = True
        Me.txtRefID.IsUseAdjustWidthComboBox = True
        Me.txtRefID.Label = "Ref-ID"
        Me.txtRefID.LabelWidth = 160
        Me.txtRefID.Location = New System.Drawing.Point(3, 168)
        Me.txtRefID.MaxLength = 32767
        Me.txtRefID.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRefID.Name = "txtRefID"
        Me.txtRefID.OLEDBConnection = Nothing
        Me.txtRefID.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRefID.SelectOnFocus = True
        Me.txtRefID.SelectSQL = ""
        Me.txtRefID.Size = New System.Drawing.Size(616, 21)
        Me.txtRefID.TabIndex = 7
        Me.txtRefID.TagExt = Nothing
        Me.txtRefID.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRefID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRefID.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRefID.TextColor = System.Drawing.Color.Black
        Me.txtRefID.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRefID.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRefID.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRefID.Value = ""
        Me.txtRefID.ValueMember = ""
        '
        'txtArtEnglish
        '
        Me.txtArtEnglish.AllowedChars = ""
        Me.txtArtEnglish.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtEnglish.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtEnglish.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtEnglish.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtEnglish.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtArtEnglish.ButtonTabStop = False
        Me.txtArtEnglish.ButtonToolTip = ""
        Me.txtArtEnglish.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtEnglish.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtEnglish.ContextMenuInt = Nothing
        Me.txtArtEnglish.DisplayMember = ""
        Me.txtArtEnglish.DisplayText = ""
        Me.txtArtEnglish.DropDownWidth = 80
        Me.txtArtEnglish.EingabeToolTip = ""
        Me.txtArtEnglish.Einheit = "Label1"
        Me.txtArtEnglish.EinheitWidth = 30
        Me.txtArtEnglish.ForeColor = System.Drawing.Color.Coral
        Me.txtArtEnglish.IsButtonEnabled = True
        Me.txtArtEnglish.IsButtonVisible = False
        Me.txtArtEnglish.IsCheckForDistinctValues = True
        Me.txtArtEnglish.IsCheckForListItems = False
        Me.txtArtEnglish.IsDisableEvents = False
        Me.txtArtEnglish.IsEinheitVisible = False
        Me.txtArtEnglish.IsLabelBold = False
        Me.txtArtEnglish.IsLabelVisible = True
        Me.txtArtEnglish.IsMultiLine = False
        Me.txtArtEnglish.IsReadOnly = False
        Me.txtArtEnglish.IsShowActiveBackColor = False
        Me.txtArtEnglish.IsShowReadOnlyBackColor = True
        Me.txtArtEnglish.IsSorted = True
        Me.txtArtEnglish.IsUseAdjustWidthComboBox = True
        Me.txtArtEnglish.Label = "Art (English)"
        Me.txtArtEnglish.LabelWidth = 160
        Me.txtArtEnglish.Location = New System.Drawing.Point(3, 222)
        Me.txtArtEnglish.MaxLength = 32767
        Me.txtArtEnglish.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtEnglish.Name = "txtArtEnglish"
        Me.txtArtEnglish.OLEDBConnection = Nothing
        Me.txtArtEnglish.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtEnglish.SelectOnFocus = True
        Me.txtArtEnglish.SelectSQL = ""
        Me.txtArtEnglish.Size = New System.Drawing.Size(616, 21)
        Me.txtArtEnglish.TabIndex = 9
        Me.txtArtEnglish.TagExt = Nothing
        Me.txtArtEnglish.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtEnglish.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtEnglish.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtEnglish.TextColor = System.Drawing.Color.Black
        Me.txtArtEnglish.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtEnglish.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtEnglish.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtEnglish.Value = ""
        Me.txtArtEnglish.ValueMember = ""
        '
        'txtArtGerman
        '
        Me.txtArtGerman.AllowedChars = ""
        Me.txtArtGerman.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtGerman.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtGerman.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtGerman.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtGerman.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtArtGerman.ButtonTabStop = False
        Me.txtArtGerman.ButtonToolTip = ""
        Me.txtArtGerman.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtGerman.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtGerman.ContextMenuInt = Nothing
        Me.txtArtGerman.DisplayMember = ""
        Me.txtArtGerman.DisplayText = ""
        Me.txtArtGerman.DropDownWidth = 80
        Me.txtArtGerman.EingabeToolTip = ""
        Me.txtArtGerman.Einheit = "Label1"
        Me.txtArtGerman.EinheitWidth = 30
        Me.txtArtGerman.ForeColor = System.Drawing.Color.Coral
        Me.txtArtGerman.IsButtonEnabled = True
        Me.txtArtGerman.IsButtonVisible = False
        Me.txtArtGerman.IsCheckForDistinctValues = True
        Me.txtArtGerman.IsCheckForListItems = False
        Me.txtArtGerman.IsDisableEvents = False
        Me.txtArtGerman.IsEinheitVisible = False
        Me.txtArtGerman.IsLabelBold = False
        Me.txtArtGerman.IsLabelVisible = True
        Me.txtArtGerman.IsMultiLine = False
        Me.txtArtGerman.IsReadOnly = False
        Me.txtArtGerman.IsShowActiveBackColor = False
        Me.txtArtGerman.IsShowReadOnlyBackColor = True
        Me.txtArtGerman.IsSorted = True
        Me.txtArtGerman.IsUseAdjustWidthComboBox = True
        Me.txtArtGerman.Label = "Art (German)"
        Me.txtArtGerman.LabelWidth = 160
        Me.txtArtGerman.Location = New System.Drawing.Point(3, 195)
        Me.txtArtGerman.MaxLength = 32767
        Me.txtArtGerman.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtGerman.Name = "txtArtGerman"
        Me.txtArtGerman.OLEDBConnection = Nothing
        Me.txtArtGerman.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtGerman.SelectOnFocus = True
        Me.txtArtGerman.SelectSQL = ""
        Me.txtArtGerman.Size = New System.Drawing.Size(616, 21)
        Me.txtArtGerman.TabIndex = 8
        Me.txtArtGerman.TagExt = Nothing
        Me.txtArtGerman.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtGerman.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtGerman.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtArtGerman.TextColor = System.Drawing.Color.Black
        Me.txtArtGerman.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtGerman.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtGerman.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtGerman.Value = ""
        Me.txtArtGerman.ValueMember = ""
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdStore})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(622, 26)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Weitere Daten zur Art"
        Me.Header.Values.Image = Nothing
        '
        'cmdStore
        '
        Me.cmdStore.Image = My.Resources.Resources.add
        Me.cmdStore.ToolTipTitle = "Daten speichern"
        Me.cmdStore.UniqueName = "913B652691F6468E09B103D8C92AE1C2"
        '
        'ImageListListe
        '
        Me.ImageListListe.ImageStream = CType(resources.GetObject("ImageListListe.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListListe.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListListe.Images.SetKeyName(0, "Note_Add_Breit.ico")
        Me.ImageListListe.Images.SetKeyName(1, "Add_Item_Breit.ico")
        Me.ImageListListe.Images.SetKeyName(2, "Replace_Item_Breit.ico")
        Me.ImageListListe.Images.SetKeyName(3, "Delete_Item_Breit.ico")
        Me.ImageListListe.Images.SetKeyName(4, "Refresh_blue.ico")
        Me.ImageListListe.Images.SetKeyName(5, "Add_Blue_2019.ico")
        Me.ImageListListe.Images.SetKeyName(6, "Add_Blue_2019_scharf.ico")
        '
        'ctlReferenzEditArtData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtData"
        Me.Size = New System.Drawing.Size(622, 390)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        CType(Me.panDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDaten.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdStore As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtSysCode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEUNomen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtBirdBaseKuerzel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtBirdBase As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtSpanish As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtFrench As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtEnglish As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtGerman As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRefID As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtCodeEU As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEuring As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSysCodeWeltweit As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBFN_Code As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panDaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ImageListListe As ImageList
End Class
