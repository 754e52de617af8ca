<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtAllgemein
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlReferenzEditArtAllgemein))
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PropertyGrid = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.PanelLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArtSubgenus = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPfad = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTaxaStatus = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArtenTyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSecundum = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArtKuerzel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAutor = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdSave = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCommit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.tlpMain)
        Me.PanelMain.Controls.Add(Me.Header)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.PanelMain.Size = New System.Drawing.Size(821, 279)
        Me.PanelMain.TabIndex = 0
        '
        'tlpMain
        '
        Me.tlpMain.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.PropertyGrid, 1, 0)
        Me.tlpMain.Controls.Add(Me.PanelLeft, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 26)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.tlpMain.Size = New System.Drawing.Size(821, 250)
        Me.tlpMain.TabIndex = 8
        '
        'PropertyGrid
        '
        Me.PropertyGrid.BackColor = System.Drawing.SystemColors.Control
        '
        '
        '
        Me.PropertyGrid.DocCommentDescription.AccessibleName = ""
        Me.PropertyGrid.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGrid.DocCommentDescription.Name = ""
        Me.PropertyGrid.DocCommentDescription.Size = New System.Drawing.Size(0, 37)
        Me.PropertyGrid.DocCommentDescription.TabIndex = 1
        Me.PropertyGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.PropertyGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid.DocCommentTitle.Name = ""
        Me.PropertyGrid.DocCommentTitle.Size = New System.Drawing.Size(0, 15)
        Me.PropertyGrid.DocCommentTitle.TabIndex = 0
        Me.PropertyGrid.DocCommentTitle.UseMnemonic = False
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.HelpVisible = False
        Me.PropertyGrid.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGrid.Location = New System.Drawing.Point(413, 6)
        Me.PropertyGrid.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.SelectedObject = resources.GetObject("PropertyGrid.SelectedObject")
        Me.PropertyGrid.ShowCustomProperties = True
        Me.PropertyGrid.Size = New System.Drawing.Size(405, 241)
        Me.PropertyGrid.TabIndex = 3
        Me.PropertyGrid.ToolbarVisible = False
        '
        '
        '
        Me.PropertyGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGrid.ToolStrip.AllowMerge = False
        Me.PropertyGrid.ToolStrip.AutoSize = False
        Me.PropertyGrid.ToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.PropertyGrid.ToolStrip.CanOverflow = False
        Me.PropertyGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGrid.ToolStrip.Name = ""
        Me.PropertyGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGrid.ToolStrip.Size = New System.Drawing.Size(622, 25)
        Me.PropertyGrid.ToolStrip.TabIndex = 1
        Me.PropertyGrid.ToolStrip.TabStop = True
        Me.PropertyGrid.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGrid.ToolStrip.Visible = False
        Me.PropertyGrid.Visible = False
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.txtArtSubgenus)
        Me.PanelLeft.Controls.Add(Me.txtPfad)
        Me.PanelLeft.Controls.Add(Me.txtArtWissenschaftlich)
        Me.PanelLeft.Controls.Add(Me.txtTaxaStatus)
        Me.PanelLeft.Controls.Add(Me.txtArtenTyp)
        Me.PanelLeft.Controls.Add(Me.txtSecundum)
        Me.PanelLeft.Controls.Add(Me.txtArtKuerzel)
        Me.PanelLeft.Controls.Add(Me.txtArtDeutsch)
        Me.PanelLeft.Controls.Add(Me.txtAutor)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.PanelLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.PanelLeft.Size = New System.Drawing.Size(410, 250)
        Me.PanelLeft.TabIndex = 8
        '
        'txtArtSubgenus
        '
        Me.txtArtSubgenus.AllowedChars = ""
        Me.txtArtSubgenus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtSubgenus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtSubgenus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtSubgenus.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtSubgenus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtSubgenus.ButtonImageUser = Nothing
        Me.txtArtSubgenus.ButtonTabStop = False
        Me.txtArtSubgenus.ButtonToolTip = "Art mit Untergattung ändern"
        Me.txtArtSubgenus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtSubgenus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtSubgenus.ContextMenuInt = Nothing
        Me.txtArtSubgenus.DisplayMember = ""
        Me.txtArtSubgenus.DisplayText = ""
        Me.txtArtSubgenus.DropDownWidth = 80
        Me.txtArtSubgenus.EingabeToolTip = ""
        Me.txtArtSubgenus.Einheit = "Label1"
        Me.txtArtSubgenus.EinheitWidth = 30
        Me.txtArtSubgenus.ForeColor = System.Drawing.Color.Coral
        Me.txtArtSubgenus.IsButtonEnabled = True
        Me.txtArtSubgenus.IsButtonVisible = True
        Me.txtArtSubgenus.IsCheckForDistinctValues = True
        Me.txtArtSubgenus.IsCheckForListItems = False
        Me.txtArtSubgenus.IsDisableEvents = False
        Me.txtArtSubgenus.IsEinheitVisible = False
        Me.txtArtSubgenus.IsLabelBold = False
        Me.txtArtSubgenus.IsLabelVisible = True
        Me.txtArtSubgenus.IsMultiLine = False
        Me.txtArtSubgenus.IsReadOnly = True
        Me.txtArtSubgenus.IsShowActiveBackColor = False
        Me.txtArtSubgenus.IsShowReadOnlyBackColor = True
        Me.txtArtSubgenus.IsSorted = True
        Me.txtArtSubgenus.IsUseAdjustWidthComboBox = True
        Me.txtArtSubgenus.Label = "Art mit Untergattung"
        Me.txtArtSubgenus.LabelWidth = 160
        Me.txtArtSubgenus.Location = New System.Drawing.Point(0, 60)
        Me.txtArtSubgenus.MaxLength = 32767
        Me.txtArtSubgenus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtSubgenus.Name = "txtArtSubgenus"
        Me.txtArtSubgenus.OLEDBConnection = Nothing
        Me.txtArtSubgenus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtSubgenus.SelectOnFocus = True
        Me.txtArtSubgenus.SelectSQL = ""
        Me.txtArtSubgenus.Size = New System.Drawing.Size(410, 21)
        Me.txtArtSubgenus.TabIndex = 2
        Me.txtArtSubgenus.TagExt = Nothing
        Me.txtArtSubgenus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtSubgenus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtSubgenus.TextBackColor = System.Drawing.Color.White
        Me.txtArtSubgenus.TextColor = System.Drawing.Color.Black
        Me.txtArtSubgenus.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtArtSubgenus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtSubgenus.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtSubgenus.Value = ""
        Me.txtArtSubgenus.ValueMember = ""
        '
        'txtPfad
        '
        Me.txtPfad.AllowedChars = ""
        Me.txtPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPfad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPfad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPfad.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPfad.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPfad.ButtonImageUser = Nothing
        Me.txtPfad.ButtonTabStop = False
        Me.txtPfad.ButtonToolTip = ""
        Me.txtPfad.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPfad.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPfad.ContextMenuInt = Nothing
        Me.txtPfad.DisplayMember = ""
        Me.txtPfad.DisplayText = ""
        Me.txtPfad.DropDownWidth = 80
        Me.txtPfad.EingabeToolTip = ""
        Me.txtPfad.Einheit = "Label1"
        Me.txtPfad.EinheitWidth = 30
        Me.txtPfad.ForeColor = System.Drawing.Color.Coral
        Me.txtPfad.IsButtonEnabled = True
        Me.txtPfad.IsButtonVisible = False
        Me.txtPfad.IsCheckForDistinctValues = True
        Me.txtPfad.IsCheckForListItems = False
        Me.txtPfad.IsDisableEvents = False
        Me.txtPfad.IsEinheitVisible = False
        Me.txtPfad.IsLabelBold = False
        Me.txtPfad.IsLabelVisible = True
        Me.txtPfad.IsMultiLine = False
        Me.txtPfad.IsReadOnly = True
        Me.txtPfad.IsShowActiveBackColor = False
        Me.txtPfad.IsShowReadOnlyBackColor = True
        Me.txtPfad.IsSorted = True
        Me.txtPfad.IsUseAdjustWidthComboBox = True
        Me.txtPfad.Label = "Pfad"
        Me.txtPfad.LabelWidth = 160
        Me.txtPfad.Location = New System.Drawing.Point(0, 6)
        Me.txtPfad.MaxLength = 32767
        Me.txtPfad.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPfad.Name = "txtPfad"
        Me.txtPfad.OLEDBConnection = Nothing
        Me.txtPfad.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPfad.SelectOnFocus = True
        Me.txtPfad.SelectSQL = ""
        Me.txtPfad.Size = New System.Drawing.Size(410, 21)
        Me.txtPfad.TabIndex = 0
        Me.txtPfad.TagExt = Nothing
        Me.txtPfad.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPfad.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPfad.TextBackColor = System.Drawing.Color.White
        Me.txtPfad.TextColor = System.Drawing.Color.Black
        Me.txtPfad.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtPfad.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtPfad.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPfad.Value = ""
        Me.txtPfad.ValueMember = ""
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AllowedChars = ""
        Me.txtArtWissenschaftlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtWissenschaftlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtWissenschaftlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtWissenschaftlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtWissenschaftlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtWissenschaftlich.ButtonImageUser = Nothing
        Me.txtArtWissenschaftlich.ButtonTabStop = False
        Me.txtArtWissenschaftlich.ButtonToolTip = "Art Wissenschaftlich ändern"
        Me.txtArtWissenschaftlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtWissenschaftlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtWissenschaftlich.ContextMenuInt = Nothing
        Me.txtArtWissenschaftlich.DisplayMember = ""
        Me.txtArtWissenschaftlich.DisplayText = ""
        Me.txtArtWissenschaftlich.DropDownWidth = 80
        Me.txtArtWissenschaftlich.EingabeToolTip = ""
        Me.txtArtWissenschaftlich.Einheit = "Label1"
        Me.txtArtWissenschaftlich.EinheitWidth = 30
        Me.txtArtWissenschaftlich.ForeColor = System.Drawing.Color.Coral
        Me.txtArtWissenschaftlich.IsButtonEnabled = True
        Me.txtArtWissenschaftlich.IsButtonVisible = True
        Me.txtArtWissenschaftlich.IsCheckForDistinctValues = True
        Me.txtArtWissenschaftlich.IsCheckForListItems = False
        Me.txtArtWissenschaftlich.IsDisableEvents = False
        Me.txtArtWissenschaftlich.IsEinheitVisible = False
        Me.txtArtWissenschaftlich.IsLabelBold = False
        Me.txtArtWissenschaftlich.IsLabelVisible = True
        Me.txtArtWissenschaftlich.IsMultiLine = False
        Me.txtArtWissenschaftlich.IsReadOnly = True
        Me.txtArtWissenschaftlich.IsShowActiveBackColor = False
        Me.txtArtWissenschaftlich.IsShowReadOnlyBackColor = True
        Me.txtArtWissenschaftlich.IsSorted = True
        Me.txtArtWissenschaftlich.IsUseAdjustWidthComboBox = True
        Me.txtArtWissenschaftlich.Label = "Art Wissenschaftlich"
        Me.txtArtWissenschaftlich.LabelWidth = 160
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(0, 33)
        Me.txtArtWissenschaftlich.MaxLength = 32767
        Me.txtArtWissenschaftlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.OLEDBConnection = Nothing
        Me.txtArtWissenschaftlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.SelectSQL = ""
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(410, 21)
        Me.txtArtWissenschaftlich.TabIndex = 1
        Me.txtArtWissenschaftlich.TagExt = Nothing
        Me.txtArtWissenschaftlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtWissenschaftlich.TextBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtWissenschaftlich.Value = ""
        Me.txtArtWissenschaftlich.ValueMember = ""
        '
        'txtTaxaStatus
        '
        Me.txtTaxaStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaxaStatus.ButtonTabStop = False
        Me.txtTaxaStatus.ButtonToolTip = "Taxon-Status auswählen..."
        Me.txtTaxaStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTaxaStatus.DataFilter = ""
        Me.txtTaxaStatus.DataTable = Nothing
        Me.txtTaxaStatus.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtTaxaStatus.DisplayMember = ""
        Me.txtTaxaStatus.ExcludeSearchColumns = CType(resources.GetObject("txtTaxaStatus.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTaxaStatus.InfoText = ""
        Me.txtTaxaStatus.IsButtonEnabled = True
        Me.txtTaxaStatus.IsClosePopupIfNone = True
        Me.txtTaxaStatus.IsLabelBold = False
        Me.txtTaxaStatus.IsLabelVisible = True
        Me.txtTaxaStatus.IsOpenPopupIfNone = True
        Me.txtTaxaStatus.IsReadOnly = False
        Me.txtTaxaStatus.IsResetTextOnValidate = True
        Me.txtTaxaStatus.IsShowActiveBackColor = False
        Me.txtTaxaStatus.IsShowAllIfNone = True
        Me.txtTaxaStatus.IsShowAllIfOnlyOneLeft = True
        Me.txtTaxaStatus.IsShowInfoTextTooltip = False
        Me.txtTaxaStatus.IsShowListToolTips = True
        Me.txtTaxaStatus.IsShowReadOnlyBackColor = True
        Me.txtTaxaStatus.IsSorted = True
        Me.txtTaxaStatus.Label = "Taxon-Status"
        Me.txtTaxaStatus.LabelWidth = 160
        Me.txtTaxaStatus.ListTimerInterval = 400
        Me.txtTaxaStatus.ListToolTipsDelay = 1000
        Me.txtTaxaStatus.ListToolTipsPositionDelta_X = 10
        Me.txtTaxaStatus.ListToolTipsPositionDelta_Y = 24
        Me.txtTaxaStatus.Location = New System.Drawing.Point(0, 222)
        Me.txtTaxaStatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTaxaStatus.Name = "txtTaxaStatus"
        Me.txtTaxaStatus.OnlySearchColumns = CType(resources.GetObject("txtTaxaStatus.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTaxaStatus.OwnerForm = Nothing
        Me.txtTaxaStatus.PopupMinimumWidth = 300
        Me.txtTaxaStatus.SearchInText = True
        Me.txtTaxaStatus.SearchInValueMember = True
        Me.txtTaxaStatus.SearchOnlyDisplayMember = False
        Me.txtTaxaStatus.SelectOnFocus = True
        Me.txtTaxaStatus.Size = New System.Drawing.Size(410, 21)
        Me.txtTaxaStatus.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtTaxaStatus.SortedColumn = ""
        Me.txtTaxaStatus.TabIndex = 8
        Me.txtTaxaStatus.TagExt = Nothing
        Me.txtTaxaStatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTaxaStatus.TextBackColor = System.Drawing.Color.White
        Me.txtTaxaStatus.TextColor = System.Drawing.Color.Black
        Me.txtTaxaStatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTaxaStatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTaxaStatus.Ticks = CType(0, Long)
        Me.txtTaxaStatus.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtTaxaStatus.Value = ""
        Me.txtTaxaStatus.ValueMember = ""
        Me.txtTaxaStatus.VisibleColumns = CType(resources.GetObject("txtTaxaStatus.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtTaxaStatus.WatermarkText = ""
        '
        'txtArtenTyp
        '
        Me.txtArtenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtenTyp.ButtonTabStop = False
        Me.txtArtenTyp.ButtonToolTip = "Taxon-Typ auswählen..."
        Me.txtArtenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtenTyp.DataFilter = ""
        Me.txtArtenTyp.DataTable = Nothing
        Me.txtArtenTyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtArtenTyp.DisplayMember = ""
        Me.txtArtenTyp.ExcludeSearchColumns = CType(resources.GetObject("txtArtenTyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.InfoText = ""
        Me.txtArtenTyp.IsButtonEnabled = True
        Me.txtArtenTyp.IsClosePopupIfNone = True
        Me.txtArtenTyp.IsLabelBold = False
        Me.txtArtenTyp.IsLabelVisible = True
        Me.txtArtenTyp.IsOpenPopupIfNone = True
        Me.txtArtenTyp.IsReadOnly = False
        Me.txtArtenTyp.IsResetTextOnValidate = True
        Me.txtArtenTyp.IsShowActiveBackColor = False
        Me.txtArtenTyp.IsShowAllIfNone = True
        Me.txtArtenTyp.IsShowAllIfOnlyOneLeft = True
        Me.txtArtenTyp.IsShowInfoTextTooltip = False
        Me.txtArtenTyp.IsShowListToolTips = True
        Me.txtArtenTyp.IsShowReadOnlyBackColor = True
        Me.txtArtenTyp.IsSorted = True
        Me.txtArtenTyp.Label = "Taxon-Typ"
        Me.txtArtenTyp.LabelWidth = 160
        Me.txtArtenTyp.ListTimerInterval = 400
        Me.txtArtenTyp.ListToolTipsDelay = 1000
        Me.txtArtenTyp.ListToolTipsPositionDelta_X = 10
        Me.txtArtenTyp.ListToolTipsPositionDelta_Y = 24
        Me.txtArtenTyp.Location = New System.Drawing.Point(0, 195)
        Me.txtArtenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtenTyp.Name = "txtArtenTyp"
        Me.txtArtenTyp.OnlySearchColumns = CType(resources.GetObject("txtArtenTyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.OwnerForm = Nothing
        Me.txtArtenTyp.PopupMinimumWidth = 300
        Me.txtArtenTyp.SearchInText = True
        Me.txtArtenTyp.SearchInValueMember = True
        Me.txtArtenTyp.SearchOnlyDisplayMember = False
        Me.txtArtenTyp.SelectOnFocus = True
        Me.txtArtenTyp.Size = New System.Drawing.Size(410, 21)
        Me.txtArtenTyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArtenTyp.SortedColumn = ""
        Me.txtArtenTyp.TabIndex = 7
        Me.txtArtenTyp.TagExt = Nothing
        Me.txtArtenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtenTyp.TextBackColor = System.Drawing.Color.White
        Me.txtArtenTyp.TextColor = System.Drawing.Color.Black
        Me.txtArtenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtenTyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtenTyp.Ticks = CType(0, Long)
        Me.txtArtenTyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtArtenTyp.Value = ""
        Me.txtArtenTyp.ValueMember = ""
        Me.txtArtenTyp.VisibleColumns = CType(resources.GetObject("txtArtenTyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.WatermarkText = ""
        '
        'txtSecundum
        '
        Me.txtSecundum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSecundum.ButtonTabStop = False
        Me.txtSecundum.ButtonToolTip = "Secundum auswählen..."
        Me.txtSecundum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSecundum.DataFilter = ""
        Me.txtSecundum.DataTable = Nothing
        Me.txtSecundum.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.AlwaysWithAllRecords
        Me.txtSecundum.DisplayMember = ""
        Me.txtSecundum.ExcludeSearchColumns = CType(resources.GetObject("txtSecundum.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSecundum.InfoText = ""
        Me.txtSecundum.IsButtonEnabled = True
        Me.txtSecundum.IsClosePopupIfNone = True
        Me.txtSecundum.IsLabelBold = False
        Me.txtSecundum.IsLabelVisible = True
        Me.txtSecundum.IsOpenPopupIfNone = True
        Me.txtSecundum.IsReadOnly = False
        Me.txtSecundum.IsResetTextOnValidate = True
        Me.txtSecundum.IsShowActiveBackColor = False
        Me.txtSecundum.IsShowAllIfNone = True
        Me.txtSecundum.IsShowAllIfOnlyOneLeft = True
        Me.txtSecundum.IsShowInfoTextTooltip = False
        Me.txtSecundum.IsShowListToolTips = True
        Me.txtSecundum.IsShowReadOnlyBackColor = True
        Me.txtSecundum.IsSorted = True
        Me.txtSecundum.Label = "Secundum"
        Me.txtSecundum.LabelWidth = 160
        Me.txtSecundum.ListTimerInterval = 400
        Me.txtSecundum.ListToolTipsDelay = 1000
        Me.txtSecundum.ListToolTipsPositionDelta_X = 10
        Me.txtSecundum.ListToolTipsPositionDelta_Y = 24
        Me.txtSecundum.Location = New System.Drawing.Point(0, 168)
        Me.txtSecundum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSecundum.Name = "txtSecundum"
        Me.txtSecundum.OnlySearchColumns = CType(resources.GetObject("txtSecundum.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSecundum.OwnerForm = Nothing
        Me.txtSecundum.PopupMinimumWidth = 300
        Me.txtSecundum.SearchInText = True
        Me.txtSecundum.SearchInValueMember = True
        Me.txtSecundum.SearchOnlyDisplayMember = False
        Me.txtSecundum.SelectOnFocus = True
        Me.txtSecundum.Size = New System.Drawing.Size(410, 21)
        Me.txtSecundum.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSecundum.SortedColumn = ""
        Me.txtSecundum.TabIndex = 6
        Me.txtSecundum.TagExt = Nothing
        Me.txtSecundum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSecundum.TextBackColor = System.Drawing.Color.White
        Me.txtSecundum.TextColor = System.Drawing.Color.Black
        Me.txtSecundum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSecundum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSecundum.Ticks = CType(0, Long)
        Me.txtSecundum.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtSecundum.Value = ""
        Me.txtSecundum.ValueMember = ""
        Me.txtSecundum.VisibleColumns = CType(resources.GetObject("txtSecundum.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSecundum.WatermarkText = ""
        '
        'txtArtKuerzel
        '
        Me.txtArtKuerzel.AllowedChars = ""
        Me.txtArtKuerzel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtKuerzel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtKuerzel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtKuerzel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtKuerzel.ButtonImageUser = Nothing
        Me.txtArtKuerzel.ButtonTabStop = False
        Me.txtArtKuerzel.ButtonToolTip = ""
        Me.txtArtKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtKuerzel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtKuerzel.ContextMenuInt = Nothing
        Me.txtArtKuerzel.DisplayMember = ""
        Me.txtArtKuerzel.DisplayText = ""
        Me.txtArtKuerzel.DropDownWidth = 80
        Me.txtArtKuerzel.EingabeToolTip = ""
        Me.txtArtKuerzel.Einheit = "Label1"
        Me.txtArtKuerzel.EinheitWidth = 30
        Me.txtArtKuerzel.ForeColor = System.Drawing.Color.Coral
        Me.txtArtKuerzel.IsButtonEnabled = True
        Me.txtArtKuerzel.IsButtonVisible = False
        Me.txtArtKuerzel.IsCheckForDistinctValues = True
        Me.txtArtKuerzel.IsCheckForListItems = False
        Me.txtArtKuerzel.IsDisableEvents = False
        Me.txtArtKuerzel.IsEinheitVisible = False
        Me.txtArtKuerzel.IsLabelBold = False
        Me.txtArtKuerzel.IsLabelVisible = True
        Me.txtArtKuerzel.IsMultiLine = False
        Me.txtArtKuerzel.IsReadOnly = False
        Me.txtArtKuerzel.IsShowActiveBackColor = False
        Me.txtArtKuerzel.IsShowReadOnlyBackColor = True
        Me.txtArtKuerzel.IsSorted = True
        Me.txtArtKuerzel.IsUseAdjustWidthComboBox = True
        Me.txtArtKuerzel.Label = "Art Kürzel"
        Me.txtArtKuerzel.LabelWidth = 160
        Me.txtArtKuerzel.Location = New System.Drawing.Point(0, 141)
        Me.txtArtKuerzel.MaxLength = 32767
        Me.txtArtKuerzel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtKuerzel.Name = "txtArtKuerzel"
        Me.txtArtKuerzel.OLEDBConnection = Nothing
        Me.txtArtKuerzel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtKuerzel.SelectOnFocus = True
        Me.txtArtKuerzel.SelectSQL = ""
        Me.txtArtKuerzel.Size = New System.Drawing.Size(410, 21)
        Me.txtArtKuerzel.TabIndex = 5
        Me.txtArtKuerzel.TagExt = Nothing
        Me.txtArtKuerzel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtKuerzel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtKuerzel.TextBackColor = System.Drawing.Color.White
        Me.txtArtKuerzel.TextColor = System.Drawing.Color.Black
        Me.txtArtKuerzel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtKuerzel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtKuerzel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtKuerzel.Value = ""
        Me.txtArtKuerzel.ValueMember = ""
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AllowedChars = ""
        Me.txtArtDeutsch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtDeutsch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtDeutsch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtDeutsch.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtDeutsch.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtDeutsch.ButtonImageUser = Nothing
        Me.txtArtDeutsch.ButtonTabStop = False
        Me.txtArtDeutsch.ButtonToolTip = "Art Deutsch ändern"
        Me.txtArtDeutsch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtDeutsch.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtDeutsch.ContextMenuInt = Nothing
        Me.txtArtDeutsch.DisplayMember = ""
        Me.txtArtDeutsch.DisplayText = ""
        Me.txtArtDeutsch.DropDownWidth = 80
        Me.txtArtDeutsch.EingabeToolTip = ""
        Me.txtArtDeutsch.Einheit = "Label1"
        Me.txtArtDeutsch.EinheitWidth = 30
        Me.txtArtDeutsch.ForeColor = System.Drawing.Color.Coral
        Me.txtArtDeutsch.IsButtonEnabled = True
        Me.txtArtDeutsch.IsButtonVisible = True
        Me.txtArtDeutsch.IsCheckForDistinctValues = True
        Me.txtArtDeutsch.IsCheckForListItems = False
        Me.txtArtDeutsch.IsDisableEvents = False
        Me.txtArtDeutsch.IsEinheitVisible = False
        Me.txtArtDeutsch.IsLabelBold = False
        Me.txtArtDeutsch.IsLabelVisible = True
        Me.txtArtDeutsch.IsMultiLine = False
        Me.txtArtDeutsch.IsReadOnly = True
        Me.txtArtDeutsch.IsShowActiveBackColor = False
        Me.txtArtDeutsch.IsShowReadOnlyBackColor = True
        Me.txtArtDeutsch.IsSorted = True
        Me.txtArtDeutsch.IsUseAdjustWidthComboBox = True
        Me.txtArtDeutsch.Label = "Art Deutsch"
        Me.txtArtDeutsch.LabelWidth = 160
        Me.txtArtDeutsch.Location = New System.Drawing.Point(0, 114)
        Me.txtArtDeutsch.MaxLength = 32767
        Me.txtArtDeutsch.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.OLEDBConnection = Nothing
        Me.txtArtDeutsch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.SelectSQL = ""
        Me.txtArtDeutsch.Size = New System.Drawing.Size(410, 21)
        Me.txtArtDeutsch.TabIndex = 4
        Me.txtArtDeutsch.TagExt = Nothing
        Me.txtArtDeutsch.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtDeutsch.TextBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtDeutsch.Value = ""
        Me.txtArtDeutsch.ValueMember = ""
        '
        'txtAutor
        '
        Me.txtAutor.AllowedChars = ""
        Me.txtAutor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAutor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAutor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAutor.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAutor.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAutor.ButtonImageUser = Nothing
        Me.txtAutor.ButtonTabStop = False
        Me.txtAutor.ButtonToolTip = ""
        Me.txtAutor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAutor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAutor.ContextMenuInt = Nothing
        Me.txtAutor.DisplayMember = ""
        Me.txtAutor.DisplayText = ""
        Me.txtAutor.DropDownWidth = 80
        Me.txtAutor.EingabeToolTip = ""
        Me.txtAutor.Einheit = "Label1"
        Me.txtAutor.EinheitWidth = 30
        Me.txtAutor.ForeColor = System.Drawing.Color.Coral
        Me.txtAutor.IsButtonEnabled = True
        Me.txtAutor.IsButtonVisible = False
        Me.txtAutor.IsCheckForDistinctValues = True
        Me.txtAutor.IsCheckForListItems = False
        Me.txtAutor.IsDisableEvents = False
        Me.txtAutor.IsEinheitVisible = False
        Me.txtAutor.IsLabelBold = False
        Me.txtAutor.IsLabelVisible = True
        Me.txtAutor.IsMultiLine = False
        Me.txtAutor.IsReadOnly = False
        Me.txtAutor.IsShowActiveBackColor = False
        Me.txtAutor.IsShowReadOnlyBackColor = True
        Me.txtAutor.IsSorted = True
        Me.txtAutor.IsUseAdjustWidthComboBox = True
        Me.txtAutor.Label = "Autor"
        Me.txtAutor.LabelWidth = 160
        Me.txtAutor.Location = New System.Drawing.Point(0, 87)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.OLEDBConnection = Nothing
        Me.txtAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.SelectSQL = ""
        Me.txtAutor.Size = New System.Drawing.Size(410, 21)
        Me.txtAutor.TabIndex = 3
        Me.txtAutor.TagExt = Nothing
        Me.txtAutor.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAutor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAutor.TextBackColor = System.Drawing.Color.White
        Me.txtAutor.TextColor = System.Drawing.Color.Black
        Me.txtAutor.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAutor.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAutor.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAutor.Value = ""
        Me.txtAutor.ValueMember = ""
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdSave, Me.cmdCommit, Me.cmdCancel})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(821, 26)
        Me.Header.TabIndex = 6
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Allgemeine Daten"
        Me.Header.Values.Image = Nothing
        '
        'cmdSave
        '
        Me.cmdSave.Image = My.Resources.Resources.add
        Me.cmdSave.ToolTipTitle = "Daten speichern"
        Me.cmdSave.UniqueName = "2D739687FDFD4DCC8E84E6AC6FE0CE03"
        '
        'cmdCommit
        '
        Me.cmdCommit.Image = My.Resources.Resources.add
        Me.cmdCommit.ToolTipTitle = "Änderungen veröffentlichen"
        Me.cmdCommit.UniqueName = "C00C99F603F44912BC9D7913BC64259D"
        '
        'cmdCancel
        '
        Me.cmdCancel.Image = My.Resources.Resources.add
        Me.cmdCancel.ToolTipTitle = "Änderungen verwerfen"
        Me.cmdCancel.UniqueName = "C7EB67EABB634DABBF90E49665E3BD58"
        '
        'ctlReferenzEditArtAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlReferenzEditArtAllgemein"
        Me.Size = New System.Drawing.Size(821, 279)
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCommit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtArtKuerzel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdSave As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtSecundum As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtArtenTyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtTaxaStatus As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtPfad As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PropertyGrid As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents PanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtArtSubgenus As NORNERIO.Standard.Controls.Eingabe
End Class
