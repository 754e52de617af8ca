Namespace BatBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditRingausgabe))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtBundesland = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSummeFehlendeRinge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFehlendeRinge = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkListeZurueck = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtRingfarbe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSerienNr = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAusgabedatum = New ComponentFactory.Krypton.Toolkit.KryptonDateTimePicker()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtSerie = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel.Controls.Add(Me.txtBundesland)
        Me.KryptonPanel.Controls.Add(Me.txtSummeFehlendeRinge)
        Me.KryptonPanel.Controls.Add(Me.txtFehlendeRinge)
        Me.KryptonPanel.Controls.Add(Me.chkListeZurueck)
        Me.KryptonPanel.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel.Controls.Add(Me.txtMenge)
        Me.KryptonPanel.Controls.Add(Me.txtRingfarbe)
        Me.KryptonPanel.Controls.Add(Me.txtSerienNr)
        Me.KryptonPanel.Controls.Add(Me.lblDatum)
        Me.KryptonPanel.Controls.Add(Me.txtAusgabedatum)
        Me.KryptonPanel.Controls.Add(Me.FormFooter)
        Me.KryptonPanel.Controls.Add(Me.txtSerie)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel.Size = New System.Drawing.Size(550, 468)
        Me.KryptonPanel.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(550, 31)
        Me.KryptonHeader.TabIndex = 18
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Ringausgabe bearbeiten"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtBundesland
        '
        Me.txtBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBundesland.ButtonTabStop = False
        Me.txtBundesland.ButtonToolTip = ""
        Me.txtBundesland.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBundesland.DataFilter = ""
        Me.txtBundesland.DataTable = Nothing
        Me.txtBundesland.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBundesland.DisplayMember = ""
        Me.txtBundesland.ExcludeSearchColumns = CType(resources.GetObject("txtBundesland.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBundesland.InfoText = ""
        Me.txtBundesland.IsButtonEnabled = True
        Me.txtBundesland.IsClosePopupIfNone = True
        Me.txtBundesland.IsLabelBold = False
        Me.txtBundesland.IsLabelVisible = True
        Me.txtBundesland.IsOpenPopupIfNone = True
        Me.txtBundesland.IsReadOnly = False
        Me.txtBundesland.IsResetTextOnValidate = True
        Me.txtBundesland.IsShowActiveBackColor = False
        Me.txtBundesland.IsShowAllIfNone = True
        Me.txtBundesland.IsShowAllIfOnlyOneLeft = False
        Me.txtBundesland.IsShowInfoTextTooltip = False
        Me.txtBundesland.IsShowListToolTips = True
        Me.txtBundesland.IsShowReadOnlyBackColor = True
        Me.txtBundesland.IsSorted = True
        Me.txtBundesland.Label = "Bundesland"
        Me.txtBundesland.LabelWidth = 147
        Me.txtBundesland.ListTimerInterval = 400
        Me.txtBundesland.ListToolTipsDelay = 1000
        Me.txtBundesland.ListToolTipsPositionDelta_X = 10
        Me.txtBundesland.ListToolTipsPositionDelta_Y = 24
        Me.txtBundesland.Location = New System.Drawing.Point(10, 153)
        Me.txtBundesland.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBundesland.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBundesland.Name = "txtBundesland"
        Me.txtBundesland.OnlySearchColumns = CType(resources.GetObject("txtBundesland.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBundesland.OwnerForm = Nothing
        Me.txtBundesland.PopupMinimumWidth = 300
        Me.txtBundesland.SearchInText = True
        Me.txtBundesland.SearchInValueMember = True
        Me.txtBundesland.SearchOnlyDisplayMember = False
        Me.txtBundesland.SelectOnFocus = True
        Me.txtBundesland.Size = New System.Drawing.Size(528, 21)
        Me.txtBundesland.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBundesland.SortedColumn = ""
        Me.txtBundesland.TabIndex = 5
        Me.txtBundesland.TagExt = Nothing
        Me.txtBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBundesland.TextBackColor = System.Drawing.Color.White
        Me.txtBundesland.TextColor = System.Drawing.Color.Black
        Me.txtBundesland.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBundesland.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBundesland.Ticks = CType(0, Long)
        Me.txtBundesland.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBundesland.Value = ""
        Me.txtBundesland.ValueMember = ""
        Me.txtBundesland.VisibleColumns = CType(resources.GetObject("txtBundesland.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBundesland.WatermarkText = ""
        '
        'txtSummeFehlendeRinge
        '
        Me.txtSummeFehlendeRinge.AllowedChars = "0123456789"
        Me.txtSummeFehlendeRinge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSummeFehlendeRinge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSummeFehlendeRinge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSummeFehlendeRinge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSummeFehlendeRinge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSummeFehlendeRinge.ButtonTabStop = False
        Me.txtSummeFehlendeRinge.ButtonToolTip = ""
        Me.txtSummeFehlendeRinge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSummeFehlendeRinge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSummeFehlendeRinge.ContextMenuInt = Nothing
        Me.txtSummeFehlendeRinge.DisplayMember = ""
        Me.txtSummeFehlendeRinge.DisplayText = ""
        Me.txtSummeFehlendeRinge.DropDownWidth = 80
        Me.txtSummeFehlendeRinge.EingabeToolTip = ""
        Me.txtSummeFehlendeRinge.Einheit = "Label1"
        Me.txtSummeFehlendeRinge.EinheitWidth = 30
        Me.txtSummeFehlendeRinge.ForeColor = System.Drawing.Color.Coral
        Me.txtSummeFehlendeRinge.IsButtonEnabled = True
        Me.txtSummeFehlendeRinge.IsButtonVisible = False
        Me.txtSummeFehlendeRinge.IsCheckForDistinctValues = True
        Me.txtSummeFehlendeRinge.IsCheckForListItems = False
        Me.txtSummeFehlendeRinge.IsDisableEvents = False
        Me.txtSummeFehlendeRinge.IsEinheitVisible = False
        Me.txtSummeFehlendeRinge.IsLabelBold = False
        Me.txtSummeFehlendeRinge.IsLabelVisible = True
        Me.txtSummeFehlendeRinge.IsMultiLine = False
        Me.txtSummeFehlendeRinge.IsReadOnly = True
        Me.txtSummeFehlendeRinge.IsShowActiveBackColor = False
        Me.txtSummeFehlendeRinge.IsShowReadOnlyBackColor = True
        Me.txtSummeFehlendeRinge.IsSorted = True
        Me.txtSummeFehlendeRinge.IsUseAdjustWidthComboBox = True
        Me.txtSummeFehlendeRinge.Label = "Anzahl fehlender Ringe"
        Me.txtSummeFehlendeRinge.LabelWidth = 147
        Me.txtSummeFehlendeRinge.Location = New System.Drawing.Point(10, 381)
        Me.txtSummeFehlendeRinge.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSummeFehlendeRinge.MaxLength = 32767
        Me.txtSummeFehlendeRinge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSummeFehlendeRinge.Name = "txtSummeFehlendeRinge"
        Me.txtSummeFehlendeRinge.OLEDBConnection = Nothing
        Me.txtSummeFehlendeRinge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSummeFehlendeRinge.SelectOnFocus = True
        Me.txtSummeFehlendeRinge.SelectSQL = ""
        Me.txtSummeFehlendeRinge.Size = New System.Drawing.Size(529, 21)
        Me.txtSummeFehlendeRinge.TabIndex = 8
        Me.txtSummeFehlendeRinge.TagExt = Nothing
        Me.txtSummeFehlendeRinge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSummeFehlendeRinge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSummeFehlendeRinge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSummeFehlendeRinge.TextColor = System.Drawing.Color.Black
        Me.txtSummeFehlendeRinge.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtSummeFehlendeRinge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSummeFehlendeRinge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSummeFehlendeRinge.Value = ""
        Me.txtSummeFehlendeRinge.ValueMember = ""
        '
        'txtFehlendeRinge
        '
        Me.txtFehlendeRinge.AllowedChars = "0123456789 ,-"
        Me.txtFehlendeRinge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFehlendeRinge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFehlendeRinge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFehlendeRinge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFehlendeRinge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFehlendeRinge.ButtonTabStop = False
        Me.txtFehlendeRinge.ButtonToolTip = ""
        Me.txtFehlendeRinge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFehlendeRinge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFehlendeRinge.ContextMenuInt = Nothing
        Me.txtFehlendeRinge.DisplayMember = ""
        Me.txtFehlendeRinge.DisplayText = ""
        Me.txtFehlendeRinge.DropDownWidth = 80
        Me.txtFehlendeRinge.EingabeToolTip = ""
        Me.txtFehlendeRinge.Einheit = "Label1"
        Me.txtFehlendeRinge.EinheitWidth = 30
        Me.txtFehlendeRinge.ForeColor = System.Drawing.Color.Coral
        Me.txtFehlendeRinge.IsButtonEnabled = True
        Me.txtFehlendeRinge.IsButtonVisible = False
        Me.txtFehlendeRinge.IsCheckForDistinctValues = True
        Me.txtFehlendeRinge.IsCheckForListItems = False
        Me.txtFehlendeRinge.IsDisableEvents = False
        Me.txtFehlendeRinge.IsEinheitVisible = False
        Me.txtFehlendeRinge.IsLabelBold = False
        Me.txtFehlendeRinge.IsLabelVisible = True
        Me.txtFehlendeRinge.IsMultiLine = True
        Me.txtFehlendeRinge.IsReadOnly = True
        Me.txtFehlendeRinge.IsShowActiveBackColor = False
        Me.txtFehlendeRinge.IsShowReadOnlyBackColor = True
        Me.txtFehlendeRinge.IsSorted = True
        Me.txtFehlendeRinge.IsUseAdjustWidthComboBox = True
        Me.txtFehlendeRinge.Label = "Fehlende Ringe"
        Me.txtFehlendeRinge.LabelWidth = 147
        Me.txtFehlendeRinge.Location = New System.Drawing.Point(10, 279)
        Me.txtFehlendeRinge.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFehlendeRinge.MaxLength = 32767
        Me.txtFehlendeRinge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFehlendeRinge.Name = "txtFehlendeRinge"
        Me.txtFehlendeRinge.OLEDBConnection = Nothing
        Me.txtFehlendeRinge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFehlendeRinge.SelectOnFocus = True
        Me.txtFehlendeRinge.SelectSQL = ""
        Me.txtFehlendeRinge.Size = New System.Drawing.Size(529, 100)
        Me.txtFehlendeRinge.TabIndex = 7
        Me.txtFehlendeRinge.TagExt = Nothing
        Me.txtFehlendeRinge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFehlendeRinge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFehlendeRinge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFehlendeRinge.TextColor = System.Drawing.Color.Black
        Me.txtFehlendeRinge.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtFehlendeRinge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFehlendeRinge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFehlendeRinge.Value = ""
        Me.txtFehlendeRinge.ValueMember = ""
        '
        'chkListeZurueck
        '
        Me.chkListeZurueck.Location = New System.Drawing.Point(157, 405)
        Me.chkListeZurueck.Name = "chkListeZurueck"
        Me.chkListeZurueck.Size = New System.Drawing.Size(87, 20)
        Me.chkListeZurueck.TabIndex = 9
        Me.chkListeZurueck.Values.Text = "Liste zurück"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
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
        Me.txtBemerkung.LabelWidth = 147
        Me.txtBemerkung.Location = New System.Drawing.Point(10, 176)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(529, 100)
        Me.txtBemerkung.TabIndex = 6
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtMenge
        '
        Me.txtMenge.AllowedChars = "0123456789"
        Me.txtMenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMenge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMenge.ButtonTabStop = False
        Me.txtMenge.ButtonToolTip = ""
        Me.txtMenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMenge.ContextMenuInt = Nothing
        Me.txtMenge.DisplayMember = ""
        Me.txtMenge.DisplayText = ""
        Me.txtMenge.DropDownWidth = 80
        Me.txtMenge.EingabeToolTip = ""
        Me.txtMenge.Einheit = "Label1"
        Me.txtMenge.EinheitWidth = 30
        Me.txtMenge.ForeColor = System.Drawing.Color.Coral
        Me.txtMenge.IsButtonEnabled = True
        Me.txtMenge.IsButtonVisible = False
        Me.txtMenge.IsCheckForDistinctValues = True
        Me.txtMenge.IsCheckForListItems = False
        Me.txtMenge.IsDisableEvents = False
        Me.txtMenge.IsEinheitVisible = False
        Me.txtMenge.IsLabelBold = False
        Me.txtMenge.IsLabelVisible = True
        Me.txtMenge.IsMultiLine = False
        Me.txtMenge.IsReadOnly = False
        Me.txtMenge.IsShowActiveBackColor = False
        Me.txtMenge.IsShowReadOnlyBackColor = True
        Me.txtMenge.IsSorted = True
        Me.txtMenge.IsUseAdjustWidthComboBox = True
        Me.txtMenge.Label = "Menge"
        Me.txtMenge.LabelWidth = 147
        Me.txtMenge.Location = New System.Drawing.Point(10, 130)
        Me.txtMenge.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMenge.MaxLength = 32767
        Me.txtMenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMenge.Name = "txtMenge"
        Me.txtMenge.OLEDBConnection = Nothing
        Me.txtMenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMenge.SelectOnFocus = True
        Me.txtMenge.SelectSQL = ""
        Me.txtMenge.Size = New System.Drawing.Size(529, 21)
        Me.txtMenge.TabIndex = 4
        Me.txtMenge.TagExt = Nothing
        Me.txtMenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMenge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMenge.TextColor = System.Drawing.Color.Black
        Me.txtMenge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMenge.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMenge.Value = ""
        Me.txtMenge.ValueMember = ""
        '
        'txtRingfarbe
        '
        Me.txtRingfarbe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingfarbe.ButtonTabStop = False
        Me.txtRingfarbe.ButtonToolTip = ""
        Me.txtRingfarbe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingfarbe.DataFilter = ""
        Me.txtRingfarbe.DataTable = Nothing
        Me.txtRingfarbe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtRingfarbe.DisplayMember = ""
        Me.txtRingfarbe.ExcludeSearchColumns = CType(resources.GetObject("txtRingfarbe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingfarbe.InfoText = ""
        Me.txtRingfarbe.IsButtonEnabled = True
        Me.txtRingfarbe.IsClosePopupIfNone = True
        Me.txtRingfarbe.IsLabelBold = False
        Me.txtRingfarbe.IsLabelVisible = True
        Me.txtRingfarbe.IsOpenPopupIfNone = True
        Me.txtRingfarbe.IsReadOnly = False
        Me.txtRingfarbe.IsResetTextOnValidate = True
        Me.txtRingfarbe.IsShowActiveBackColor = False
        Me.txtRingfarbe.IsShowAllIfNone = True
        Me.txtRingfarbe.IsShowAllIfOnlyOneLeft = False
        Me.txtRingfarbe.IsShowInfoTextTooltip = False
        Me.txtRingfarbe.IsShowListToolTips = True
        Me.txtRingfarbe.IsShowReadOnlyBackColor = True
        Me.txtRingfarbe.IsSorted = True
        Me.txtRingfarbe.Label = "Ringfarbe"
        Me.txtRingfarbe.LabelWidth = 147
        Me.txtRingfarbe.ListTimerInterval = 400
        Me.txtRingfarbe.ListToolTipsDelay = 1000
        Me.txtRingfarbe.ListToolTipsPositionDelta_X = 10
        Me.txtRingfarbe.ListToolTipsPositionDelta_Y = 24
        Me.txtRingfarbe.Location = New System.Drawing.Point(10, 107)
        Me.txtRingfarbe.Margin = New System.Windows.Forms.Padding(1)
        Me.txtRingfarbe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingfarbe.Name = "txtRingfarbe"
        Me.txtRingfarbe.OnlySearchColumns = CType(resources.GetObject("txtRingfarbe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingfarbe.OwnerForm = Nothing
        Me.txtRingfarbe.PopupMinimumWidth = 300
        Me.txtRingfarbe.SearchInText = True
        Me.txtRingfarbe.SearchInValueMember = True
        Me.txtRingfarbe.SearchOnlyDisplayMember = False
        Me.txtRingfarbe.SelectOnFocus = True
        Me.txtRingfarbe.Size = New System.Drawing.Size(528, 21)
        Me.txtRingfarbe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtRingfarbe.SortedColumn = ""
        Me.txtRingfarbe.TabIndex = 3
        Me.txtRingfarbe.TagExt = Nothing
        Me.txtRingfarbe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingfarbe.TextBackColor = System.Drawing.Color.White
        Me.txtRingfarbe.TextColor = System.Drawing.Color.Black
        Me.txtRingfarbe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRingfarbe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRingfarbe.Ticks = CType(0, Long)
        Me.txtRingfarbe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtRingfarbe.Value = ""
        Me.txtRingfarbe.ValueMember = ""
        Me.txtRingfarbe.VisibleColumns = CType(resources.GetObject("txtRingfarbe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtRingfarbe.WatermarkText = ""
        '
        'txtSerienNr
        '
        Me.txtSerienNr.AllowedChars = "0123456789 -"
        Me.txtSerienNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSerienNr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSerienNr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSerienNr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSerienNr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSerienNr.ButtonTabStop = False
        Me.txtSerienNr.ButtonToolTip = ""
        Me.txtSerienNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSerienNr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSerienNr.ContextMenuInt = Nothing
        Me.txtSerienNr.DisplayMember = ""
        Me.txtSerienNr.DisplayText = ""
        Me.txtSerienNr.DropDownWidth = 80
        Me.txtSerienNr.EingabeToolTip = ""
        Me.txtSerienNr.Einheit = "Label1"
        Me.txtSerienNr.EinheitWidth = 30
        Me.txtSerienNr.ForeColor = System.Drawing.Color.Coral
        Me.txtSerienNr.IsButtonEnabled = True
        Me.txtSerienNr.IsButtonVisible = False
        Me.txtSerienNr.IsCheckForDistinctValues = True
        Me.txtSerienNr.IsCheckForListItems = False
        Me.txtSerienNr.IsDisableEvents = False
        Me.txtSerienNr.IsEinheitVisible = False
        Me.txtSerienNr.IsLabelBold = False
        Me.txtSerienNr.IsLabelVisible = True
        Me.txtSerienNr.IsMultiLine = False
        Me.txtSerienNr.IsReadOnly = False
        Me.txtSerienNr.IsShowActiveBackColor = False
        Me.txtSerienNr.IsShowReadOnlyBackColor = True
        Me.txtSerienNr.IsSorted = True
        Me.txtSerienNr.IsUseAdjustWidthComboBox = True
        Me.txtSerienNr.Label = "Serien-Nr."
        Me.txtSerienNr.LabelWidth = 147
        Me.txtSerienNr.Location = New System.Drawing.Point(10, 84)
        Me.txtSerienNr.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSerienNr.MaxLength = 32767
        Me.txtSerienNr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSerienNr.Name = "txtSerienNr"
        Me.txtSerienNr.OLEDBConnection = Nothing
        Me.txtSerienNr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSerienNr.SelectOnFocus = True
        Me.txtSerienNr.SelectSQL = ""
        Me.txtSerienNr.Size = New System.Drawing.Size(529, 21)
        Me.txtSerienNr.TabIndex = 2
        Me.txtSerienNr.TagExt = Nothing
        Me.txtSerienNr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSerienNr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSerienNr.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSerienNr.TextColor = System.Drawing.Color.Black
        Me.txtSerienNr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSerienNr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSerienNr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSerienNr.Value = ""
        Me.txtSerienNr.ValueMember = ""
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(11, 38)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(93, 20)
        Me.lblDatum.TabIndex = 17
        Me.lblDatum.Values.Text = "Ausgabedatum"
        '
        'txtAusgabedatum
        '
        Me.txtAusgabedatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAusgabedatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtAusgabedatum.Location = New System.Drawing.Point(157, 37)
        Me.txtAusgabedatum.Name = "txtAusgabedatum"
        Me.txtAusgabedatum.Size = New System.Drawing.Size(381, 21)
        Me.txtAusgabedatum.TabIndex = 0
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 430)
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
        Me.FormFooter.Size = New System.Drawing.Size(550, 38)
        Me.FormFooter.TabIndex = 10
        '
        'txtSerie
        '
        Me.txtSerie.AllowedChars = ""
        Me.txtSerie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSerie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSerie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSerie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSerie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSerie.ButtonTabStop = False
        Me.txtSerie.ButtonToolTip = ""
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSerie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSerie.ContextMenuInt = Nothing
        Me.txtSerie.DisplayMember = ""
        Me.txtSerie.DisplayText = ""
        Me.txtSerie.DropDownWidth = 80
        Me.txtSerie.EingabeToolTip = ""
        Me.txtSerie.Einheit = "Label1"
        Me.txtSerie.EinheitWidth = 30
        Me.txtSerie.ForeColor = System.Drawing.Color.Coral
        Me.txtSerie.IsButtonEnabled = True
        Me.txtSerie.IsButtonVisible = False
        Me.txtSerie.IsCheckForDistinctValues = True
        Me.txtSerie.IsCheckForListItems = False
        Me.txtSerie.IsDisableEvents = False
        Me.txtSerie.IsEinheitVisible = False
        Me.txtSerie.IsLabelBold = False
        Me.txtSerie.IsLabelVisible = True
        Me.txtSerie.IsMultiLine = False
        Me.txtSerie.IsReadOnly = False
        Me.txtSerie.IsShowActiveBackColor = False
        Me.txtSerie.IsShowReadOnlyBackColor = True
        Me.txtSerie.IsSorted = True
        Me.txtSerie.IsUseAdjustWidthComboBox = True
        Me.txtSerie.Label = "Serie"
        Me.txtSerie.LabelWidth = 147
        Me.txtSerie.Location = New System.Drawing.Point(10, 61)
        Me.txtSerie.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSerie.MaxLength = 32767
        Me.txtSerie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.OLEDBConnection = Nothing
        Me.txtSerie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSerie.SelectOnFocus = True
        Me.txtSerie.SelectSQL = ""
        Me.txtSerie.Size = New System.Drawing.Size(529, 21)
        Me.txtSerie.TabIndex = 1
        Me.txtSerie.TagExt = Nothing
        Me.txtSerie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSerie.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSerie.TextColor = System.Drawing.Color.Black
        Me.txtSerie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSerie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSerie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSerie.Value = ""
        Me.txtSerie.ValueMember = ""
        '
        'frmEditRingausgabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(550, 468)
        Me.Controls.Add(Me.KryptonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRingausgabe"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtSerie As Standard.Controls.Eingabe
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtAusgabedatum As ComponentFactory.Krypton.Toolkit.KryptonDateTimePicker
    Friend WithEvents txtSerienNr As Standard.Controls.Eingabe
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
    Friend WithEvents txtMenge As Standard.Controls.Eingabe
    Friend WithEvents txtRingfarbe As Standard.Controls.FilterTextBox
    Friend WithEvents chkListeZurueck As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtSummeFehlendeRinge As Standard.Controls.Eingabe
    Friend WithEvents txtFehlendeRinge As Standard.Controls.Eingabe
    Friend WithEvents txtBundesland As Standard.Controls.FilterTextBox
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
End Namespace
