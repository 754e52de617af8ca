Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchArt
	Inherits KryptonForm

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
    Private components As IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchArt))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowColumnSelector = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdResizeColumns = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRefreshData = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelSuchwert = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtSuchwert = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboArtenTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelList = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstArten = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelSearchChilds = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSeparatorSearchChilds = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.chkIncludeChilds = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.PanelKategorie = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonSeparatorKategorie = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.cboKategorie = New NORNERIO.Standard.Controls.Eingabe()
        Me.picWait = New System.Windows.Forms.PictureBox()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblSearchResults = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSuchwert.SuspendLayout()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelList.SuspendLayout()
        CType(Me.lstArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSearchChilds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSearchChilds.SuspendLayout()
        CType(Me.KryptonSeparatorSearchChilds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelKategorie.SuspendLayout()
        CType(Me.KryptonSeparatorKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWait, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowColumnSelector, Me.cmdResizeColumns, Me.cmdRefreshData})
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
        Me.cmdResizeColumns.UniqueName = "6dbcd72b4c614e479a1ee83d31c5e297"
        '
        'cmdRefreshData
        '
        Me.cmdRefreshData.ToolTipTitle = "Ansicht aktualisieren"
        Me.cmdRefreshData.UniqueName = "535A28AF65714C1896918699844E5B02"
        '
        'PanelSuchwert
        '
        Me.PanelSuchwert.Controls.Add(Me.KryptonHeader1)
        Me.PanelSuchwert.Controls.Add(Me.txtSuchwert)
        Me.PanelSuchwert.Controls.Add(Me.cboArtenTyp)
        Me.PanelSuchwert.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSuchwert.Location = New System.Drawing.Point(0, 254)
        Me.PanelSuchwert.Name = "PanelSuchwert"
        Me.PanelSuchwert.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.PanelSuchwert.Size = New System.Drawing.Size(803, 92)
        Me.PanelSuchwert.TabIndex = 32
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.AllowButtonSpecToolTips = True
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(803, 31)
        Me.KryptonHeader1.TabIndex = 47
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Liste filtern"
        Me.KryptonHeader1.Values.Image = Nothing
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
        Me.txtSuchwert.Location = New System.Drawing.Point(12, 37)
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
        Me.cboArtenTyp.IsSorted = False
        Me.cboArtenTyp.IsUseAdjustWidthComboBox = True
        Me.cboArtenTyp.Label = "Taxon-Typ"
        Me.cboArtenTyp.LabelWidth = 100
        Me.cboArtenTyp.Location = New System.Drawing.Point(12, 64)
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
        'PanelList
        '
        Me.PanelList.Controls.Add(Me.lstArten)
        Me.PanelList.Controls.Add(Me.PanelSuchwert)
        Me.PanelList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelList.Location = New System.Drawing.Point(0, 73)
        Me.PanelList.Name = "PanelList"
        Me.PanelList.Size = New System.Drawing.Size(803, 346)
        Me.PanelList.TabIndex = 4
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
        Me.lstArten.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Small
        Me.lstArten.Location = New System.Drawing.Point(0, 0)
        Me.lstArten.MaxRowsFilterBar = 50000
        Me.lstArten.MultiSelect = True
        Me.lstArten.Name = "lstArten"
        Me.lstArten.RegistryName = ""
        Me.lstArten.RegistryType = ""
        Me.lstArten.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.lstArten.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
        Me.lstArten.Size = New System.Drawing.Size(803, 254)
        Me.lstArten.StandardColumns = CType(resources.GetObject("lstArten.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.lstArten.TabIndex = 1
        Me.lstArten.Text = "GridGroupingEx1"
        Me.lstArten.TopRowIndex = 2
        Me.lstArten.UseRightToLeftCompatibleTextBox = True
        Me.lstArten.VersionInfo = "1.0.5.887"
        '
        'PanelSearchChilds
        '
        Me.PanelSearchChilds.Controls.Add(Me.KryptonSeparatorSearchChilds)
        Me.PanelSearchChilds.Controls.Add(Me.chkIncludeChilds)
        Me.PanelSearchChilds.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSearchChilds.Location = New System.Drawing.Point(0, 419)
        Me.PanelSearchChilds.Name = "PanelSearchChilds"
        Me.PanelSearchChilds.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.PanelSearchChilds.Size = New System.Drawing.Size(803, 42)
        Me.PanelSearchChilds.TabIndex = 3
        '
        'KryptonSeparatorSearchChilds
        '
        Me.KryptonSeparatorSearchChilds.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonSeparatorSearchChilds.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparatorSearchChilds.Name = "KryptonSeparatorSearchChilds"
        Me.KryptonSeparatorSearchChilds.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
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
        Me.PanelKategorie.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.PanelKategorie.Size = New System.Drawing.Size(803, 42)
        Me.PanelKategorie.TabIndex = 6
        '
        'KryptonSeparatorKategorie
        '
        Me.KryptonSeparatorKategorie.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonSeparatorKategorie.Location = New System.Drawing.Point(0, 37)
        Me.KryptonSeparatorKategorie.Name = "KryptonSeparatorKategorie"
        Me.KryptonSeparatorKategorie.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 461)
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
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSearchResults})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(803, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(92, 17)
        Me.lblSearchResults.Text = "lblSearchResults"
        '
        'frmSearchArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 521)
        Me.Controls.Add(Me.picWait)
        Me.Controls.Add(Me.PanelList)
        Me.Controls.Add(Me.PanelKategorie)
        Me.Controls.Add(Me.PanelSearchChilds)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.StatusStrip)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchArt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSuchwert.ResumeLayout(False)
        Me.PanelSuchwert.PerformLayout()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelList.ResumeLayout(False)
        CType(Me.lstArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSearchChilds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSearchChilds.ResumeLayout(False)
        Me.PanelSearchChilds.PerformLayout()
        CType(Me.KryptonSeparatorSearchChilds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelKategorie.ResumeLayout(False)
        CType(Me.KryptonSeparatorKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelSuchwert As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstArten As GridGroupingEx
    Friend WithEvents picWait As PictureBox
    Friend WithEvents PanelList As KryptonPanel
    Friend WithEvents cmdShowColumnSelector As ButtonSpecAny
    Friend WithEvents cmdRefreshData As ButtonSpecAny
    Friend WithEvents PanelSearchChilds As KryptonPanel
    Friend WithEvents chkIncludeChilds As KryptonCheckBox
    Friend WithEvents KryptonSeparatorSearchChilds As KryptonSeparator
    Friend WithEvents txtSuchwert As Eingabe
    Friend WithEvents cboArtenTyp As Eingabe
    Friend WithEvents PanelKategorie As KryptonPanel
    Friend WithEvents cboKategorie As Eingabe
    Friend WithEvents KryptonSeparatorKategorie As KryptonSeparator
    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents lblSearchResults As ToolStripStatusLabel
    Friend WithEvents KryptonHeader1 As KryptonHeader
    Friend WithEvents cmdResizeColumns As ButtonSpecAny
End Class
