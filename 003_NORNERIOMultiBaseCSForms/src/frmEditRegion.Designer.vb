<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRegion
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
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditRegion))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtDatumStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZentrale = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.chkFlagBirdBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFlagBatBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtRegion_Spanish = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRegion_French = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRegion_English = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRegion_German = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkFlagValid = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtEuring = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRegionstyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtKuerzel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRegion = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDRegion = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdOffiziell = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 411)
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
        Me.FormFooter.Size = New System.Drawing.Size(579, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.txtDatumStart)
        Me.KryptonPanel.Controls.Add(Me.txtZentrale)
        Me.KryptonPanel.Controls.Add(Me.chkFlagBirdBase)
        Me.KryptonPanel.Controls.Add(Me.chkFlagBatBase)
        Me.KryptonPanel.Controls.Add(Me.txtRegion_Spanish)
        Me.KryptonPanel.Controls.Add(Me.txtRegion_French)
        Me.KryptonPanel.Controls.Add(Me.txtRegion_English)
        Me.KryptonPanel.Controls.Add(Me.txtRegion_German)
        Me.KryptonPanel.Controls.Add(Me.chkFlagValid)
        Me.KryptonPanel.Controls.Add(Me.txtEuring)
        Me.KryptonPanel.Controls.Add(Me.txtRegionstyp)
        Me.KryptonPanel.Controls.Add(Me.txtKuerzel)
        Me.KryptonPanel.Controls.Add(Me.txtRegion)
        Me.KryptonPanel.Controls.Add(Me.txtGUIDRegion)
        Me.KryptonPanel.Controls.Add(Me.chkIsVisible)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(579, 411)
        Me.KryptonPanel.TabIndex = 2
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AllowedChars = "0123456789."
        Me.txtDatumStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumStart.ButtonTabStop = False
        Me.txtDatumStart.ButtonToolTip = ""
        Me.txtDatumStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumStart.ContextMenuInt = Nothing
        Me.txtDatumStart.DisplayMember = ""
        Me.txtDatumStart.DisplayText = ""
        Me.txtDatumStart.DropDownWidth = 80
        Me.txtDatumStart.EingabeToolTip = ""
        Me.txtDatumStart.Einheit = "Label1"
        Me.txtDatumStart.EinheitWidth = 30
        Me.txtDatumStart.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumStart.IsButtonEnabled = True
        Me.txtDatumStart.IsButtonVisible = False
        Me.txtDatumStart.IsCheckForDistinctValues = True
        Me.txtDatumStart.IsCheckForListItems = False
        Me.txtDatumStart.IsDisableEvents = False
        Me.txtDatumStart.IsEinheitVisible = False
        Me.txtDatumStart.IsLabelBold = False
        Me.txtDatumStart.IsLabelVisible = True
        Me.txtDatumStart.IsMultiLine = False
        Me.txtDatumStart.IsReadOnly = False
        Me.txtDatumStart.IsShowActiveBackColor = False
        Me.txtDatumStart.IsShowReadOnlyBackColor = True
        Me.txtDatumStart.IsSorted = True
        Me.txtDatumStart.IsUseAdjustWidthComboBox = True
        Me.txtDatumStart.Label = "Gültig ab"
        Me.txtDatumStart.LabelWidth = 160
        Me.txtDatumStart.Location = New System.Drawing.Point(3, 145)
        Me.txtDatumStart.MaxLength = 10
        Me.txtDatumStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.OLEDBConnection = Nothing
        Me.txtDatumStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumStart.SelectOnFocus = True
        Me.txtDatumStart.SelectSQL = ""
        Me.txtDatumStart.Size = New System.Drawing.Size(564, 21)
        Me.txtDatumStart.TabIndex = 5
        Me.txtDatumStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumStart.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDatumStart.TextColor = System.Drawing.Color.Black
        Me.txtDatumStart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumStart.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumStart.Value = ""
        Me.txtDatumStart.ValueMember = ""
        '
        'txtZentrale
        '
        Me.txtZentrale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZentrale.ButtonTabStop = False
        Me.txtZentrale.ButtonToolTip = ""
        Me.txtZentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZentrale.DataFilter = ""
        Me.txtZentrale.DataTable = Nothing
        Me.txtZentrale.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtZentrale.DisplayMember = ""
        Me.txtZentrale.ExcludeSearchColumns = CType(resources.GetObject("txtZentrale.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.InfoText = ""
        Me.txtZentrale.IsButtonEnabled = True
        Me.txtZentrale.IsClosePopupIfNone = True
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsOpenPopupIfNone = True
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsResetTextOnValidate = True
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsShowAllIfNone = True
        Me.txtZentrale.IsShowAllIfOnlyOneLeft = False
        Me.txtZentrale.IsShowInfoTextTooltip = False
        Me.txtZentrale.IsShowListToolTips = True
        Me.txtZentrale.IsShowReadOnlyBackColor = True
        Me.txtZentrale.IsSorted = True
        Me.txtZentrale.Label = "Zentrale"
        Me.txtZentrale.LabelWidth = 160
        Me.txtZentrale.ListTimerInterval = 400
        Me.txtZentrale.ListToolTipsDelay = 1000
        Me.txtZentrale.ListToolTipsPositionDelta_X = 10
        Me.txtZentrale.ListToolTipsPositionDelta_Y = 24
        Me.txtZentrale.Location = New System.Drawing.Point(3, 197)
        Me.txtZentrale.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.OnlySearchColumns = CType(resources.GetObject("txtZentrale.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.OwnerForm = Nothing
        Me.txtZentrale.PopupMinimumWidth = 300
        Me.txtZentrale.SearchInText = True
        Me.txtZentrale.SearchInValueMember = True
        Me.txtZentrale.SearchOnlyDisplayMember = False
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.Size = New System.Drawing.Size(564, 21)
        Me.txtZentrale.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZentrale.SortedColumn = ""
        Me.txtZentrale.TabIndex = 7
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextColor = System.Drawing.Color.Black
        Me.txtZentrale.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtZentrale.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtZentrale.Ticks = CType(0, Long)
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtZentrale.Value = ""
        Me.txtZentrale.ValueMember = ""
        Me.txtZentrale.VisibleColumns = CType(resources.GetObject("txtZentrale.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtZentrale.WatermarkText = ""
        '
        'chkFlagBirdBase
        '
        Me.chkFlagBirdBase.Location = New System.Drawing.Point(164, 382)
        Me.chkFlagBirdBase.Name = "chkFlagBirdBase"
        Me.chkFlagBirdBase.Size = New System.Drawing.Size(119, 20)
        Me.chkFlagBirdBase.TabIndex = 14
        Me.chkFlagBirdBase.Values.Text = "BirdBase-Element"
        '
        'chkFlagBatBase
        '
        Me.chkFlagBatBase.Location = New System.Drawing.Point(164, 356)
        Me.chkFlagBatBase.Name = "chkFlagBatBase"
        Me.chkFlagBatBase.Size = New System.Drawing.Size(115, 20)
        Me.chkFlagBatBase.TabIndex = 13
        Me.chkFlagBatBase.Values.Text = "BatBase-Element"
        '
        'txtRegion_Spanish
        '
        Me.txtRegion_Spanish.AllowedChars = ""
        Me.txtRegion_Spanish.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegion_Spanish.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegion_Spanish.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRegion_Spanish.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRegion_Spanish.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRegion_Spanish.ButtonTabStop = False
        Me.txtRegion_Spanish.ButtonToolTip = ""
        Me.txtRegion_Spanish.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion_Spanish.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRegion_Spanish.ContextMenuInt = Nothing
        Me.txtRegion_Spanish.DisplayMember = ""
        Me.txtRegion_Spanish.DisplayText = ""
        Me.txtRegion_Spanish.DropDownWidth = 80
        Me.txtRegion_Spanish.EingabeToolTip = ""
        Me.txtRegion_Spanish.Einheit = "Label1"
        Me.txtRegion_Spanish.EinheitWidth = 30
        Me.txtRegion_Spanish.ForeColor = System.Drawing.Color.Coral
        Me.txtRegion_Spanish.IsButtonEnabled = True
        Me.txtRegion_Spanish.IsButtonVisible = False
        Me.txtRegion_Spanish.IsCheckForDistinctValues = True
        Me.txtRegion_Spanish.IsCheckForListItems = False
        Me.txtRegion_Spanish.IsDisableEvents = False
        Me.txtRegion_Spanish.IsEinheitVisible = False
        Me.txtRegion_Spanish.IsLabelBold = False
        Me.txtRegion_Spanish.IsLabelVisible = True
        Me.txtRegion_Spanish.IsMultiLine = False
        Me.txtRegion_Spanish.IsReadOnly = False
        Me.txtRegion_Spanish.IsShowActiveBackColor = False
        Me.txtRegion_Spanish.IsShowReadOnlyBackColor = True
        Me.txtRegion_Spanish.IsSorted = True
        Me.txtRegion_Spanish.IsUseAdjustWidthComboBox = True
        Me.txtRegion_Spanish.Label = "Bezeichnung (Spanisch)"
        Me.txtRegion_Spanish.LabelWidth = 160
        Me.txtRegion_Spanish.Location = New System.Drawing.Point(3, 303)
        Me.txtRegion_Spanish.MaxLength = 32767
        Me.txtRegion_Spanish.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion_Spanish.Name = "txtRegion_Spanish"
        Me.txtRegion_Spanish.OLEDBConnection = Nothing
        Me.txtRegion_Spanish.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion_Spanish.SelectOnFocus = True
        Me.txtRegion_Spanish.SelectSQL = ""
        Me.txtRegion_Spanish.Size = New System.Drawing.Size(564, 21)
        Me.txtRegion_Spanish.TabIndex = 11
        Me.txtRegion_Spanish.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion_Spanish.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion_Spanish.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRegion_Spanish.TextColor = System.Drawing.Color.Black
        Me.txtRegion_Spanish.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion_Spanish.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion_Spanish.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtRegion_Spanish.Value = ""
        Me.txtRegion_Spanish.ValueMember = ""
        '
        'txtRegion_French
        '
        Me.txtRegion_French.AllowedChars = ""
        Me.txtRegion_French.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegion_French.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegion_French.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRegion_French.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRegion_French.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRegion_French.ButtonTabStop = False
        Me.txtRegion_French.ButtonToolTip = ""
        Me.txtRegion_French.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion_French.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRegion_French.ContextMenuInt = Nothing
        Me.txtRegion_French.DisplayMember = ""
        Me.txtRegion_French.DisplayText = ""
        Me.txtRegion_French.DropDownWidth = 80
        Me.txtRegion_French.EingabeToolTip = ""
        Me.txtRegion_French.Einheit = "Label1"
        Me.txtRegion_French.EinheitWidth = 30
        Me.txtRegion_French.ForeColor = System.Drawing.Color.Coral
        Me.txtRegion_French.IsButtonEnabled = True
        Me.txtRegion_French.IsButtonVisible = False
        Me.txtRegion_French.IsCheckForDistinctValues = True
        Me.txtRegion_French.IsCheckForListItems = False
        Me.txtRegion_French.IsDisableEvents = False
        Me.txtRegion_French.IsEinheitVisible = False
        Me.txtRegion_French.IsLabelBold = False
        Me.txtRegion_French.IsLabelVisible = True
        Me.txtRegion_French.IsMultiLine = False
        Me.txtRegion_French.IsReadOnly = False
        Me.txtRegion_French.IsShowActiveBackColor = False
        Me.txtRegion_French.IsShowReadOnlyBackColor = True
        Me.txtRegion_French.IsSorted = True
        Me.txtRegion_French.IsUseAdjustWidthComboBox = True
        Me.txtRegion_French.Label = "Bezeichnung (Französisch)"
        Me.txtRegion_French.LabelWidth = 160
        Me.txtRegion_French.Location = New System.Drawing.Point(3, 276)
        Me.txtRegion_French.MaxLength = 32767
        Me.txtRegion_French.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion_French.Name = "txtRegion_French"
        Me.txtRegion_French.OLEDBConnection = Nothing
        Me.txtRegion_French.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion_French.SelectOnFocus = True
        Me.txtRegion_French.SelectSQL = ""
        Me.txtRegion_French.Size = New System.Drawing.Size(564, 21)
        Me.txtRegion_French.TabIndex = 10
        Me.txtRegion_French.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion_French.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion_French.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRegion_French.TextColor = System.Drawing.Color.Black
        Me.txtRegion_French.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion_French.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion_French.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtRegion_French.Value = ""
        Me.txtRegion_French.ValueMember = ""
        '
        'txtRegion_English
        '
        Me.txtRegion_English.AllowedChars = ""
        Me.txtRegion_English.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegion_English.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegion_English.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRegion_English.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRegion_English.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRegion_English.ButtonTabStop = False
        Me.txtRegion_English.ButtonToolTip = ""
        Me.txtRegion_English.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion_English.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRegion_English.ContextMenuInt = Nothing
        Me.txtRegion_English.DisplayMember = ""
        Me.txtRegion_English.DisplayText = ""
        Me.txtRegion_English.DropDownWidth = 80
        Me.txtRegion_English.EingabeToolTip = ""
        Me.txtRegion_English.Einheit = "Label1"
        Me.txtRegion_English.EinheitWidth = 30
        Me.txtRegion_English.ForeColor = System.Drawing.Color.Coral
        Me.txtRegion_English.IsButtonEnabled = True
        Me.txtRegion_English.IsButtonVisible = False
        Me.txtRegion_English.IsCheckForDistinctValues = True
        Me.txtRegion_English.IsCheckForListItems = False
        Me.txtRegion_English.IsDisableEvents = False
        Me.txtRegion_English.IsEinheitVisible = False
        Me.txtRegion_English.IsLabelBold = False
        Me.txtRegion_English.IsLabelVisible = True
        Me.txtRegion_English.IsMultiLine = False
        Me.txtRegion_English.IsReadOnly = False
        Me.txtRegion_English.IsShowActiveBackColor = False
        Me.txtRegion_English.IsShowReadOnlyBackColor = True
        Me.txtRegion_English.IsSorted = True
        Me.txtRegion_English.IsUseAdjustWidthComboBox = True
        Me.txtRegion_English.Label = "Bezeichnung (Englisch)"
        Me.txtRegion_English.LabelWidth = 160
        Me.txtRegion_English.Location = New System.Drawing.Point(3, 249)
        Me.txtRegion_English.MaxLength = 32767
        Me.txtRegion_English.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion_English.Name = "txtRegion_English"
        Me.txtRegion_English.OLEDBConnection = Nothing
        Me.txtRegion_English.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion_English.SelectOnFocus = True
        Me.txtRegion_English.SelectSQL = ""
        Me.txtRegion_English.Size = New System.Drawing.Size(564, 21)
        Me.txtRegion_English.TabIndex = 9
        Me.txtRegion_English.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion_English.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion_English.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRegion_English.TextColor = System.Drawing.Color.Black
        Me.txtRegion_English.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion_English.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion_English.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtRegion_English.Value = ""
        Me.txtRegion_English.ValueMember = ""
        '
        'txtRegion_German
        '
        Me.txtRegion_German.AllowedChars = ""
        Me.txtRegion_German.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegion_German.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegion_German.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRegion_German.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRegion_German.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRegion_German.ButtonTabStop = False
        Me.txtRegion_German.ButtonToolTip = ""
        Me.txtRegion_German.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion_German.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRegion_German.ContextMenuInt = Nothing
        Me.txtRegion_German.DisplayMember = ""
        Me.txtRegion_German.DisplayText = ""
        Me.txtRegion_German.DropDownWidth = 80
        Me.txtRegion_German.EingabeToolTip = ""
        Me.txtRegion_German.Einheit = "Label1"
        Me.txtRegion_German.EinheitWidth = 30
        Me.txtRegion_German.ForeColor = System.Drawing.Color.Coral
        Me.txtRegion_German.IsButtonEnabled = True
        Me.txtRegion_German.IsButtonVisible = False
        Me.txtRegion_German.IsCheckForDistinctValues = True
        Me.txtRegion_German.IsCheckForListItems = False
        Me.txtRegion_German.IsDisableEvents = False
        Me.txtRegion_German.IsEinheitVisible = False
        Me.txtRegion_German.IsLabelBold = False
        Me.txtRegion_German.IsLabelVisible = True
        Me.txtRegion_German.IsMultiLine = False
        Me.txtRegion_German.IsReadOnly = False
        Me.txtRegion_German.IsShowActiveBackColor = False
        Me.txtRegion_German.IsShowReadOnlyBackColor = True
        Me.txtRegion_German.IsSorted = True
        Me.txtRegion_German.IsUseAdjustWidthComboBox = True
        Me.txtRegion_German.Label = "Bezeichnung (Deutsch)"
        Me.txtRegion_German.LabelWidth = 160
        Me.txtRegion_German.Location = New System.Drawing.Point(3, 222)
        Me.txtRegion_German.MaxLength = 32767
        Me.txtRegion_German.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion_German.Name = "txtRegion_German"
        Me.txtRegion_German.OLEDBConnection = Nothing
        Me.txtRegion_German.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion_German.SelectOnFocus = True
        Me.txtRegion_German.SelectSQL = ""
        Me.txtRegion_German.Size = New System.Drawing.Size(564, 21)
        Me.txtRegion_German.TabIndex = 8
        Me.txtRegion_German.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion_German.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion_German.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRegion_German.TextColor = System.Drawing.Color.Black
        Me.txtRegion_German.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion_German.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion_German.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtRegion_German.Value = ""
        Me.txtRegion_German.ValueMember = ""
        '
        'chkFlagValid
        '
        Me.chkFlagValid.Location = New System.Drawing.Point(164, 330)
        Me.chkFlagValid.Name = "chkFlagValid"
        Me.chkFlagValid.Size = New System.Drawing.Size(95, 20)
        Me.chkFlagValid.TabIndex = 12
        Me.chkFlagValid.Values.Text = "aktuell gültig"
        '
        'txtEuring
        '
        Me.txtEuring.AllowedChars = ""
        Me.txtEuring.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEuring.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEuring.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEuring.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEuring.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEuring.ButtonTabStop = False
        Me.txtEuring.ButtonToolTip = ""
        Me.txtEuring.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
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
        Me.txtEuring.Location = New System.Drawing.Point(3, 172)
        Me.txtEuring.MaxLength = 32767
        Me.txtEuring.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEuring.Name = "txtEuring"
        Me.txtEuring.OLEDBConnection = Nothing
        Me.txtEuring.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEuring.SelectOnFocus = True
        Me.txtEuring.SelectSQL = ""
        Me.txtEuring.Size = New System.Drawing.Size(564, 21)
        Me.txtEuring.TabIndex = 6
        Me.txtEuring.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEuring.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEuring.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtEuring.TextColor = System.Drawing.Color.Black
        Me.txtEuring.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEuring.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEuring.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtEuring.Value = ""
        Me.txtEuring.ValueMember = ""
        '
        'txtRegionstyp
        '
        Me.txtRegionstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegionstyp.ButtonTabStop = False
        Me.txtRegionstyp.ButtonToolTip = ""
        Me.txtRegionstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegionstyp.DataFilter = ""
        Me.txtRegionstyp.DataTable = Nothing
        Me.txtRegionstyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtRegionstyp.DisplayMember = ""
        Me.txtRegionstyp.ExcludeSearchColumns = CType(resources.GetObject("txtRegionstyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegionstyp.InfoText = ""
        Me.txtRegionstyp.IsButtonEnabled = True
        Me.txtRegionstyp.IsClosePopupIfNone = True
        Me.txtRegionstyp.IsLabelBold = False
        Me.txtRegionstyp.IsLabelVisible = True
        Me.txtRegionstyp.IsOpenPopupIfNone = True
        Me.txtRegionstyp.IsReadOnly = False
        Me.txtRegionstyp.IsResetTextOnValidate = True
        Me.txtRegionstyp.IsShowActiveBackColor = False
        Me.txtRegionstyp.IsShowAllIfNone = True
        Me.txtRegionstyp.IsShowAllIfOnlyOneLeft = False
        Me.txtRegionstyp.IsShowInfoTextTooltip = False
        Me.txtRegionstyp.IsShowListToolTips = True
        Me.txtRegionstyp.IsShowReadOnlyBackColor = True
        Me.txtRegionstyp.IsSorted = True
        Me.txtRegionstyp.Label = "Typ"
        Me.txtRegionstyp.LabelWidth = 160
        Me.txtRegionstyp.ListTimerInterval = 400
        Me.txtRegionstyp.ListToolTipsDelay = 1000
        Me.txtRegionstyp.ListToolTipsPositionDelta_X = 10
        Me.txtRegionstyp.ListToolTipsPositionDelta_Y = 24
        Me.txtRegionstyp.Location = New System.Drawing.Point(3, 118)
        Me.txtRegionstyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRegionstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegionstyp.Name = "txtRegionstyp"
        Me.txtRegionstyp.OnlySearchColumns = CType(resources.GetObject("txtRegionstyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegionstyp.OwnerForm = Nothing
        Me.txtRegionstyp.PopupMinimumWidth = 300
        Me.txtRegionstyp.SearchInText = True
        Me.txtRegionstyp.SearchInValueMember = True
        Me.txtRegionstyp.SearchOnlyDisplayMember = False
        Me.txtRegionstyp.SelectOnFocus = True
        Me.txtRegionstyp.Size = New System.Drawing.Size(564, 21)
        Me.txtRegionstyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRegionstyp.SortedColumn = ""
        Me.txtRegionstyp.TabIndex = 4
        Me.txtRegionstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegionstyp.TextBackColor = System.Drawing.Color.White
        Me.txtRegionstyp.TextColor = System.Drawing.Color.Black
        Me.txtRegionstyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegionstyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegionstyp.Ticks = CType(0, Long)
        Me.txtRegionstyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtRegionstyp.Value = ""
        Me.txtRegionstyp.ValueMember = ""
        Me.txtRegionstyp.VisibleColumns = CType(resources.GetObject("txtRegionstyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegionstyp.WatermarkText = ""
        '
        'txtKuerzel
        '
        Me.txtKuerzel.AllowedChars = ""
        Me.txtKuerzel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKuerzel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKuerzel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKuerzel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKuerzel.ButtonTabStop = False
        Me.txtKuerzel.ButtonToolTip = ""
        Me.txtKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKuerzel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKuerzel.ContextMenuInt = Nothing
        Me.txtKuerzel.DisplayMember = ""
        Me.txtKuerzel.DisplayText = ""
        Me.txtKuerzel.DropDownWidth = 80
        Me.txtKuerzel.EingabeToolTip = ""
        Me.txtKuerzel.Einheit = "Label1"
        Me.txtKuerzel.EinheitWidth = 30
        Me.txtKuerzel.ForeColor = System.Drawing.Color.Coral
        Me.txtKuerzel.IsButtonEnabled = True
        Me.txtKuerzel.IsButtonVisible = False
        Me.txtKuerzel.IsCheckForDistinctValues = True
        Me.txtKuerzel.IsCheckForListItems = False
        Me.txtKuerzel.IsDisableEvents = False
        Me.txtKuerzel.IsEinheitVisible = False
        Me.txtKuerzel.IsLabelBold = False
        Me.txtKuerzel.IsLabelVisible = True
        Me.txtKuerzel.IsMultiLine = False
        Me.txtKuerzel.IsReadOnly = False
        Me.txtKuerzel.IsShowActiveBackColor = False
        Me.txtKuerzel.IsShowReadOnlyBackColor = True
        Me.txtKuerzel.IsSorted = True
        Me.txtKuerzel.IsUseAdjustWidthComboBox = True
        Me.txtKuerzel.Label = "Kürzel"
        Me.txtKuerzel.LabelWidth = 160
        Me.txtKuerzel.Location = New System.Drawing.Point(3, 91)
        Me.txtKuerzel.MaxLength = 32767
        Me.txtKuerzel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKuerzel.Name = "txtKuerzel"
        Me.txtKuerzel.OLEDBConnection = Nothing
        Me.txtKuerzel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKuerzel.SelectOnFocus = True
        Me.txtKuerzel.SelectSQL = ""
        Me.txtKuerzel.Size = New System.Drawing.Size(564, 21)
        Me.txtKuerzel.TabIndex = 3
        Me.txtKuerzel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKuerzel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKuerzel.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKuerzel.TextColor = System.Drawing.Color.Black
        Me.txtKuerzel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKuerzel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKuerzel.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtKuerzel.Value = ""
        Me.txtKuerzel.ValueMember = ""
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
        Me.txtRegion.IsLabelBold = True
        Me.txtRegion.IsLabelVisible = True
        Me.txtRegion.IsMultiLine = False
        Me.txtRegion.IsReadOnly = False
        Me.txtRegion.IsShowActiveBackColor = False
        Me.txtRegion.IsShowReadOnlyBackColor = True
        Me.txtRegion.IsSorted = True
        Me.txtRegion.IsUseAdjustWidthComboBox = True
        Me.txtRegion.Label = "Bezeichnung"
        Me.txtRegion.LabelWidth = 160
        Me.txtRegion.Location = New System.Drawing.Point(3, 64)
        Me.txtRegion.MaxLength = 32767
        Me.txtRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.OLEDBConnection = Nothing
        Me.txtRegion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion.SelectOnFocus = True
        Me.txtRegion.SelectSQL = ""
        Me.txtRegion.Size = New System.Drawing.Size(564, 21)
        Me.txtRegion.TabIndex = 2
        Me.txtRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRegion.TextColor = System.Drawing.Color.Black
        Me.txtRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtRegion.Value = ""
        Me.txtRegion.ValueMember = ""
        '
        'txtGUIDRegion
        '
        Me.txtGUIDRegion.AllowedChars = ""
        Me.txtGUIDRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDRegion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDRegion.BackColor = System.Drawing.Color.White
        Me.txtGUIDRegion.BackGroundColor = System.Drawing.Color.White
        Me.txtGUIDRegion.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDRegion.ButtonTabStop = False
        Me.txtGUIDRegion.ButtonToolTip = ""
        Me.txtGUIDRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDRegion.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGUIDRegion.ContextMenuInt = Nothing
        Me.txtGUIDRegion.DisplayMember = ""
        Me.txtGUIDRegion.DisplayText = ""
        Me.txtGUIDRegion.DropDownWidth = 80
        Me.txtGUIDRegion.EingabeToolTip = ""
        Me.txtGUIDRegion.Einheit = "Label1"
        Me.txtGUIDRegion.EinheitWidth = 30
        Me.txtGUIDRegion.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDRegion.IsButtonEnabled = True
        Me.txtGUIDRegion.IsButtonVisible = False
        Me.txtGUIDRegion.IsCheckForDistinctValues = True
        Me.txtGUIDRegion.IsCheckForListItems = False
        Me.txtGUIDRegion.IsDisableEvents = False
        Me.txtGUIDRegion.IsEinheitVisible = False
        Me.txtGUIDRegion.IsLabelBold = False
        Me.txtGUIDRegion.IsLabelVisible = True
        Me.txtGUIDRegion.IsMultiLine = False
        Me.txtGUIDRegion.IsReadOnly = True
        Me.txtGUIDRegion.IsShowActiveBackColor = False
        Me.txtGUIDRegion.IsShowReadOnlyBackColor = True
        Me.txtGUIDRegion.IsSorted = True
        Me.txtGUIDRegion.IsUseAdjustWidthComboBox = True
        Me.txtGUIDRegion.Label = "GUID-Region"
        Me.txtGUIDRegion.LabelWidth = 160
        Me.txtGUIDRegion.Location = New System.Drawing.Point(3, 37)
        Me.txtGUIDRegion.MaxLength = 32767
        Me.txtGUIDRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDRegion.Name = "txtGUIDRegion"
        Me.txtGUIDRegion.OLEDBConnection = Nothing
        Me.txtGUIDRegion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDRegion.SelectOnFocus = True
        Me.txtGUIDRegion.SelectSQL = ""
        Me.txtGUIDRegion.Size = New System.Drawing.Size(490, 21)
        Me.txtGUIDRegion.TabIndex = 0
        Me.txtGUIDRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDRegion.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGUIDRegion.TextColor = System.Drawing.Color.Black
        Me.txtGUIDRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGUIDRegion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGUIDRegion.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
        Me.txtGUIDRegion.Value = ""
        Me.txtGUIDRegion.ValueMember = ""
        '
        'chkIsVisible
        '
        Me.chkIsVisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsVisible.Location = New System.Drawing.Point(499, 37)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
        Me.chkIsVisible.TabIndex = 1
        Me.chkIsVisible.Values.Text = "Sichtbar"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdOffiziell})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(579, 31)
        Me.Header.TabIndex = 20
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Räumliche Einheit bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'cmdOffiziell
        '
        Me.cmdOffiziell.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdOffiziell.UniqueName = "09D175E28F6043210A9952F36C8FDD54"
        '
        'frmEditRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 449)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRegion"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader

    Friend WithEvents txtGUIDRegion As Standard.Controls.Eingabe

    Friend WithEvents chkIsVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtRegion As Standard.Controls.Eingabe
    Friend WithEvents txtKuerzel As Standard.Controls.Eingabe
    Friend WithEvents chkFlagBirdBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFlagBatBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtRegion_Spanish As Standard.Controls.Eingabe
    Friend WithEvents txtRegion_French As Standard.Controls.Eingabe
    Friend WithEvents txtRegion_English As Standard.Controls.Eingabe
    Friend WithEvents txtRegion_German As Standard.Controls.Eingabe
    Friend WithEvents chkFlagValid As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtEuring As Standard.Controls.Eingabe
    Friend WithEvents txtRegionstyp As Standard.Controls.FilterTextBox
    Friend WithEvents txtZentrale As Standard.Controls.FilterTextBox
    Friend WithEvents txtDatumStart As Standard.Controls.Eingabe
    Friend WithEvents cmdOffiziell As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
