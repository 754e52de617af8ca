<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchArtWithTree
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchArtWithTree))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.picWait = New System.Windows.Forms.PictureBox()
        Me.SplitterTree = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.trvArten = New System.Windows.Forms.TreeView()
        Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.lstArten = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdResizeColumns = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowList = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowTree = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRefreshData = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelSuchwert = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtSuchwert = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboArtenTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonSeparatorList = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.PanelList = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelTree = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelSearchChilds = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSeparatorSearchChilds = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.chkIncludeChilds = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.PanelKategorie = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSeparatorKategorie = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.cboKategorie = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.picWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterTree.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTree.Panel1.SuspendLayout()
        CType(Me.SplitterTree.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTree.Panel2.SuspendLayout()
        Me.SplitterTree.SuspendLayout()
        CType(Me.lstArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSuchwert.SuspendLayout()
        CType(Me.KryptonSeparatorList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelList.SuspendLayout()
        CType(Me.PanelTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTree.SuspendLayout()
        CType(Me.PanelSearchChilds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSearchChilds.SuspendLayout()
        CType(Me.KryptonSeparatorSearchChilds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelKategorie.SuspendLayout()
        CType(Me.KryptonSeparatorKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 483)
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
        Me.FormFooter.Size = New System.Drawing.Size(803, 38)
        Me.FormFooter.TabIndex = 0
        '
        'picWait
        '
        Me.picWait.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.picWait.Image = My.Resources.Resources.loadera64
        Me.picWait.Location = New System.Drawing.Point(0, 0)
        Me.picWait.Name = "picWait"
        Me.picWait.Size = New System.Drawing.Size(98, 88)
        Me.picWait.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWait.TabIndex = 3
        Me.picWait.TabStop = False
        '
        'SplitterTree
        '
        Me.SplitterTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterTree.Location = New System.Drawing.Point(0, 0)
        Me.SplitterTree.Name = "SplitterTree"
        '
        'SplitterTree.Panel1
        '
        Me.SplitterTree.Panel1.Controls.Add(Me.trvArten)
        Me.SplitterTree.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterTree.Panel2
        '
        Me.SplitterTree.Panel2.Controls.Add(Me.PropertyGridEx)
        Me.SplitterTree.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterTree.Size = New System.Drawing.Size(803, 368)
        Me.SplitterTree.SplitterDistance = 554
        Me.SplitterTree.TabIndex = 4
        '
        'trvArten
        '
        Me.trvArten.AllowDrop = True
        Me.trvArten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trvArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvArten.FullRowSelect = True
        Me.trvArten.HideSelection = False
        Me.trvArten.Location = New System.Drawing.Point(0, 0)
        Me.trvArten.Name = "trvArten"
        Me.trvArten.Size = New System.Drawing.Size(554, 368)
        Me.trvArten.TabIndex = 2
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        '
        '
        '
        Me.PropertyGridEx.DocCommentDescription.AccessibleName = ""
        Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridEx.DocCommentDescription.Name = ""
        Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 37)
        Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
        Me.PropertyGridEx.DocCommentImage = Nothing
        '
        '
        '
        Me.PropertyGridEx.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGridEx.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGridEx.DocCommentTitle.Name = ""
        Me.PropertyGridEx.DocCommentTitle.Size = New System.Drawing.Size(0, 15)
        Me.PropertyGridEx.DocCommentTitle.TabIndex = 0
        Me.PropertyGridEx.DocCommentTitle.UseMnemonic = False
        Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridEx.HelpVisible = False
        Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.SelectedObject = CType(resources.GetObject("PropertyGridEx.SelectedObject"), Object)
        Me.PropertyGridEx.ShowCustomProperties = True
        Me.PropertyGridEx.Size = New System.Drawing.Size(244, 368)
        Me.PropertyGridEx.TabIndex = 3
        Me.PropertyGridEx.ToolbarVisible = False
        '
        '
        '
        Me.PropertyGridEx.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGridEx.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGridEx.ToolStrip.AllowMerge = False
        Me.PropertyGridEx.ToolStrip.AutoSize = False
        Me.PropertyGridEx.ToolStrip.CanOverflow = False
        Me.PropertyGridEx.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGridEx.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGridEx.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGridEx.ToolStrip.Name = ""
        Me.PropertyGridEx.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(439, 25)
        Me.PropertyGridEx.ToolStrip.TabIndex = 1
        Me.PropertyGridEx.ToolStrip.TabStop = True
        Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridEx.ToolStrip.Visible = False
        '
        'lstArten
        '
        Me.lstArten.AllColumns = CType(resources.GetObject("lstArten.AllColumns"), System.Collections.Generic.List(Of String))
        Me.lstArten.AllowDropDBFFiles = False
        Me.lstArten.AllowUserEditColumnPositions = True
        Me.lstArten.AllowUserResizeColumns = True
        Me.lstArten.AllowUserResizeRows = False
        Me.lstArten.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lstArten.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.lstArten.AppTitle = ""
        Me.lstArten.BackColor = System.Drawing.SystemColors.Window
        Me.lstArten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstArten.ColumnCaptions = CType(resources.GetObject("lstArten.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.lstArten.ColumnMinWidth = 100
        Me.lstArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstArten.ExcludeColumns = CType(resources.GetObject("lstArten.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.lstArten.ExportFileName = ""
        Me.lstArten.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.lstArten.InternContextmenuOnHeaders_Enabled = False
        Me.lstArten.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.lstArten.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.lstArten.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.lstArten.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.lstArten.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.lstArten.IsCanEditCell = False
        Me.lstArten.IsReadOnly = False
        Me.lstArten.IsSetColumnsCaptions = True
        Me.lstArten.IsSetColumnsPosition = True
        Me.lstArten.IsSetColumnsWidth = True
        Me.lstArten.IsSetVisibleColumns = True
        Me.lstArten.IsShowFilterBar = False
        Me.lstArten.IsToolTipVisible = True
        Me.lstArten.IsUseAlternatingRowColor = True
        Me.lstArten.IsUseAutoColumnWidths = False
        Me.lstArten.IsUseGridLines = False
        Me.lstArten.IsUseInternColumnRemove = False
        Me.lstArten.IsUseInternColumnSelection = False
        Me.lstArten.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.lstArten.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.lstArten.Location = New System.Drawing.Point(0, 0)
        Me.lstArten.MaxRowsFilterBar = 50000
        Me.lstArten.MultiSelect = True
        Me.lstArten.Name = "lstArten"
        Me.lstArten.RegistryName = ""
        Me.lstArten.RegistryType = ""
        Me.lstArten.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.lstArten.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.lstArten.Size = New System.Drawing.Size(803, 294)
        Me.lstArten.StandardColumns = CType(resources.GetObject("lstArten.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.lstArten.TabIndex = 1
        Me.lstArten.Text = "GridGroupingEx1"
        Me.lstArten.TopRowIndex = 2
        Me.lstArten.UseRightToLeftCompatibleTextBox = True
        Me.lstArten.VersionInfo = "1.0.5.887"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowColumnSelector, Me.cmdResizeColumns, Me.cmdShowList, Me.cmdShowTree, Me.cmdRefreshData})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(803, 31)
        Me.Header.TabIndex = 0
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Artensuche"
        Me.Header.Values.Image = Nothing
        '
        'cmdShowColumnSelector
        '
        Me.cmdShowColumnSelector.ToolTipTitle = "Spaltenkonfiguration"
        Me.cmdShowColumnSelector.UniqueName = "8C3E0881F4364930C3909C2DDFB53340"
        '
        'cmdResizeColumns
        '
        Me.cmdResizeColumns.ToolTipTitle = "Spaltenbreiten anpassen"
        Me.cmdResizeColumns.UniqueName = "e092890d9c8c444a84c1837440d7d33c"
        '
        'cmdShowList
        '
        Me.cmdShowList.ToolTipTitle = "Artenliste anzeigen"
        Me.cmdShowList.UniqueName = "C323E10C98E54D247F8DFC55097B41D8"
        '
        'cmdShowTree
        '
        Me.cmdShowTree.ToolTipTitle = "Artenbaum anzeigen"
        Me.cmdShowTree.UniqueName = "F8942EAB29D34BE786B1E12C9E47A88D"
        '
        'cmdRefreshData
        '
        Me.cmdRefreshData.ToolTipTitle = "Ansicht aktualisieren"
        Me.cmdRefreshData.UniqueName = "535A28AF65714C1896918699844E5B02"
        '
        'PanelSuchwert
        '
        Me.PanelSuchwert.Controls.Add(Me.txtSuchwert)
        Me.PanelSuchwert.Controls.Add(Me.cboArtenTyp)
        Me.PanelSuchwert.Controls.Add(Me.KryptonSeparatorList)
        Me.PanelSuchwert.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSuchwert.Location = New System.Drawing.Point(0, 294)
        Me.PanelSuchwert.Name = "PanelSuchwert"
        Me.PanelSuchwert.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelSuchwert.Size = New System.Drawing.Size(803, 74)
        Me.PanelSuchwert.TabIndex = 32
        '
        'txtSuchwert
        '
        Me.txtSuchwert.AllowedChars = ""
        Me.txtSuchwert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuchwert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSuchwert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSuchwert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSuchwert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSuchwert.ButtonImageUser = Nothing
        Me.txtSuchwert.ButtonTabStop = False
        Me.txtSuchwert.ButtonToolTip = ""
        Me.txtSuchwert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSuchwert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSuchwert.ContextMenuInt = Nothing
        Me.txtSuchwert.DisplayMember = ""
        Me.txtSuchwert.DisplayText = ""
        Me.txtSuchwert.DropDownWidth = 80
        Me.txtSuchwert.EingabeToolTip = ""
        Me.txtSuchwert.Einheit = "Label1"
        Me.txtSuchwert.EinheitWidth = 30
        Me.txtSuchwert.ForeColor = System.Drawing.Color.Coral
        Me.txtSuchwert.IsButtonEnabled = True
        Me.txtSuchwert.IsButtonVisible = False
        Me.txtSuchwert.IsCheckForDistinctValues = True
        Me.txtSuchwert.IsCheckForListItems = False
        Me.txtSuchwert.IsDisableEvents = False
        Me.txtSuchwert.IsEinheitVisible = False
        Me.txtSuchwert.IsLabelBold = False
        Me.txtSuchwert.IsLabelVisible = True
        Me.txtSuchwert.IsMultiLine = False
        Me.txtSuchwert.IsReadOnly = False
        Me.txtSuchwert.IsShowActiveBackColor = False
        Me.txtSuchwert.IsShowReadOnlyBackColor = True
        Me.txtSuchwert.IsSorted = True
        Me.txtSuchwert.IsUseAdjustWidthComboBox = True
        Me.txtSuchwert.Label = "Suchwert"
        Me.txtSuchwert.LabelWidth = 100
        Me.txtSuchwert.Location = New System.Drawing.Point(12, 15)
        Me.txtSuchwert.MaxLength = 0
        Me.txtSuchwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSuchwert.Name = "txtSuchwert"
        Me.txtSuchwert.OLEDBConnection = Nothing
        Me.txtSuchwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSuchwert.SelectOnFocus = True
        Me.txtSuchwert.SelectSQL = ""
        Me.txtSuchwert.Size = New System.Drawing.Size(779, 21)
        Me.txtSuchwert.TabIndex = 1
        Me.txtSuchwert.TagExt = Nothing
        Me.txtSuchwert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSuchwert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSuchwert.TextBackColor = System.Drawing.Color.White
        Me.txtSuchwert.TextColor = System.Drawing.Color.Black
        Me.txtSuchwert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSuchwert.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSuchwert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSuchwert.Value = ""
        Me.txtSuchwert.ValueMember = ""
        '
        'cboArtenTyp
        '
        Me.cboArtenTyp.AllowedChars = ""
        Me.cboArtenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArtenTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArtenTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboArtenTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboArtenTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboArtenTyp.ButtonImageUser = Nothing
        Me.cboArtenTyp.ButtonTabStop = False
        Me.cboArtenTyp.ButtonToolTip = ""
        Me.cboArtenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArtenTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboArtenTyp.ContextMenuInt = Nothing
        Me.cboArtenTyp.DisplayMember = ""
        Me.cboArtenTyp.DisplayText = ""
        Me.cboArtenTyp.DropDownWidth = 80
        Me.cboArtenTyp.EingabeToolTip = ""
        Me.cboArtenTyp.Einheit = "Label1"
        Me.cboArtenTyp.EinheitWidth = 30
        Me.cboArtenTyp.ForeColor = System.Drawing.Color.Coral
        Me.cboArtenTyp.IsButtonEnabled = True
        Me.cboArtenTyp.IsButtonVisible = False
        Me.cboArtenTyp.IsCheckForDistinctValues = True
        Me.cboArtenTyp.IsCheckForListItems = False
        Me.cboArtenTyp.IsDisableEvents = False
        Me.cboArtenTyp.IsEinheitVisible = False
        Me.cboArtenTyp.IsLabelBold = False
        Me.cboArtenTyp.IsLabelVisible = True
        Me.cboArtenTyp.IsMultiLine = False
        Me.cboArtenTyp.IsReadOnly = False
        Me.cboArtenTyp.IsShowActiveBackColor = False
        Me.cboArtenTyp.IsShowReadOnlyBackColor = True
        Me.cboArtenTyp.IsSorted = True
        Me.cboArtenTyp.IsUseAdjustWidthComboBox = True
        Me.cboArtenTyp.Label = "Artentyp"
        Me.cboArtenTyp.LabelWidth = 100
        Me.cboArtenTyp.Location = New System.Drawing.Point(12, 42)
        Me.cboArtenTyp.MaxLength = 0
        Me.cboArtenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArtenTyp.Name = "cboArtenTyp"
        Me.cboArtenTyp.OLEDBConnection = Nothing
        Me.cboArtenTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboArtenTyp.SelectOnFocus = True
        Me.cboArtenTyp.SelectSQL = ""
        Me.cboArtenTyp.Size = New System.Drawing.Size(779, 21)
        Me.cboArtenTyp.TabIndex = 2
        Me.cboArtenTyp.TagExt = Nothing
        Me.cboArtenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArtenTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboArtenTyp.TextBackColor = System.Drawing.Color.White
        Me.cboArtenTyp.TextColor = System.Drawing.Color.Black
        Me.cboArtenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboArtenTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboArtenTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboArtenTyp.Value = ""
        Me.cboArtenTyp.ValueMember = ""
        '
        'KryptonSeparatorList
        '
        Me.KryptonSeparatorList.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonSeparatorList.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparatorList.Name = "KryptonSeparatorList"
        Me.KryptonSeparatorList.SeparatorStyle = CType(3, ComponentFactory.Krypton.Toolkit.SeparatorStyle)
        Me.KryptonSeparatorList.Size = New System.Drawing.Size(803, 5)
        Me.KryptonSeparatorList.TabIndex = 34
        '
        'PanelList
        '
        Me.PanelList.Controls.Add(Me.lstArten)
        Me.PanelList.Controls.Add(Me.PanelSuchwert)
        Me.PanelList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelList.Location = New System.Drawing.Point(0, 73)
        Me.PanelList.Name = "PanelList"
        Me.PanelList.Size = New System.Drawing.Size(803, 368)
        Me.PanelList.TabIndex = 4
        '
        'PanelTree
        '
        Me.PanelTree.Controls.Add(Me.SplitterTree)
        Me.PanelTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTree.Location = New System.Drawing.Point(0, 73)
        Me.PanelTree.Name = "PanelTree"
        Me.PanelTree.Size = New System.Drawing.Size(803, 368)
        Me.PanelTree.TabIndex = 5
        '
        'PanelSearchChilds
        '
        Me.PanelSearchChilds.Controls.Add(Me.KryptonSeparatorSearchChilds)
        Me.PanelSearchChilds.Controls.Add(Me.chkIncludeChilds)
        Me.PanelSearchChilds.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSearchChilds.Location = New System.Drawing.Point(0, 441)
        Me.PanelSearchChilds.Name = "PanelSearchChilds"
        Me.PanelSearchChilds.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelSearchChilds.Size = New System.Drawing.Size(803, 42)
        Me.PanelSearchChilds.TabIndex = 3
        '
        'KryptonSeparatorSearchChilds
        '
        Me.KryptonSeparatorSearchChilds.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonSeparatorSearchChilds.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparatorSearchChilds.Name = "KryptonSeparatorSearchChilds"
        Me.KryptonSeparatorSearchChilds.SeparatorStyle = CType(3, ComponentFactory.Krypton.Toolkit.SeparatorStyle)
        Me.KryptonSeparatorSearchChilds.Size = New System.Drawing.Size(803, 5)
        Me.KryptonSeparatorSearchChilds.TabIndex = 5
        '
        'chkIncludeChilds
        '
        Me.chkIncludeChilds.Checked = True
        Me.chkIncludeChilds.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeChilds.Location = New System.Drawing.Point(12, 13)
        Me.chkIncludeChilds.Name = "chkIncludeChilds"
        Me.chkIncludeChilds.Size = New System.Drawing.Size(213, 20)
        Me.chkIncludeChilds.TabIndex = 0
        Me.chkIncludeChilds.Values.Text = "untergeordnete Arten einschließen"
        '
        'PanelKategorie
        '
        Me.PanelKategorie.Controls.Add(Me.KryptonSeparatorKategorie)
        Me.PanelKategorie.Controls.Add(Me.cboKategorie)
        Me.PanelKategorie.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelKategorie.Location = New System.Drawing.Point(0, 31)
        Me.PanelKategorie.Name = "PanelKategorie"
        Me.PanelKategorie.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelKategorie.Size = New System.Drawing.Size(803, 42)
        Me.PanelKategorie.TabIndex = 6
        '
        'KryptonSeparatorKategorie
        '
        Me.KryptonSeparatorKategorie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonSeparatorKategorie.Location = New System.Drawing.Point(0, 37)
        Me.KryptonSeparatorKategorie.Name = "KryptonSeparatorKategorie"
        Me.KryptonSeparatorKategorie.SeparatorStyle = CType(3, ComponentFactory.Krypton.Toolkit.SeparatorStyle)
        Me.KryptonSeparatorKategorie.Size = New System.Drawing.Size(803, 5)
        Me.KryptonSeparatorKategorie.TabIndex = 35
        '
        'cboKategorie
        '
        Me.cboKategorie.AllowedChars = ""
        Me.cboKategorie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboKategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboKategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboKategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.cboKategorie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboKategorie.ButtonImageUser = Nothing
        Me.cboKategorie.ButtonTabStop = False
        Me.cboKategorie.ButtonToolTip = ""
        Me.cboKategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboKategorie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboKategorie.ContextMenuInt = Nothing
        Me.cboKategorie.DisplayMember = ""
        Me.cboKategorie.DisplayText = ""
        Me.cboKategorie.DropDownWidth = 80
        Me.cboKategorie.EingabeToolTip = ""
        Me.cboKategorie.Einheit = "Label1"
        Me.cboKategorie.EinheitWidth = 30
        Me.cboKategorie.ForeColor = System.Drawing.Color.Coral
        Me.cboKategorie.IsButtonEnabled = True
        Me.cboKategorie.IsButtonVisible = False
        Me.cboKategorie.IsCheckForDistinctValues = True
        Me.cboKategorie.IsCheckForListItems = False
        Me.cboKategorie.IsDisableEvents = False
        Me.cboKategorie.IsEinheitVisible = False
        Me.cboKategorie.IsLabelBold = False
        Me.cboKategorie.IsLabelVisible = True
        Me.cboKategorie.IsMultiLine = False
        Me.cboKategorie.IsReadOnly = False
        Me.cboKategorie.IsShowActiveBackColor = False
        Me.cboKategorie.IsShowReadOnlyBackColor = True
        Me.cboKategorie.IsSorted = True
        Me.cboKategorie.IsUseAdjustWidthComboBox = True
        Me.cboKategorie.Label = "Kategorie"
        Me.cboKategorie.LabelWidth = 100
        Me.cboKategorie.Location = New System.Drawing.Point(12, 9)
        Me.cboKategorie.MaxLength = 0
        Me.cboKategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboKategorie.Name = "cboKategorie"
        Me.cboKategorie.OLEDBConnection = Nothing
        Me.cboKategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboKategorie.SelectOnFocus = True
        Me.cboKategorie.SelectSQL = ""
        Me.cboKategorie.Size = New System.Drawing.Size(779, 21)
        Me.cboKategorie.TabIndex = 6
        Me.cboKategorie.TagExt = Nothing
        Me.cboKategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.cboKategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboKategorie.TextBackColor = System.Drawing.Color.White
        Me.cboKategorie.TextColor = System.Drawing.Color.Black
        Me.cboKategorie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboKategorie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboKategorie.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboKategorie.Value = ""
        Me.cboKategorie.ValueMember = ""
        '
        'frmSearchArtWithTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 521)
        Me.Controls.Add(Me.picWait)
        Me.Controls.Add(Me.PanelList)
        Me.Controls.Add(Me.PanelTree)
        Me.Controls.Add(Me.PanelKategorie)
        Me.Controls.Add(Me.PanelSearchChilds)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchArtWithTree"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.picWait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterTree.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTree.Panel1.ResumeLayout(False)
        CType(Me.SplitterTree.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTree.Panel2.ResumeLayout(False)
        CType(Me.SplitterTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTree.ResumeLayout(False)
        CType(Me.lstArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSuchwert.ResumeLayout(False)
        CType(Me.KryptonSeparatorList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelList.ResumeLayout(False)
        CType(Me.PanelTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTree.ResumeLayout(False)
        CType(Me.PanelSearchChilds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSearchChilds.ResumeLayout(False)
        Me.PanelSearchChilds.PerformLayout()
        CType(Me.KryptonSeparatorSearchChilds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelKategorie.ResumeLayout(False)
        CType(Me.KryptonSeparatorKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelSuchwert As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents trvArten As System.Windows.Forms.TreeView
    Friend WithEvents lstArten As Standard.Controls.GridGroupingEx
    Friend WithEvents cmdShowList As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowTree As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents picWait As System.Windows.Forms.PictureBox
    Friend WithEvents SplitterTree As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PropertyGridEx As Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents PanelList As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelTree As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdShowColumnSelector As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRefreshData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelSearchChilds As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkIncludeChilds As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonSeparatorSearchChilds As ComponentFactory.Krypton.Toolkit.KryptonSeparator
    Friend WithEvents KryptonSeparatorList As ComponentFactory.Krypton.Toolkit.KryptonSeparator
    Friend WithEvents txtSuchwert As Standard.Controls.Eingabe
    Friend WithEvents cboArtenTyp As Standard.Controls.Eingabe
    Friend WithEvents PanelKategorie As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cboKategorie As Standard.Controls.Eingabe
    Friend WithEvents KryptonSeparatorKategorie As ComponentFactory.Krypton.Toolkit.KryptonSeparator
    Friend WithEvents cmdResizeColumns As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
