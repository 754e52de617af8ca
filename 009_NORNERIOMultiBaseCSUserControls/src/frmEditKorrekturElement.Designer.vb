<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditKorrekturElement
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditKorrekturElement))
        Me.panData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtStatus = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtKorrekturInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEigentuemer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDKorrekturElement = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.panData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.txtStatus)
        Me.panData.Controls.Add(Me.txtKorrekturInfo)
        Me.panData.Controls.Add(Me.txtBemerkung)
        Me.panData.Controls.Add(Me.txtEigentuemer)
        Me.panData.Controls.Add(Me.txtGUIDKorrekturElement)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 31)
        Me.panData.Name = "panData"
        Me.panData.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panData.Size = New System.Drawing.Size(493, 307)
        Me.panData.TabIndex = 6
        '
        'txtStatus
        '
        Me.txtStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.ButtonTabStop = False
        Me.txtStatus.ButtonToolTip = ""
        Me.txtStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStatus.DataFilter = ""
        Me.txtStatus.DataTable = Nothing
        Me.txtStatus.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtStatus.DisplayMember = ""
        Me.txtStatus.ExcludeSearchColumns = CType(resources.GetObject("txtStatus.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatus.InfoText = ""
        Me.txtStatus.IsButtonEnabled = True
        Me.txtStatus.IsClosePopupIfNone = True
        Me.txtStatus.IsLabelBold = False
        Me.txtStatus.IsLabelVisible = True
        Me.txtStatus.IsOpenPopupIfNone = True
        Me.txtStatus.IsReadOnly = False
        Me.txtStatus.IsResetTextOnValidate = True
        Me.txtStatus.IsShowActiveBackColor = False
        Me.txtStatus.IsShowAllIfNone = True
        Me.txtStatus.IsShowAllIfOnlyOneLeft = False
        Me.txtStatus.IsShowInfoTextTooltip = False
        Me.txtStatus.IsShowListToolTips = True
        Me.txtStatus.IsShowReadOnlyBackColor = True
        Me.txtStatus.IsSorted = True
        Me.txtStatus.Label = "Bearbeitungsstatus"
        Me.txtStatus.LabelWidth = 150
        Me.txtStatus.ListTimerInterval = 400
        Me.txtStatus.ListToolTipsDelay = 1000
        Me.txtStatus.ListToolTipsPositionDelta_X = 10
        Me.txtStatus.ListToolTipsPositionDelta_Y = 24
        Me.txtStatus.Location = New System.Drawing.Point(3, 136)
        Me.txtStatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.OnlySearchColumns = CType(resources.GetObject("txtStatus.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatus.OwnerForm = Nothing
        Me.txtStatus.PopupMinimumWidth = 300
        Me.txtStatus.SearchInText = True
        Me.txtStatus.SearchInValueMember = True
        Me.txtStatus.SearchOnlyDisplayMember = False
        Me.txtStatus.SelectOnFocus = True
        Me.txtStatus.Size = New System.Drawing.Size(478, 21)
        Me.txtStatus.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtStatus.SortedColumn = ""
        Me.txtStatus.TabIndex = 2
        Me.txtStatus.TagExt = Nothing
        Me.txtStatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStatus.TextBackColor = System.Drawing.Color.White
        Me.txtStatus.TextBorderColor = Nothing
        Me.txtStatus.TextColor = System.Drawing.Color.Black
        Me.txtStatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStatus.Ticks = CType(0, Long)
        Me.txtStatus.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtStatus.Value = ""
        Me.txtStatus.ValueMember = ""
        Me.txtStatus.VisibleColumns = CType(resources.GetObject("txtStatus.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatus.WatermarkText = ""
        '
        'txtKorrekturInfo
        '
        Me.txtKorrekturInfo.AllowedChars = ""
        Me.txtKorrekturInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKorrekturInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKorrekturInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKorrekturInfo.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKorrekturInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKorrekturInfo.ButtonImageUser = Nothing
        Me.txtKorrekturInfo.ButtonTabStop = False
        Me.txtKorrekturInfo.ButtonToolTip = ""
        Me.txtKorrekturInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKorrekturInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKorrekturInfo.ContextMenuInt = Nothing
        Me.txtKorrekturInfo.DisplayMember = ""
        Me.txtKorrekturInfo.DisplayText = ""
        Me.txtKorrekturInfo.DropDownWidth = 80
        Me.txtKorrekturInfo.EingabeToolTip = ""
        Me.txtKorrekturInfo.Einheit = "Label1"
        Me.txtKorrekturInfo.EinheitWidth = 30
        Me.txtKorrekturInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKorrekturInfo.FileDialog_FilterIndex = 1
        Me.txtKorrekturInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKorrekturInfo.FileDialog_ShowNewFolderButton = True
        Me.txtKorrekturInfo.ForeColor = System.Drawing.Color.Coral
        Me.txtKorrekturInfo.IsButtonEnabled = True
        Me.txtKorrekturInfo.IsButtonVisible = False
        Me.txtKorrekturInfo.IsCheckForDistinctValues = True
        Me.txtKorrekturInfo.IsCheckForListItems = False
        Me.txtKorrekturInfo.IsDisableEvents = False
        Me.txtKorrekturInfo.IsEinheitVisible = False
        Me.txtKorrekturInfo.IsLabelBold = True
        Me.txtKorrekturInfo.IsLabelVisible = True
        Me.txtKorrekturInfo.IsMultiLine = True
        Me.txtKorrekturInfo.IsReadOnly = False
        Me.txtKorrekturInfo.IsShowActiveBackColor = False
        Me.txtKorrekturInfo.IsShowReadOnlyBackColor = True
        Me.txtKorrekturInfo.IsSorted = True
        Me.txtKorrekturInfo.IsUseAdjustWidthComboBox = True
        Me.txtKorrekturInfo.Label = "Korrektureintrag"
        Me.txtKorrekturInfo.LabelWidth = 150
        Me.txtKorrekturInfo.Location = New System.Drawing.Point(3, 33)
        Me.txtKorrekturInfo.MaxLength = 32767
        Me.txtKorrekturInfo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKorrekturInfo.Name = "txtKorrekturInfo"
        Me.txtKorrekturInfo.OLEDBConnection = Nothing
        Me.txtKorrekturInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKorrekturInfo.SelectOnFocus = True
        Me.txtKorrekturInfo.SelectSQL = ""
        Me.txtKorrekturInfo.Size = New System.Drawing.Size(478, 97)
        Me.txtKorrekturInfo.TabIndex = 1
        Me.txtKorrekturInfo.TagExt = Nothing
        Me.txtKorrekturInfo.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKorrekturInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKorrekturInfo.TextBackColor = System.Drawing.Color.White
        Me.txtKorrekturInfo.TextBorderColor = Nothing
        Me.txtKorrekturInfo.TextColor = System.Drawing.Color.Black
        Me.txtKorrekturInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKorrekturInfo.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKorrekturInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKorrekturInfo.Value = ""
        Me.txtKorrekturInfo.ValueMember = ""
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
        Me.txtBemerkung.ButtonImageUser = Nothing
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
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(3, 190)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(478, 110)
        Me.txtBemerkung.TabIndex = 4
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
        'txtEigentuemer
        '
        Me.txtEigentuemer.AllowedChars = ""
        Me.txtEigentuemer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEigentuemer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEigentuemer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEigentuemer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEigentuemer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEigentuemer.ButtonImageUser = Nothing
        Me.txtEigentuemer.ButtonTabStop = False
        Me.txtEigentuemer.ButtonToolTip = ""
        Me.txtEigentuemer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEigentuemer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEigentuemer.ContextMenuInt = Nothing
        Me.txtEigentuemer.DisplayMember = ""
        Me.txtEigentuemer.DisplayText = ""
        Me.txtEigentuemer.DropDownWidth = 80
        Me.txtEigentuemer.EingabeToolTip = ""
        Me.txtEigentuemer.Einheit = "Label1"
        Me.txtEigentuemer.EinheitWidth = 30
        Me.txtEigentuemer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEigentuemer.FileDialog_FilterIndex = 1
        Me.txtEigentuemer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEigentuemer.FileDialog_ShowNewFolderButton = True
        Me.txtEigentuemer.ForeColor = System.Drawing.Color.Coral
        Me.txtEigentuemer.IsButtonEnabled = True
        Me.txtEigentuemer.IsButtonVisible = False
        Me.txtEigentuemer.IsCheckForDistinctValues = True
        Me.txtEigentuemer.IsCheckForListItems = False
        Me.txtEigentuemer.IsDisableEvents = False
        Me.txtEigentuemer.IsEinheitVisible = False
        Me.txtEigentuemer.IsLabelBold = False
        Me.txtEigentuemer.IsLabelVisible = True
        Me.txtEigentuemer.IsMultiLine = False
        Me.txtEigentuemer.IsReadOnly = False
        Me.txtEigentuemer.IsShowActiveBackColor = False
        Me.txtEigentuemer.IsShowReadOnlyBackColor = True
        Me.txtEigentuemer.IsSorted = True
        Me.txtEigentuemer.IsUseAdjustWidthComboBox = True
        Me.txtEigentuemer.Label = "Eigentümer"
        Me.txtEigentuemer.LabelWidth = 150
        Me.txtEigentuemer.Location = New System.Drawing.Point(3, 163)
        Me.txtEigentuemer.MaxLength = 32767
        Me.txtEigentuemer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEigentuemer.Name = "txtEigentuemer"
        Me.txtEigentuemer.OLEDBConnection = Nothing
        Me.txtEigentuemer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEigentuemer.SelectOnFocus = True
        Me.txtEigentuemer.SelectSQL = ""
        Me.txtEigentuemer.Size = New System.Drawing.Size(478, 21)
        Me.txtEigentuemer.TabIndex = 3
        Me.txtEigentuemer.TagExt = Nothing
        Me.txtEigentuemer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEigentuemer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEigentuemer.TextBackColor = System.Drawing.Color.White
        Me.txtEigentuemer.TextBorderColor = Nothing
        Me.txtEigentuemer.TextColor = System.Drawing.Color.Black
        Me.txtEigentuemer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEigentuemer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEigentuemer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEigentuemer.Value = ""
        Me.txtEigentuemer.ValueMember = ""
        '
        'txtGUIDKorrekturElement
        '
        Me.txtGUIDKorrekturElement.AllowedChars = ""
        Me.txtGUIDKorrekturElement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDKorrekturElement.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDKorrekturElement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDKorrekturElement.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDKorrekturElement.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDKorrekturElement.ButtonImageUser = Nothing
        Me.txtGUIDKorrekturElement.ButtonTabStop = False
        Me.txtGUIDKorrekturElement.ButtonToolTip = ""
        Me.txtGUIDKorrekturElement.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDKorrekturElement.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGUIDKorrekturElement.ContextMenuInt = Nothing
        Me.txtGUIDKorrekturElement.DisplayMember = ""
        Me.txtGUIDKorrekturElement.DisplayText = ""
        Me.txtGUIDKorrekturElement.DropDownWidth = 80
        Me.txtGUIDKorrekturElement.EingabeToolTip = ""
        Me.txtGUIDKorrekturElement.Einheit = "Label1"
        Me.txtGUIDKorrekturElement.EinheitWidth = 30
        Me.txtGUIDKorrekturElement.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGUIDKorrekturElement.FileDialog_FilterIndex = 1
        Me.txtGUIDKorrekturElement.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGUIDKorrekturElement.FileDialog_ShowNewFolderButton = True
        Me.txtGUIDKorrekturElement.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDKorrekturElement.IsButtonEnabled = True
        Me.txtGUIDKorrekturElement.IsButtonVisible = False
        Me.txtGUIDKorrekturElement.IsCheckForDistinctValues = True
        Me.txtGUIDKorrekturElement.IsCheckForListItems = False
        Me.txtGUIDKorrekturElement.IsDisableEvents = False
        Me.txtGUIDKorrekturElement.IsEinheitVisible = False
        Me.txtGUIDKorrekturElement.IsLabelBold = False
        Me.txtGUIDKorrekturElement.IsLabelVisible = True
        Me.txtGUIDKorrekturElement.IsMultiLine = False
        Me.txtGUIDKorrekturElement.IsReadOnly = True
        Me.txtGUIDKorrekturElement.IsShowActiveBackColor = False
        Me.txtGUIDKorrekturElement.IsShowReadOnlyBackColor = True
        Me.txtGUIDKorrekturElement.IsSorted = True
        Me.txtGUIDKorrekturElement.IsUseAdjustWidthComboBox = True
        Me.txtGUIDKorrekturElement.Label = "GUID_KorrekturElement"
        Me.txtGUIDKorrekturElement.LabelWidth = 150
        Me.txtGUIDKorrekturElement.Location = New System.Drawing.Point(3, 6)
        Me.txtGUIDKorrekturElement.MaxLength = 32767
        Me.txtGUIDKorrekturElement.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDKorrekturElement.Name = "txtGUIDKorrekturElement"
        Me.txtGUIDKorrekturElement.OLEDBConnection = Nothing
        Me.txtGUIDKorrekturElement.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDKorrekturElement.SelectOnFocus = True
        Me.txtGUIDKorrekturElement.SelectSQL = ""
        Me.txtGUIDKorrekturElement.Size = New System.Drawing.Size(478, 21)
        Me.txtGUIDKorrekturElement.TabIndex = 0
        Me.txtGUIDKorrekturElement.TagExt = Nothing
        Me.txtGUIDKorrekturElement.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDKorrekturElement.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDKorrekturElement.TextBackColor = System.Drawing.Color.White
        Me.txtGUIDKorrekturElement.TextBorderColor = Nothing
        Me.txtGUIDKorrekturElement.TextColor = System.Drawing.Color.Black
        Me.txtGUIDKorrekturElement.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGUIDKorrekturElement.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGUIDKorrekturElement.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDKorrekturElement.Value = ""
        Me.txtGUIDKorrekturElement.ValueMember = ""
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(493, 31)
        Me.Header.TabIndex = 18
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Korrektureintrag bearbeiten"
        Me.Header.Values.Image = Nothing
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 338)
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
        Me.FormFooter.Size = New System.Drawing.Size(493, 38)
        Me.FormFooter.TabIndex = 0
        '
        'frmEditKorrekturElement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 376)
        Me.Controls.Add(Me.panData)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditKorrekturElement"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
    Friend WithEvents txtEigentuemer As Standard.Controls.Eingabe
    Friend WithEvents txtGUIDKorrekturElement As Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents txtKorrekturInfo As Standard.Controls.Eingabe
    Friend WithEvents txtStatus As Standard.Controls.FilterTextBox
End Class
