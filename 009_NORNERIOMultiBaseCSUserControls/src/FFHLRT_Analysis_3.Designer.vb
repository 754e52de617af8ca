<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Analysis_3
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFHLRT_Analysis_3))
        Me.cboJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.List_Erhaltungszustand = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.txtEndJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStartJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtLRT = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Panel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdCheckAll_Zustand = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCheckNone_Zustand = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.List_BioGeoReg = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdCheckAll_BioGeoReg = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCheckNone_BioGeoReg = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cboBundesland = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleName = "Zeitraum"
        Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboJahr.AllowedChars = "0123456789"
        Me.cboJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.cboJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboJahr.ButtonImageUser = Nothing
        Me.cboJahr.ButtonTabStop = False
        Me.cboJahr.ButtonToolTip = ""
        Me.cboJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboJahr.ContextMenuInt = Nothing
        Me.cboJahr.DisplayMember = ""
        Me.cboJahr.DisplayText = ""
        Me.cboJahr.DropDownWidth = 80
        Me.cboJahr.EingabeToolTip = ""
        Me.cboJahr.Einheit = "Label1"
        Me.cboJahr.EinheitWidth = 30
        Me.cboJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboJahr.FileDialog_FilterIndex = 1
        Me.cboJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboJahr.FileDialog_ShowNewFolderButton = True
        Me.cboJahr.ForeColor = System.Drawing.Color.Coral
        Me.cboJahr.IsButtonEnabled = True
        Me.cboJahr.IsButtonVisible = False
        Me.cboJahr.IsCheckForDistinctValues = True
        Me.cboJahr.IsCheckForListItems = False
        Me.cboJahr.IsDisableEvents = False
        Me.cboJahr.IsEinheitVisible = False
        Me.cboJahr.IsLabelBold = False
        Me.cboJahr.IsLabelVisible = True
        Me.cboJahr.IsMultiLine = False
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.IsShowActiveBackColor = False
        Me.cboJahr.IsShowReadOnlyBackColor = True
        Me.cboJahr.IsSorted = True
        Me.cboJahr.IsUseAdjustWidthComboBox = True
        Me.cboJahr.Label = "Zeitraum"
        Me.cboJahr.LabelWidth = 100
        Me.cboJahr.Location = New System.Drawing.Point(3, 55)
        Me.cboJahr.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboJahr.MaxLength = 0
        Me.cboJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.OLEDBConnection = Nothing
        Me.cboJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.SelectSQL = ""
        Me.cboJahr.Size = New System.Drawing.Size(243, 21)
        Me.cboJahr.TabIndex = 1
        Me.cboJahr.TagExt = Nothing
        Me.cboJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.cboJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboJahr.TextBackColor = System.Drawing.Color.White
        Me.cboJahr.TextBorderColor = Nothing
        Me.cboJahr.TextColor = System.Drawing.Color.Black
        Me.cboJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboJahr.Value = ""
        Me.cboJahr.ValueMember = ""
        '
        'List_Erhaltungszustand
        '
        Me.List_Erhaltungszustand.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.CustomFixedBorderDotted
        Me.List_Erhaltungszustand.CheckOnClick = True
        Me.List_Erhaltungszustand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_Erhaltungszustand.FormattingEnabled = True
        Me.List_Erhaltungszustand.Items.AddRange(New Object() {"Erhaltungszustand: A", "Erhaltungszustand: B", "Erhaltungszustand: C", "Erhaltungszustand: Ohne Angabe"})
        Me.List_Erhaltungszustand.Location = New System.Drawing.Point(8, 8)
        Me.List_Erhaltungszustand.Name = "List_Erhaltungszustand"
        Me.List_Erhaltungszustand.Size = New System.Drawing.Size(238, 84)
        Me.List_Erhaltungszustand.TabIndex = 0
        '
        'txtEndJahr
        '
        Me.txtEndJahr.AccessibleName = "Endzeitraum:"
        Me.txtEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtEndJahr.AllowedChars = "0123456789"
        Me.txtEndJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEndJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEndJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEndJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEndJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEndJahr.ButtonImageUser = Nothing
        Me.txtEndJahr.ButtonTabStop = False
        Me.txtEndJahr.ButtonToolTip = ""
        Me.txtEndJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEndJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEndJahr.ContextMenuInt = Nothing
        Me.txtEndJahr.DisplayMember = ""
        Me.txtEndJahr.DisplayText = ""
        Me.txtEndJahr.DropDownWidth = 80
        Me.txtEndJahr.EingabeToolTip = ""
        Me.txtEndJahr.Einheit = "Label1"
        Me.txtEndJahr.EinheitWidth = 30
        Me.txtEndJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtEndJahr.FileDialog_FilterIndex = 1
        Me.txtEndJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtEndJahr.FileDialog_ShowNewFolderButton = True
        Me.txtEndJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtEndJahr.IsButtonEnabled = True
        Me.txtEndJahr.IsButtonVisible = False
        Me.txtEndJahr.IsCheckForDistinctValues = True
        Me.txtEndJahr.IsCheckForListItems = False
        Me.txtEndJahr.IsDisableEvents = False
        Me.txtEndJahr.IsEinheitVisible = False
        Me.txtEndJahr.IsLabelBold = False
        Me.txtEndJahr.IsLabelVisible = True
        Me.txtEndJahr.IsMultiLine = False
        Me.txtEndJahr.IsReadOnly = False
        Me.txtEndJahr.IsShowActiveBackColor = False
        Me.txtEndJahr.IsShowReadOnlyBackColor = True
        Me.txtEndJahr.IsSorted = True
        Me.txtEndJahr.IsUseAdjustWidthComboBox = True
        Me.txtEndJahr.Label = "Endzeitraum:"
        Me.txtEndJahr.LabelWidth = 120
        Me.txtEndJahr.Location = New System.Drawing.Point(21, 54)
        Me.txtEndJahr.Margin = New System.Windows.Forms.Padding(0)
        Me.txtEndJahr.MaxLength = 0
        Me.txtEndJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEndJahr.Name = "txtEndJahr"
        Me.txtEndJahr.OLEDBConnection = Nothing
        Me.txtEndJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEndJahr.SelectOnFocus = True
        Me.txtEndJahr.SelectSQL = ""
        Me.txtEndJahr.Size = New System.Drawing.Size(262, 21)
        Me.txtEndJahr.TabIndex = 1
        Me.txtEndJahr.TagExt = Nothing
        Me.txtEndJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEndJahr.TextBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextBorderColor = Nothing
        Me.txtEndJahr.TextColor = System.Drawing.Color.Black
        Me.txtEndJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEndJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEndJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtEndJahr.Value = ""
        Me.txtEndJahr.ValueMember = ""
        '
        'txtStartJahr
        '
        Me.txtStartJahr.AccessibleName = "Startzeitraum:"
        Me.txtStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtStartJahr.AllowedChars = "0123456789"
        Me.txtStartJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartJahr.ButtonImageUser = Nothing
        Me.txtStartJahr.ButtonTabStop = False
        Me.txtStartJahr.ButtonToolTip = ""
        Me.txtStartJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStartJahr.ContextMenuInt = Nothing
        Me.txtStartJahr.DisplayMember = ""
        Me.txtStartJahr.DisplayText = ""
        Me.txtStartJahr.DropDownWidth = 80
        Me.txtStartJahr.EingabeToolTip = ""
        Me.txtStartJahr.Einheit = "Label1"
        Me.txtStartJahr.EinheitWidth = 30
        Me.txtStartJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtStartJahr.FileDialog_FilterIndex = 1
        Me.txtStartJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtStartJahr.FileDialog_ShowNewFolderButton = True
        Me.txtStartJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtStartJahr.IsButtonEnabled = True
        Me.txtStartJahr.IsButtonVisible = False
        Me.txtStartJahr.IsCheckForDistinctValues = True
        Me.txtStartJahr.IsCheckForListItems = False
        Me.txtStartJahr.IsDisableEvents = False
        Me.txtStartJahr.IsEinheitVisible = False
        Me.txtStartJahr.IsLabelBold = False
        Me.txtStartJahr.IsLabelVisible = True
        Me.txtStartJahr.IsMultiLine = False
        Me.txtStartJahr.IsReadOnly = False
        Me.txtStartJahr.IsShowActiveBackColor = False
        Me.txtStartJahr.IsShowReadOnlyBackColor = True
        Me.txtStartJahr.IsSorted = True
        Me.txtStartJahr.IsUseAdjustWidthComboBox = True
        Me.txtStartJahr.Label = "Startzeitraum:"
        Me.txtStartJahr.LabelWidth = 120
        Me.txtStartJahr.Location = New System.Drawing.Point(21, 28)
        Me.txtStartJahr.Margin = New System.Windows.Forms.Padding(0)
        Me.txtStartJahr.MaxLength = 0
        Me.txtStartJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartJahr.Name = "txtStartJahr"
        Me.txtStartJahr.OLEDBConnection = Nothing
        Me.txtStartJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartJahr.SelectOnFocus = True
        Me.txtStartJahr.SelectSQL = ""
        Me.txtStartJahr.Size = New System.Drawing.Size(262, 21)
        Me.txtStartJahr.TabIndex = 0
        Me.txtStartJahr.TagExt = Nothing
        Me.txtStartJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartJahr.TextBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextBorderColor = Nothing
        Me.txtStartJahr.TextColor = System.Drawing.Color.Black
        Me.txtStartJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtStartJahr.Value = ""
        Me.txtStartJahr.ValueMember = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboBundesland)
        Me.Panel1.Controls.Add(Me.txtLRT)
        Me.Panel1.Controls.Add(Me.KryptonHeader2)
        Me.Panel1.Controls.Add(Me.cboJahr)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.SeparatorLowProfile
        Me.Panel1.Size = New System.Drawing.Size(254, 114)
        Me.Panel1.TabIndex = 5
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtLRT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLRT.BackColor = System.Drawing.Color.White
        Me.txtLRT.ButtonTabStop = False
        Me.txtLRT.ButtonToolTip = "LRT auswählen"
        Me.txtLRT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLRT.DataFilter = ""
        Me.txtLRT.DataTable = Nothing
        Me.txtLRT.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtLRT.DisplayMember = ""
        Me.txtLRT.ExcludeSearchColumns = CType(resources.GetObject("txtLRT.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.InfoText = ""
        Me.txtLRT.IsButtonEnabled = True
        Me.txtLRT.IsClosePopupIfNone = True
        Me.txtLRT.IsLabelBold = False
        Me.txtLRT.IsLabelVisible = True
        Me.txtLRT.IsOpenPopupIfNone = True
        Me.txtLRT.IsReadOnly = False
        Me.txtLRT.IsResetTextOnValidate = True
        Me.txtLRT.IsShowActiveBackColor = False
        Me.txtLRT.IsShowAllIfNone = False
        Me.txtLRT.IsShowAllIfOnlyOneLeft = False
        Me.txtLRT.IsShowInfoTextTooltip = False
        Me.txtLRT.IsShowListToolTips = True
        Me.txtLRT.IsShowReadOnlyBackColor = True
        Me.txtLRT.IsSorted = True
        Me.txtLRT.Label = "LRT"
        Me.txtLRT.LabelWidth = 100
        Me.txtLRT.ListTimerInterval = 400
        Me.txtLRT.ListToolTipsDelay = 1000
        Me.txtLRT.ListToolTipsPositionDelta_X = 10
        Me.txtLRT.ListToolTipsPositionDelta_Y = 24
        Me.txtLRT.Location = New System.Drawing.Point(3, 28)
        Me.txtLRT.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.txtLRT.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.OnlySearchColumns = CType(resources.GetObject("txtLRT.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.OwnerForm = Nothing
        Me.txtLRT.PopupMinimumWidth = 300
        Me.txtLRT.SearchInText = True
        Me.txtLRT.SearchInValueMember = True
        Me.txtLRT.SearchOnlyDisplayMember = False
        Me.txtLRT.SelectOnFocus = True
        Me.txtLRT.Size = New System.Drawing.Size(243, 21)
        Me.txtLRT.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLRT.SortedColumn = ""
        Me.txtLRT.TabIndex = 0
        Me.txtLRT.TagExt = Nothing
        Me.txtLRT.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBackColor = System.Drawing.Color.White
        Me.txtLRT.TextBorderColor = Nothing
        Me.txtLRT.TextColor = System.Drawing.Color.Black
        Me.txtLRT.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLRT.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLRT.Ticks = CType(0, Long)
        Me.txtLRT.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtLRT.Value = ""
        Me.txtLRT.ValueMember = ""
        Me.txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.WatermarkText = ""
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(254, 22)
        Me.KryptonHeader2.TabIndex = 0
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Optionen"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.KryptonPanel1)
        Me.Panel3.Controls.Add(Me.KryptonHeader3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 114)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.SeparatorLowProfile
        Me.Panel3.Size = New System.Drawing.Size(254, 122)
        Me.Panel3.TabIndex = 5
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.List_Erhaltungszustand)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 22)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(8)
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.SeparatorLowProfile
        Me.KryptonPanel1.Size = New System.Drawing.Size(254, 100)
        Me.KryptonPanel1.TabIndex = 1
        '
        'KryptonHeader3
        '
        Me.KryptonHeader3.AllowButtonSpecToolTips = True
        Me.KryptonHeader3.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdCheckAll_Zustand, Me.cmdCheckNone_Zustand})
        Me.KryptonHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader3.Name = "KryptonHeader3"
        Me.KryptonHeader3.Size = New System.Drawing.Size(254, 22)
        Me.KryptonHeader3.TabIndex = 0
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Erhaltungszustand"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'cmdCheckAll_Zustand
        '
        Me.cmdCheckAll_Zustand.ToolTipTitle = "Alle Einträge auswählen"
        Me.cmdCheckAll_Zustand.UniqueName = "E9E8C79A38B64CFCCBB8842445CA52BB"
        '
        'cmdCheckNone_Zustand
        '
        Me.cmdCheckNone_Zustand.ToolTipTitle = "Keine Einträge auswählen"
        Me.cmdCheckNone_Zustand.UniqueName = "841E2ECED43240BD08807F9DF9801102"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonPanel3)
        Me.KryptonPanel2.Controls.Add(Me.KryptonHeader1)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 236)
        Me.KryptonPanel2.Margin = New System.Windows.Forms.Padding(2)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.SeparatorLowProfile
        Me.KryptonPanel2.Size = New System.Drawing.Size(254, 229)
        Me.KryptonPanel2.TabIndex = 6
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.List_BioGeoReg)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 22)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.Padding = New System.Windows.Forms.Padding(8)
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.SeparatorLowProfile
        Me.KryptonPanel3.Size = New System.Drawing.Size(254, 207)
        Me.KryptonPanel3.TabIndex = 1
        '
        'List_BioGeoReg
        '
        Me.List_BioGeoReg.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.CustomFixedBorderDotted
        Me.List_BioGeoReg.CheckOnClick = True
        Me.List_BioGeoReg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_BioGeoReg.FormattingEnabled = True
        Me.List_BioGeoReg.Items.AddRange(New Object() {"Atlantisch", "Kontinental", "Alpin"})
        Me.List_BioGeoReg.Location = New System.Drawing.Point(8, 8)
        Me.List_BioGeoReg.Name = "List_BioGeoReg"
        Me.List_BioGeoReg.Size = New System.Drawing.Size(238, 191)
        Me.List_BioGeoReg.TabIndex = 0
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.AllowButtonSpecToolTips = True
        Me.KryptonHeader1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdCheckAll_BioGeoReg, Me.cmdCheckNone_BioGeoReg})
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(254, 22)
        Me.KryptonHeader1.TabIndex = 0
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Biogeographische Region"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'cmdCheckAll_BioGeoReg
        '
        Me.cmdCheckAll_BioGeoReg.ToolTipTitle = "Alle Einträge auswählen"
        Me.cmdCheckAll_BioGeoReg.UniqueName = "E9E8C79A38B64CFCCBB8842445CA52BB"
        '
        'cmdCheckNone_BioGeoReg
        '
        Me.cmdCheckNone_BioGeoReg.ToolTipTitle = "Keine Einträge auswählen"
        Me.cmdCheckNone_BioGeoReg.UniqueName = "841E2ECED43240BD08807F9DF9801102"
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBundesland.AllowedChars = ""
        Me.cboBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBundesland.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBundesland.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBundesland.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBundesland.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBundesland.ButtonImageUser = Nothing
        Me.cboBundesland.ButtonTabStop = False
        Me.cboBundesland.ButtonToolTip = ""
        Me.cboBundesland.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBundesland.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboBundesland.ContextMenuInt = Nothing
        Me.cboBundesland.DisplayMember = ""
        Me.cboBundesland.DisplayText = ""
        Me.cboBundesland.DropDownWidth = 80
        Me.cboBundesland.EingabeToolTip = ""
        Me.cboBundesland.Einheit = "Label1"
        Me.cboBundesland.EinheitWidth = 30
        Me.cboBundesland.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBundesland.FileDialog_FilterIndex = 1
        Me.cboBundesland.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBundesland.FileDialog_ShowNewFolderButton = True
        Me.cboBundesland.ForeColor = System.Drawing.Color.Coral
        Me.cboBundesland.IsButtonEnabled = True
        Me.cboBundesland.IsButtonVisible = False
        Me.cboBundesland.IsCheckForDistinctValues = True
        Me.cboBundesland.IsCheckForListItems = False
        Me.cboBundesland.IsDisableEvents = False
        Me.cboBundesland.IsEinheitVisible = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = True
        Me.cboBundesland.IsMultiLine = False
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.IsShowActiveBackColor = False
        Me.cboBundesland.IsShowReadOnlyBackColor = True
        Me.cboBundesland.IsSorted = True
        Me.cboBundesland.IsUseAdjustWidthComboBox = True
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.LabelWidth = 100
        Me.cboBundesland.Location = New System.Drawing.Point(3, 82)
        Me.cboBundesland.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.cboBundesland.MaxLength = 0
        Me.cboBundesland.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.OLEDBConnection = Nothing
        Me.cboBundesland.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBundesland.SelectOnFocus = True
        Me.cboBundesland.SelectSQL = ""
        Me.cboBundesland.Size = New System.Drawing.Size(243, 21)
        Me.cboBundesland.TabIndex = 2
        Me.cboBundesland.TagExt = Nothing
        Me.cboBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBundesland.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBorderColor = Nothing
        Me.cboBundesland.TextColor = System.Drawing.Color.Black
        Me.cboBundesland.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBundesland.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBundesland.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboBundesland.Value = ""
        Me.cboBundesland.ValueMember = ""
        '
        'FFHLRT_Analysis_3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FFHLRT_Analysis_3"
        Me.Size = New System.Drawing.Size(254, 465)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboJahr As Standard.Controls.Eingabe
    Friend WithEvents List_Erhaltungszustand As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents txtEndJahr As Standard.Controls.Eingabe
    Friend WithEvents txtStartJahr As Standard.Controls.Eingabe
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdCheckAll_Zustand As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCheckNone_Zustand As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtLRT As Standard.Controls.FilterTextBox
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents List_BioGeoReg As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCheckAll_BioGeoReg As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCheckNone_BioGeoReg As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cboBundesland As Standard.Controls.Eingabe
End Class
