<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFischkatasterBeifang
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditFischkatasterBeifang))
        Me.PanelData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtEinheit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtMasseKgGesamt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlGesamt = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdLock = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelData.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelData
        '
        Me.PanelData.Controls.Add(Me.txtEinheit)
        Me.PanelData.Controls.Add(Me.txtMasseKgGesamt)
        Me.PanelData.Controls.Add(Me.txtReproduktion)
        Me.PanelData.Controls.Add(Me.txtVerhalten)
        Me.PanelData.Controls.Add(Me.txtQualitaet)
        Me.PanelData.Controls.Add(Me.txtBemerkung)
        Me.PanelData.Controls.Add(Me.txtAnzahlWeiblich)
        Me.PanelData.Controls.Add(Me.txtAnzahlMaennlich)
        Me.PanelData.Controls.Add(Me.txtAnzahlGesamt)
        Me.PanelData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelData.Location = New System.Drawing.Point(0, 31)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelData.Size = New System.Drawing.Size(650, 518)
        Me.PanelData.TabIndex = 2
        '
        'txtEinheit
        '
        Me.txtEinheit.AccessibleName = "Herausgabe"
        Me.txtEinheit.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtEinheit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEinheit.BackColor = System.Drawing.Color.White
        Me.txtEinheit.ButtonTabStop = False
        Me.txtEinheit.ButtonToolTip = "Einheit auswählen"
        Me.txtEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEinheit.DataFilter = ""
        Me.txtEinheit.DataTable = Nothing
        Me.txtEinheit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtEinheit.DisplayMember = ""
        Me.txtEinheit.ExcludeSearchColumns = CType(resources.GetObject("txtEinheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.InfoText = ""
        Me.txtEinheit.IsButtonEnabled = True
        Me.txtEinheit.IsClosePopupIfNone = True
        Me.txtEinheit.IsLabelBold = False
        Me.txtEinheit.IsLabelVisible = True
        Me.txtEinheit.IsOpenPopupIfNone = True
        Me.txtEinheit.IsReadOnly = False
        Me.txtEinheit.IsResetTextOnValidate = True
        Me.txtEinheit.IsShowActiveBackColor = False
        Me.txtEinheit.IsShowAllIfNone = True
        Me.txtEinheit.IsShowAllIfOnlyOneLeft = False
        Me.txtEinheit.IsShowInfoTextTooltip = False
        Me.txtEinheit.IsShowListToolTips = True
        Me.txtEinheit.IsShowReadOnlyBackColor = True
        Me.txtEinheit.IsSorted = True
        Me.txtEinheit.Label = "Einheit"
        Me.txtEinheit.LabelWidth = 130
        Me.txtEinheit.ListTimerInterval = 200
        Me.txtEinheit.ListToolTipsDelay = 1000
        Me.txtEinheit.ListToolTipsPositionDelta_X = 10
        Me.txtEinheit.ListToolTipsPositionDelta_Y = 24
        Me.txtEinheit.Location = New System.Drawing.Point(12, 60)
        Me.txtEinheit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.OnlySearchColumns = CType(resources.GetObject("txtEinheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.OwnerForm = Nothing
        Me.txtEinheit.PopupMinimumWidth = 300
        Me.txtEinheit.SearchInText = True
        Me.txtEinheit.SearchInValueMember = True
        Me.txtEinheit.SearchOnlyDisplayMember = False
        Me.txtEinheit.SelectOnFocus = True
        Me.txtEinheit.Size = New System.Drawing.Size(626, 21)
        Me.txtEinheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEinheit.SortedColumn = ""
        Me.txtEinheit.TabIndex = 2
        Me.txtEinheit.TagExt = Nothing
        Me.txtEinheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBorderColor = Nothing
        Me.txtEinheit.TextColor = System.Drawing.Color.Black
        Me.txtEinheit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEinheit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEinheit.Ticks = CType(0, Long)
        Me.txtEinheit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtEinheit.Value = ""
        Me.txtEinheit.ValueMember = ""
        Me.txtEinheit.VisibleColumns = CType(resources.GetObject("txtEinheit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.WatermarkText = ""
        '
        'txtMasseKgGesamt
        '
        Me.txtMasseKgGesamt.AccessibleName = "Gesamtgewicht"
        Me.txtMasseKgGesamt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMasseKgGesamt.AllowedChars = "0123456789,"
        Me.txtMasseKgGesamt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMasseKgGesamt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMasseKgGesamt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMasseKgGesamt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMasseKgGesamt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtMasseKgGesamt.ButtonImageUser = Nothing
        Me.txtMasseKgGesamt.ButtonTabStop = False
        Me.txtMasseKgGesamt.ButtonToolTip = ""
        Me.txtMasseKgGesamt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMasseKgGesamt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMasseKgGesamt.ContextMenuInt = Nothing
        Me.txtMasseKgGesamt.DisplayMember = ""
        Me.txtMasseKgGesamt.DisplayText = ""
        Me.txtMasseKgGesamt.DropDownWidth = 80
        Me.txtMasseKgGesamt.EingabeToolTip = ""
        Me.txtMasseKgGesamt.Einheit = "kg"
        Me.txtMasseKgGesamt.EinheitWidth = 25
        Me.txtMasseKgGesamt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMasseKgGesamt.FileDialog_FilterIndex = 1
        Me.txtMasseKgGesamt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMasseKgGesamt.FileDialog_ShowNewFolderButton = True
        Me.txtMasseKgGesamt.ForeColor = System.Drawing.Color.Coral
        Me.txtMasseKgGesamt.IsButtonEnabled = True
        Me.txtMasseKgGesamt.IsButtonVisible = False
        Me.txtMasseKgGesamt.IsCheckForDistinctValues = True
        Me.txtMasseKgGesamt.IsCheckForListItems = False
        Me.txtMasseKgGesamt.IsDisableEvents = False
        Me.txtMasseKgGesamt.IsEinheitVisible = True
        Me.txtMasseKgGesamt.IsLabelBold = False
        Me.txtMasseKgGesamt.IsLabelVisible = True
        Me.txtMasseKgGesamt.IsMultiLine = False
        Me.txtMasseKgGesamt.IsReadOnly = False
        Me.txtMasseKgGesamt.IsShowActiveBackColor = False
        Me.txtMasseKgGesamt.IsShowReadOnlyBackColor = True
        Me.txtMasseKgGesamt.IsSorted = True
        Me.txtMasseKgGesamt.IsUseAdjustWidthComboBox = True
        Me.txtMasseKgGesamt.Label = "Gesamtgewicht"
        Me.txtMasseKgGesamt.LabelWidth = 130
        Me.txtMasseKgGesamt.Location = New System.Drawing.Point(12, 6)
        Me.txtMasseKgGesamt.MaxLength = 32767
        Me.txtMasseKgGesamt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMasseKgGesamt.Name = "txtMasseKgGesamt"
        Me.txtMasseKgGesamt.OLEDBConnection = Nothing
        Me.txtMasseKgGesamt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMasseKgGesamt.SelectOnFocus = True
        Me.txtMasseKgGesamt.SelectSQL = ""
        Me.txtMasseKgGesamt.Size = New System.Drawing.Size(626, 21)
        Me.txtMasseKgGesamt.TabIndex = 0
        Me.txtMasseKgGesamt.TagExt = Nothing
        Me.txtMasseKgGesamt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMasseKgGesamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMasseKgGesamt.TextBackColor = System.Drawing.Color.White
        Me.txtMasseKgGesamt.TextBorderColor = Nothing
        Me.txtMasseKgGesamt.TextColor = System.Drawing.Color.Black
        Me.txtMasseKgGesamt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMasseKgGesamt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMasseKgGesamt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMasseKgGesamt.Value = ""
        Me.txtMasseKgGesamt.ValueMember = ""
        '
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleName = "Reproduktion"
        Me.txtReproduktion.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtReproduktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReproduktion.BackColor = System.Drawing.Color.White
        Me.txtReproduktion.ButtonTabStop = False
        Me.txtReproduktion.ButtonToolTip = "Reproduktion auswählen"
        Me.txtReproduktion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReproduktion.DataFilter = ""
        Me.txtReproduktion.DataTable = Nothing
        Me.txtReproduktion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtReproduktion.DisplayMember = ""
        Me.txtReproduktion.ExcludeSearchColumns = CType(resources.GetObject("txtReproduktion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.InfoText = ""
        Me.txtReproduktion.IsButtonEnabled = True
        Me.txtReproduktion.IsClosePopupIfNone = True
        Me.txtReproduktion.IsLabelBold = False
        Me.txtReproduktion.IsLabelVisible = True
        Me.txtReproduktion.IsOpenPopupIfNone = True
        Me.txtReproduktion.IsReadOnly = False
        Me.txtReproduktion.IsResetTextOnValidate = True
        Me.txtReproduktion.IsShowActiveBackColor = False
        Me.txtReproduktion.IsShowAllIfNone = True
        Me.txtReproduktion.IsShowAllIfOnlyOneLeft = False
        Me.txtReproduktion.IsShowInfoTextTooltip = False
        Me.txtReproduktion.IsShowListToolTips = True
        Me.txtReproduktion.IsShowReadOnlyBackColor = True
        Me.txtReproduktion.IsSorted = True
        Me.txtReproduktion.Label = "Reproduktion"
        Me.txtReproduktion.LabelWidth = 130
        Me.txtReproduktion.ListTimerInterval = 200
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(12, 195)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Me
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(626, 21)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 9
        Me.txtReproduktion.TagExt = Nothing
        Me.txtReproduktion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBorderColor = Nothing
        Me.txtReproduktion.TextColor = System.Drawing.Color.Black
        Me.txtReproduktion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReproduktion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReproduktion.Ticks = CType(0, Long)
        Me.txtReproduktion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtReproduktion.Value = ""
        Me.txtReproduktion.ValueMember = ""
        Me.txtReproduktion.VisibleColumns = CType(resources.GetObject("txtReproduktion.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.WatermarkText = ""
        '
        'txtVerhalten
        '
        Me.txtVerhalten.AccessibleName = "Verhalten"
        Me.txtVerhalten.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerhalten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerhalten.BackColor = System.Drawing.Color.White
        Me.txtVerhalten.ButtonTabStop = False
        Me.txtVerhalten.ButtonToolTip = "Verhalten auswählen"
        Me.txtVerhalten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerhalten.DataFilter = ""
        Me.txtVerhalten.DataTable = Nothing
        Me.txtVerhalten.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerhalten.DisplayMember = ""
        Me.txtVerhalten.ExcludeSearchColumns = CType(resources.GetObject("txtVerhalten.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.InfoText = ""
        Me.txtVerhalten.IsButtonEnabled = True
        Me.txtVerhalten.IsClosePopupIfNone = True
        Me.txtVerhalten.IsLabelBold = False
        Me.txtVerhalten.IsLabelVisible = True
        Me.txtVerhalten.IsOpenPopupIfNone = True
        Me.txtVerhalten.IsReadOnly = False
        Me.txtVerhalten.IsResetTextOnValidate = True
        Me.txtVerhalten.IsShowActiveBackColor = False
        Me.txtVerhalten.IsShowAllIfNone = True
        Me.txtVerhalten.IsShowAllIfOnlyOneLeft = False
        Me.txtVerhalten.IsShowInfoTextTooltip = False
        Me.txtVerhalten.IsShowListToolTips = True
        Me.txtVerhalten.IsShowReadOnlyBackColor = True
        Me.txtVerhalten.IsSorted = True
        Me.txtVerhalten.Label = "Verhalten"
        Me.txtVerhalten.LabelWidth = 130
        Me.txtVerhalten.ListTimerInterval = 200
        Me.txtVerhalten.ListToolTipsDelay = 1000
        Me.txtVerhalten.ListToolTipsPositionDelta_X = 10
        Me.txtVerhalten.ListToolTipsPositionDelta_Y = 24
        Me.txtVerhalten.Location = New System.Drawing.Point(12, 141)
        Me.txtVerhalten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.OnlySearchColumns = CType(resources.GetObject("txtVerhalten.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.OwnerForm = Me
        Me.txtVerhalten.PopupMinimumWidth = 300
        Me.txtVerhalten.SearchInText = True
        Me.txtVerhalten.SearchInValueMember = True
        Me.txtVerhalten.SearchOnlyDisplayMember = False
        Me.txtVerhalten.SelectOnFocus = True
        Me.txtVerhalten.Size = New System.Drawing.Size(626, 21)
        Me.txtVerhalten.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerhalten.SortedColumn = ""
        Me.txtVerhalten.TabIndex = 7
        Me.txtVerhalten.TagExt = Nothing
        Me.txtVerhalten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerhalten.TextBackColor = System.Drawing.Color.White
        Me.txtVerhalten.TextBorderColor = Nothing
        Me.txtVerhalten.TextColor = System.Drawing.Color.Black
        Me.txtVerhalten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerhalten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerhalten.Ticks = CType(0, Long)
        Me.txtVerhalten.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtVerhalten.Value = ""
        Me.txtVerhalten.ValueMember = ""
        Me.txtVerhalten.VisibleColumns = CType(resources.GetObject("txtVerhalten.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.WatermarkText = ""
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQualitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaet.BackColor = System.Drawing.Color.White
        Me.txtQualitaet.ButtonTabStop = False
        Me.txtQualitaet.ButtonToolTip = "Qualität auswählen"
        Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaet.DataFilter = ""
        Me.txtQualitaet.DataTable = Nothing
        Me.txtQualitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQualitaet.DisplayMember = ""
        Me.txtQualitaet.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.InfoText = ""
        Me.txtQualitaet.IsButtonEnabled = True
        Me.txtQualitaet.IsClosePopupIfNone = True
        Me.txtQualitaet.IsLabelBold = False
        Me.txtQualitaet.IsLabelVisible = True
        Me.txtQualitaet.IsOpenPopupIfNone = True
        Me.txtQualitaet.IsReadOnly = False
        Me.txtQualitaet.IsResetTextOnValidate = True
        Me.txtQualitaet.IsShowActiveBackColor = False
        Me.txtQualitaet.IsShowAllIfNone = True
        Me.txtQualitaet.IsShowAllIfOnlyOneLeft = False
        Me.txtQualitaet.IsShowInfoTextTooltip = False
        Me.txtQualitaet.IsShowListToolTips = True
        Me.txtQualitaet.IsShowReadOnlyBackColor = True
        Me.txtQualitaet.IsSorted = True
        Me.txtQualitaet.Label = "Qualität"
        Me.txtQualitaet.LabelWidth = 130
        Me.txtQualitaet.ListTimerInterval = 200
        Me.txtQualitaet.ListToolTipsDelay = 1000
        Me.txtQualitaet.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaet.Location = New System.Drawing.Point(12, 168)
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.OnlySearchColumns = CType(resources.GetObject("txtQualitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.OwnerForm = Me
        Me.txtQualitaet.PopupMinimumWidth = 300
        Me.txtQualitaet.SearchInText = True
        Me.txtQualitaet.SearchInValueMember = True
        Me.txtQualitaet.SearchOnlyDisplayMember = False
        Me.txtQualitaet.SelectOnFocus = True
        Me.txtQualitaet.Size = New System.Drawing.Size(626, 21)
        Me.txtQualitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQualitaet.SortedColumn = ""
        Me.txtQualitaet.TabIndex = 8
        Me.txtQualitaet.TagExt = Nothing
        Me.txtQualitaet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQualitaet.TextBackColor = System.Drawing.Color.White
        Me.txtQualitaet.TextBorderColor = Nothing
        Me.txtQualitaet.TextColor = System.Drawing.Color.Black
        Me.txtQualitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQualitaet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQualitaet.Ticks = CType(0, Long)
        Me.txtQualitaet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtQualitaet.Value = ""
        Me.txtQualitaet.ValueMember = ""
        Me.txtQualitaet.VisibleColumns = CType(resources.GetObject("txtQualitaet.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.WatermarkText = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtBemerkung.ButtonImageUser = Nothing
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "kg"
        Me.txtBemerkung.EinheitWidth = 25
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
        Me.txtBemerkung.LabelWidth = 130
        Me.txtBemerkung.Location = New System.Drawing.Point(12, 222)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(626, 252)
        Me.txtBemerkung.TabIndex = 10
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
        'txtAnzahlWeiblich
        '
        Me.txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
        Me.txtAnzahlWeiblich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlWeiblich.AllowedChars = "0123456789"
        Me.txtAnzahlWeiblich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlWeiblich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlWeiblich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlWeiblich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlWeiblich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtAnzahlWeiblich.ButtonImageUser = Nothing
        Me.txtAnzahlWeiblich.ButtonTabStop = False
        Me.txtAnzahlWeiblich.ButtonToolTip = ""
        Me.txtAnzahlWeiblich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlWeiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlWeiblich.ContextMenuInt = Nothing
        Me.txtAnzahlWeiblich.DisplayMember = ""
        Me.txtAnzahlWeiblich.DisplayText = ""
        Me.txtAnzahlWeiblich.DropDownWidth = 80
        Me.txtAnzahlWeiblich.EingabeToolTip = ""
        Me.txtAnzahlWeiblich.Einheit = "cm"
        Me.txtAnzahlWeiblich.EinheitWidth = 25
        Me.txtAnzahlWeiblich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlWeiblich.FileDialog_FilterIndex = 1
        Me.txtAnzahlWeiblich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlWeiblich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlWeiblich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlWeiblich.IsButtonEnabled = True
        Me.txtAnzahlWeiblich.IsButtonVisible = False
        Me.txtAnzahlWeiblich.IsCheckForDistinctValues = True
        Me.txtAnzahlWeiblich.IsCheckForListItems = False
        Me.txtAnzahlWeiblich.IsDisableEvents = False
        Me.txtAnzahlWeiblich.IsEinheitVisible = False
        Me.txtAnzahlWeiblich.IsLabelBold = False
        Me.txtAnzahlWeiblich.IsLabelVisible = True
        Me.txtAnzahlWeiblich.IsMultiLine = False
        Me.txtAnzahlWeiblich.IsReadOnly = False
        Me.txtAnzahlWeiblich.IsShowActiveBackColor = False
        Me.txtAnzahlWeiblich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlWeiblich.IsSorted = True
        Me.txtAnzahlWeiblich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlWeiblich.Label = "Anzahl weiblich"
        Me.txtAnzahlWeiblich.LabelWidth = 130
        Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(12, 114)
        Me.txtAnzahlWeiblich.MaxLength = 32767
        Me.txtAnzahlWeiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        Me.txtAnzahlWeiblich.OLEDBConnection = Nothing
        Me.txtAnzahlWeiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlWeiblich.SelectOnFocus = True
        Me.txtAnzahlWeiblich.SelectSQL = ""
        Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(626, 21)
        Me.txtAnzahlWeiblich.TabIndex = 4
        Me.txtAnzahlWeiblich.TagExt = Nothing
        Me.txtAnzahlWeiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlWeiblich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextBorderColor = Nothing
        Me.txtAnzahlWeiblich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlWeiblich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlWeiblich.Value = ""
        Me.txtAnzahlWeiblich.ValueMember = ""
        '
        'txtAnzahlMaennlich
        '
        Me.txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
        Me.txtAnzahlMaennlich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaennlich.AllowedChars = "0123456789"
        Me.txtAnzahlMaennlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaennlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaennlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaennlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaennlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtAnzahlMaennlich.ButtonImageUser = Nothing
        Me.txtAnzahlMaennlich.ButtonTabStop = False
        Me.txtAnzahlMaennlich.ButtonToolTip = ""
        Me.txtAnzahlMaennlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaennlich.ContextMenuInt = Nothing
        Me.txtAnzahlMaennlich.DisplayMember = ""
        Me.txtAnzahlMaennlich.DisplayText = ""
        Me.txtAnzahlMaennlich.DropDownWidth = 80
        Me.txtAnzahlMaennlich.EingabeToolTip = ""
        Me.txtAnzahlMaennlich.Einheit = "cm"
        Me.txtAnzahlMaennlich.EinheitWidth = 25
        Me.txtAnzahlMaennlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaennlich.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaennlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaennlich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaennlich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaennlich.IsButtonEnabled = True
        Me.txtAnzahlMaennlich.IsButtonVisible = False
        Me.txtAnzahlMaennlich.IsCheckForDistinctValues = True
        Me.txtAnzahlMaennlich.IsCheckForListItems = False
        Me.txtAnzahlMaennlich.IsDisableEvents = False
        Me.txtAnzahlMaennlich.IsEinheitVisible = False
        Me.txtAnzahlMaennlich.IsLabelBold = False
        Me.txtAnzahlMaennlich.IsLabelVisible = True
        Me.txtAnzahlMaennlich.IsMultiLine = False
        Me.txtAnzahlMaennlich.IsReadOnly = False
        Me.txtAnzahlMaennlich.IsShowActiveBackColor = False
        Me.txtAnzahlMaennlich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaennlich.IsSorted = True
        Me.txtAnzahlMaennlich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaennlich.Label = "Anzahl männlich"
        Me.txtAnzahlMaennlich.LabelWidth = 130
        Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(12, 87)
        Me.txtAnzahlMaennlich.MaxLength = 32767
        Me.txtAnzahlMaennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        Me.txtAnzahlMaennlich.OLEDBConnection = Nothing
        Me.txtAnzahlMaennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaennlich.SelectOnFocus = True
        Me.txtAnzahlMaennlich.SelectSQL = ""
        Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(626, 21)
        Me.txtAnzahlMaennlich.TabIndex = 3
        Me.txtAnzahlMaennlich.TagExt = Nothing
        Me.txtAnzahlMaennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaennlich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextBorderColor = Nothing
        Me.txtAnzahlMaennlich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaennlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaennlich.Value = ""
        Me.txtAnzahlMaennlich.ValueMember = ""
        '
        'txtAnzahlGesamt
        '
        Me.txtAnzahlGesamt.AccessibleName = "Anzahl gesamt"
        Me.txtAnzahlGesamt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlGesamt.AllowedChars = "0123456789"
        Me.txtAnzahlGesamt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlGesamt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlGesamt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlGesamt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlGesamt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtAnzahlGesamt.ButtonImageUser = Nothing
        Me.txtAnzahlGesamt.ButtonTabStop = False
        Me.txtAnzahlGesamt.ButtonToolTip = ""
        Me.txtAnzahlGesamt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlGesamt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlGesamt.ContextMenuInt = Nothing
        Me.txtAnzahlGesamt.DisplayMember = ""
        Me.txtAnzahlGesamt.DisplayText = ""
        Me.txtAnzahlGesamt.DropDownWidth = 80
        Me.txtAnzahlGesamt.EingabeToolTip = ""
        Me.txtAnzahlGesamt.Einheit = "cm"
        Me.txtAnzahlGesamt.EinheitWidth = 25
        Me.txtAnzahlGesamt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlGesamt.FileDialog_FilterIndex = 1
        Me.txtAnzahlGesamt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlGesamt.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlGesamt.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlGesamt.IsButtonEnabled = True
        Me.txtAnzahlGesamt.IsButtonVisible = False
        Me.txtAnzahlGesamt.IsCheckForDistinctValues = True
        Me.txtAnzahlGesamt.IsCheckForListItems = False
        Me.txtAnzahlGesamt.IsDisableEvents = False
        Me.txtAnzahlGesamt.IsEinheitVisible = False
        Me.txtAnzahlGesamt.IsLabelBold = False
        Me.txtAnzahlGesamt.IsLabelVisible = True
        Me.txtAnzahlGesamt.IsMultiLine = False
        Me.txtAnzahlGesamt.IsReadOnly = False
        Me.txtAnzahlGesamt.IsShowActiveBackColor = False
        Me.txtAnzahlGesamt.IsShowReadOnlyBackColor = True
        Me.txtAnzahlGesamt.IsSorted = True
        Me.txtAnzahlGesamt.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlGesamt.Label = "Anzahl"
        Me.txtAnzahlGesamt.LabelWidth = 130
        Me.txtAnzahlGesamt.Location = New System.Drawing.Point(12, 33)
        Me.txtAnzahlGesamt.MaxLength = 32767
        Me.txtAnzahlGesamt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlGesamt.Name = "txtAnzahlGesamt"
        Me.txtAnzahlGesamt.OLEDBConnection = Nothing
        Me.txtAnzahlGesamt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlGesamt.SelectOnFocus = True
        Me.txtAnzahlGesamt.SelectSQL = ""
        Me.txtAnzahlGesamt.Size = New System.Drawing.Size(626, 21)
        Me.txtAnzahlGesamt.TabIndex = 1
        Me.txtAnzahlGesamt.TagExt = Nothing
        Me.txtAnzahlGesamt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlGesamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlGesamt.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlGesamt.TextBorderColor = Nothing
        Me.txtAnzahlGesamt.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlGesamt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlGesamt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlGesamt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlGesamt.Value = ""
        Me.txtAnzahlGesamt.ValueMember = ""
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "& bernehmen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 511)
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
        Me.FormFooter.Size = New System.Drawing.Size(650, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdLock})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(650, 31)
        Me.KryptonHeader.TabIndex = 38
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Beifang erfassen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdLock
        '
        Me.cmdLock.UniqueName = "57e91df997964295a4b7ce5119f7c901"
        '
        'frmEditFischkatasterBeifang
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 549)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.PanelData)
        Me.Controls.Add(Me.KryptonHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditFischkatasterBeifang"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtAnzahlWeiblich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaennlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlGesamt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtVerhalten As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEinheit As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtMasseKgGesamt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdLock As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
