Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Partial Class frmEditOrt
    Inherits KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditOrt))
        Me.txtOrtsstatus.SearchInText = True
        Me.txtOrtsstatus.SearchInValueMember = True
        Me.txtOrtsstatus.SearchOnlyDisplayMember = False
        Me.txtOrtsstatus.SelectOnFocus = True
        Me.txtOrtsstatus.Size = New System.Drawing.Size(530, 21)
        Me.txtOrtsstatus.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtOrtsstatus.SortedColumn = ""
        Me.txtOrtsstatus.TabIndex = 10
        Me.txtOrtsstatus.TagExt = Nothing
        Me.txtOrtsstatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrtsstatus.TextBackColor = System.Drawing.Color.White
        Me.txtOrtsstatus.TextBorderColor = Nothing
        Me.txtOrtsstatus.TextColor = System.Drawing.Color.Black
        Me.txtOrtsstatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOrtsstatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrtsstatus.Ticks = CType(0, Long)
        Me.txtOrtsstatus.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtOrtsstatus.Value = ""
        Me.txtOrtsstatus.ValueMember = ""
        Me.txtOrtsstatus.VisibleColumns = CType(resources.GetObject("txtOrtsstatus.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrtsstatus.WatermarkText = ""
        '
        'txtKastennummer
        '
        Me.txtKastennummer.AccessibleName = "Kastennummer"
        Me.txtKastennummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKastennummer.AllowedChars = "0123456789"
        Me.txtKastennummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKastennummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKastennummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKastennummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKastennummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKastennummer.ButtonImageUser = Nothing
        Me.txtKastennummer.ButtonTabStop = False
        Me.txtKastennummer.ButtonToolTip = ""
        Me.txtKastennummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKastennummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtKastennummer.ContextMenuInt = Nothing
        Me.txtKastennummer.DisplayMember = ""
        Me.txtKastennummer.DisplayText = ""
        Me.txtKastennummer.DropDownWidth = 80
        Me.txtKastennummer.EingabeToolTip = ""
        Me.txtKastennummer.Einheit = "Label1"
        Me.txtKastennummer.EinheitWidth = 30
        Me.txtKastennummer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKastennummer.FileDialog_FilterIndex = 1
        Me.txtKastennummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKastennummer.FileDialog_ShowNewFolderButton = True
        Me.txtKastennummer.ForeColor = System.Drawing.Color.Coral
        Me.txtKastennummer.IsButtonEnabled = True
        Me.txtKastennummer.IsButtonVisible = False
        Me.txtKastennummer.IsCheckForDistinctValues = True
        Me.txtKastennummer.IsCheckForListItems = False
        Me.txtKastennummer.IsDisableEvents = False
        Me.txtKastennummer.IsEinheitVisible = False
        Me.txtKastennummer.IsLabelBold = False
        Me.txtKastennummer.IsLabelVisible = False
        Me.txtKastennummer.IsMultiLine = False
        Me.txtKastennummer.IsReadOnly = False
        Me.txtKastennummer.IsShowActiveBackColor = False
        Me.txtKastennummer.IsShowReadOnlyBackColor = True
        Me.txtKastennummer.IsSorted = True
        Me.txtKastennummer.IsUseAdjustWidthComboBox = True
        Me.txtKastennummer.Label = "Kastennummer"
        Me.txtKastennummer.LabelWidth = 140
        Me.txtKastennummer.Location = New System.Drawing.Point(204, 220)
        Me.txtKastennummer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKastennummer.MaxLength = 0
        Me.txtKastennummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKastennummer.Name = "txtKastennummer"
        Me.txtKastennummer.OLEDBConnection = Nothing
        Me.txtKastennummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKastennummer.SelectOnFocus = True
        Me.txtKastennummer.SelectSQL = ""
        Me.txtKastennummer.Size = New System.Drawing.Size(530, 21)
        Me.txtKastennummer.TabIndex = 9
        Me.txtKastennummer.TagExt = Nothing
        Me.txtKastennummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKastennummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKastennummer.TextBackColor = System.Drawing.Color.White
        Me.txtKastennummer.TextBorderColor = Nothing
        Me.txtKastennummer.TextColor = System.Drawing.Color.Black
        Me.txtKastennummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKastennummer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKastennummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKastennummer.Value = ""
        Me.txtKastennummer.ValueMember = ""
        '
        'txtKastentyp
        '
        Me.txtKastentyp.AccessibleName = "Kastentyp"
        Me.txtKastentyp.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtKastentyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKastentyp.ButtonTabStop = False
        Me.txtKastentyp.ButtonToolTip = "Kastentyp auswählen"
        Me.txtKastentyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKastentyp.DataFilter = ""
        Me.txtKastentyp.DataTable = Nothing
        Me.txtKastentyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtKastentyp.DisplayMember = ""
        Me.txtKastentyp.ExcludeSearchColumns = CType(resources.GetObject("txtKastentyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtKastentyp.InfoText = ""
        Me.txtKastentyp.IsButtonEnabled = True
        Me.txtKastentyp.IsClosePopupIfNone = True
        Me.txtKastentyp.IsLabelBold = False
        Me.txtKastentyp.IsLabelVisible = False
        Me.txtKastentyp.IsOpenPopupIfNone = True
        Me.txtKastentyp.IsReadOnly = False
        Me.txtKastentyp.IsResetTextOnValidate = True
        Me.txtKastentyp.IsShowActiveBackColor = False
        Me.txtKastentyp.IsShowAllIfNone = True
        Me.txtKastentyp.IsShowAllIfOnlyOneLeft = True
        Me.txtKastentyp.IsShowInfoTextTooltip = False
        Me.txtKastentyp.IsShowListToolTips = True
        Me.txtKastentyp.IsShowReadOnlyBackColor = True
        Me.txtKastentyp.IsSorted = True
        Me.txtKastentyp.Label = "Kastentyp"
        Me.txtKastentyp.LabelWidth = 140
        Me.txtKastentyp.ListTimerInterval = 400
        Me.txtKastentyp.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtKastentyp.ListToolTipsPositionDelta_X = 10
        Me.txtKastentyp.ListToolTipsPositionDelta_Y = 24
        Me.txtKastentyp.Location = New System.Drawing.Point(204, 196)
        Me.txtKastentyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKastentyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKastentyp.Name = "txtKastentyp"
        Me.txtKastentyp.OnlySearchColumns = CType(resources.GetObject("txtKastentyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtKastentyp.OwnerForm = Nothing
        Me.txtKastentyp.PopupMinimumWidth = 300
        Me.txtKastentyp.SearchInText = True
        Me.txtKastentyp.SearchInValueMember = True
        Me.txtKastentyp.SearchOnlyDisplayMember = False
        Me.txtKastentyp.SelectOnFocus = True
        Me.txtKastentyp.Size = New System.Drawing.Size(530, 21)
        Me.txtKastentyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtKastentyp.SortedColumn = ""
        Me.txtKastentyp.TabIndex = 8
        Me.txtKastentyp.TagExt = Nothing
        Me.txtKastentyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKastentyp.TextBackColor = System.Drawing.Color.White
        Me.txtKastentyp.TextBorderColor = Nothing
        Me.txtKastentyp.TextColor = System.Drawing.Color.Black
        Me.txtKastentyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKastentyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKastentyp.Ticks = CType(0, Long)
        Me.txtKastentyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtKastentyp.Value = ""
        Me.txtKastentyp.ValueMember = ""
        Me.txtKastentyp.VisibleColumns = CType(resources.GetObject("txtKastentyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtKastentyp.WatermarkText = ""
        '
        'txtEinzugsgebiet
        '
        Me.txtEinzugsgebiet.AccessibleName = "Einzugsgebiet"
        Me.txtEinzugsgebiet.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtEinzugsgebiet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEinzugsgebiet.ButtonTabStop = False
        Me.txtEinzugsgebiet.ButtonToolTip = "Einzugsgebiet auswählen"
        Me.txtEinzugsgebiet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEinzugsgebiet.DataFilter = ""
        Me.txtEinzugsgebiet.DataTable = Nothing
        Me.txtEinzugsgebiet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtEinzugsgebiet.DisplayMember = ""
        Me.txtEinzugsgebiet.ExcludeSearchColumns = CType(resources.GetObject("txtEinzugsgebiet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinzugsgebiet.InfoText = ""
        Me.txtEinzugsgebiet.IsButtonEnabled = True
        Me.txtEinzugsgebiet.IsClosePopupIfNone = True
        Me.txtEinzugsgebiet.IsLabelBold = False
        Me.txtEinzugsgebiet.IsLabelVisible = False
        Me.txtEinzugsgebiet.IsOpenPopupIfNone = True
        Me.txtEinzugsgebiet.IsReadOnly = False
        Me.txtEinzugsgebiet.IsResetTextOnValidate = True
        Me.txtEinzugsgebiet.IsShowActiveBackColor = False
        Me.txtEinzugsgebiet.IsShowAllIfNone = True
        Me.txtEinzugsgebiet.IsShowAllIfOnlyOneLeft = True
        Me.txtEinzugsgebiet.IsShowInfoTextTooltip = False
        Me.txtEinzugsgebiet.IsShowListToolTips = True
        Me.txtEinzugsgebiet.IsShowReadOnlyBackColor = True
        Me.txtEinzugsgebiet.IsSorted = True
        Me.txtEinzugsgebiet.Label = "Einzugsgebiet"
        Me.txtEinzugsgebiet.LabelWidth = 140
        Me.txtEinzugsgebiet.ListTimerInterval = 400
        Me.txtEinzugsgebiet.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtEinzugsgebiet.ListToolTipsPositionDelta_X = 10
        Me.txtEinzugsgebiet.ListToolTipsPositionDelta_Y = 24
        Me.txtEinzugsgebiet.Location = New System.Drawing.Point(204, 172)
        Me.txtEinzugsgebiet.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEinzugsgebiet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEinzugsgebiet.Name = "txtEinzugsgebiet"
        Me.txtEinzugsgebiet.OnlySearchColumns = CType(resources.GetObject("txtEinzugsgebiet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinzugsgebiet.OwnerForm = Nothing
        Me.txtEinzugsgebiet.PopupMinimumWidth = 300
        Me.txtEinzugsgebiet.SearchInText = True
        Me.txtEinzugsgebiet.SearchInValueMember = True
        Me.txtEinzugsgebiet.SearchOnlyDisplayMember = False
        Me.txtEinzugsgebiet.SelectOnFocus = True
        Me.txtEinzugsgebiet.Size = New System.Drawing.Size(530, 21)
        Me.txtEinzugsgebiet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEinzugsgebiet.SortedColumn = ""
        Me.txtEinzugsgebiet.TabIndex = 7
        Me.txtEinzugsgebiet.TagExt = Nothing
        Me.txtEinzugsgebiet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEinzugsgebiet.TextBackColor = System.Drawing.Color.White
        Me.txtEinzugsgebiet.TextBorderColor = Nothing
        Me.txtEinzugsgebiet.TextColor = System.Drawing.Color.Black
        Me.txtEinzugsgebiet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEinzugsgebiet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEinzugsgebiet.Ticks = CType(0, Long)
        Me.txtEinzugsgebiet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtEinzugsgebiet.Value = ""
        Me.txtEinzugsgebiet.ValueMember = ""
        Me.txtEinzugsgebiet.VisibleColumns = CType(resources.GetObject("txtEinzugsgebiet.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinzugsgebiet.WatermarkText = ""
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleName = "Gewässer"
        Me.txtGewaesser.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtGewaesser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGewaesser.ButtonTabStop = False
        Me.txtGewaesser.ButtonToolTip = "Gewässer auswählen"
        Me.txtGewaesser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGewaesser.DataFilter = ""
        Me.txtGewaesser.DataTable = Nothing
        Me.txtGewaesser.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtGewaesser.DisplayMember = ""
        Me.txtGewaesser.ExcludeSearchColumns = CType(resources.GetObject("txtGewaesser.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGewaesser.InfoText = ""
        Me.txtGewaesser.IsButtonEnabled = True
        Me.txtGewaesser.IsClosePopupIfNone = True
        Me.txtGewaesser.IsLabelBold = False
        Me.txtGewaesser.IsLabelVisible = False
        Me.txtGewaesser.IsOpenPopupIfNone = True
        Me.txtGewaesser.IsReadOnly = False
        Me.txtGewaesser.IsResetTextOnValidate = True
        Me.txtGewaesser.IsShowActiveBackColor = False
        Me.txtGewaesser.IsShowAllIfNone = True
        Me.txtGewaesser.IsShowAllIfOnlyOneLeft = True
        Me.txtGewaesser.IsShowInfoTextTooltip = False
        Me.txtGewaesser.IsShowListToolTips = True
        Me.txtGewaesser.IsShowReadOnlyBackColor = True
        Me.txtGewaesser.IsSorted = True
        Me.txtGewaesser.Label = "Gewässer"
        Me.txtGewaesser.LabelWidth = 140
        Me.txtGewaesser.ListTimerInterval = 400
        Me.txtGewaesser.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtGewaesser.ListToolTipsPositionDelta_X = 10
        Me.txtGewaesser.ListToolTipsPositionDelta_Y = 24
        Me.txtGewaesser.Location = New System.Drawing.Point(204, 124)
        Me.txtGewaesser.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGewaesser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.OnlySearchColumns = CType(resources.GetObject("txtGewaesser.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGewaesser.OwnerForm = Nothing
        Me.txtGewaesser.PopupMinimumWidth = 300
        Me.txtGewaesser.SearchInText = True
        Me.txtGewaesser.SearchInValueMember = True
        Me.txtGewaesser.SearchOnlyDisplayMember = False
        Me.txtGewaesser.SelectOnFocus = True
        Me.txtGewaesser.Size = New System.Drawing.Size(530, 21)
        Me.txtGewaesser.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGewaesser.SortedColumn = ""
        Me.txtGewaesser.TabIndex = 5
        Me.txtGewaesser.TagExt = Nothing
        Me.txtGewaesser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextBorderColor = Nothing
        Me.txtGewaesser.TextColor = System.Drawing.Color.Black
        Me.txtGewaesser.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGewaesser.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGewaesser.Ticks = CType(0, Long)
        Me.txtGewaesser.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtGewaesser.Value = ""
        Me.txtGewaesser.ValueMember = ""
        Me.txtGewaesser.VisibleColumns = CType(resources.GetObject("txtGewaesser.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGewaesser.WatermarkText = ""
        '
        'txtBetreuer
        '
        Me.txtBetreuer.AccessibleName = "Betreuer"
        Me.txtBetreuer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtBetreuer.ButtonTabStop = False
        Me.txtBetreuer.ButtonToolTip = "Betreuer auswählen"
        Me.txtBetreuer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBetreuer.DataFilter = ""
        Me.txtBetreuer.DataTable = Nothing
        Me.txtBetreuer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBetreuer.DisplayMember = ""
        Me.txtBetreuer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBetreuer.ExcludeSearchColumns = CType(resources.GetObject("txtBetreuer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBetreuer.InfoText = ""
        Me.txtBetreuer.IsButtonEnabled = True
        Me.txtBetreuer.IsClosePopupIfNone = True
        Me.txtBetreuer.IsLabelBold = False
        Me.txtBetreuer.IsLabelVisible = False
        Me.txtBetreuer.IsOpenPopupIfNone = True
        Me.txtBetreuer.IsReadOnly = False
        Me.txtBetreuer.IsResetTextOnValidate = True
        Me.txtBetreuer.IsShowActiveBackColor = False
        Me.txtBetreuer.IsShowAllIfNone = True
        Me.txtBetreuer.IsShowAllIfOnlyOneLeft = False
        Me.txtBetreuer.IsShowInfoTextTooltip = False
        Me.txtBetreuer.IsShowListToolTips = True
        Me.txtBetreuer.IsShowReadOnlyBackColor = True
        Me.txtBetreuer.IsSorted = True
        Me.txtBetreuer.Label = "Betreuer"
        Me.txtBetreuer.LabelWidth = 140
        Me.txtBetreuer.ListTimerInterval = 400
        Me.txtBetreuer.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtBetreuer.ListToolTipsPositionDelta_X = 10
        Me.txtBetreuer.ListToolTipsPositionDelta_Y = 24
        Me.txtBetreuer.Location = New System.Drawing.Point(204, 4)
        Me.txtBetreuer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBetreuer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBetreuer.Name = "txtBetreuer"
        Me.txtBetreuer.OnlySearchColumns = CType(resources.GetObject("txtBetreuer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBetreuer.OwnerForm = Nothing
        Me.txtBetreuer.PopupMinimumWidth = 300
        Me.txtBetreuer.SearchInText = True
        Me.txtBetreuer.SearchInValueMember = True
        Me.txtBetreuer.SearchOnlyDisplayMember = False
        Me.txtBetreuer.SelectOnFocus = True
        Me.txtBetreuer.Size = New System.Drawing.Size(530, 22)
        Me.txtBetreuer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBetreuer.SortedColumn = ""
        Me.txtBetreuer.TabIndex = 0
        Me.txtBetreuer.TagExt = Nothing
        Me.txtBetreuer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBetreuer.TextBackColor = System.Drawing.Color.White
        Me.txtBetreuer.TextBorderColor = Nothing
        Me.txtBetreuer.TextColor = System.Drawing.Color.Black
        Me.txtBetreuer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBetreuer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBetreuer.Ticks = CType(0, Long)
        Me.txtBetreuer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBetreuer.Value = ""
        Me.txtBetreuer.ValueMember = ""
        Me.txtBetreuer.VisibleColumns = CType(resources.GetObject("txtBetreuer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBetreuer.WatermarkText = ""
        '
        'txtLandschaftstyp
        '
        Me.txtLandschaftstyp.AccessibleName = "Landschaftstyp"
        Me.txtLandschaftstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtLandschaftstyp.ButtonTabStop = False
        Me.txtLandschaftstyp.ButtonToolTip = "Landschaftstyp auswählen"
        Me.txtLandschaftstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLandschaftstyp.DataFilter = ""
        Me.txtLandschaftstyp.DataTable = Nothing
        Me.txtLandschaftstyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtLandschaftstyp.DisplayMember = ""
        Me.txtLandschaftstyp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLandschaftstyp.ExcludeSearchColumns = CType(resources.GetObject("txtLandschaftstyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLandschaftstyp.InfoText = ""
        Me.txtLandschaftstyp.IsButtonEnabled = True
        Me.txtLandschaftstyp.IsClosePopupIfNone = True
        Me.txtLandschaftstyp.IsLabelBold = False
        Me.txtLandschaftstyp.IsLabelVisible = False
        Me.txtLandschaftstyp.IsOpenPopupIfNone = True
        Me.txtLandschaftstyp.IsReadOnly = False
        Me.txtLandschaftstyp.IsResetTextOnValidate = True
        Me.txtLandschaftstyp.IsShowActiveBackColor = False
        Me.txtLandschaftstyp.IsShowAllIfNone = True
        Me.txtLandschaftstyp.IsShowAllIfOnlyOneLeft = True
        Me.txtLandschaftstyp.IsShowInfoTextTooltip = False
        Me.txtLandschaftstyp.IsShowListToolTips = True
        Me.txtLandschaftstyp.IsShowReadOnlyBackColor = True
        Me.txtLandschaftstyp.IsSorted = True
        Me.txtLandschaftstyp.Label = "Landschaftstyp"
        Me.txtLandschaftstyp.LabelWidth = 140
        Me.txtLandschaftstyp.ListTimerInterval = 400
        Me.txtLandschaftstyp.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtLandschaftstyp.ListToolTipsPositionDelta_X = 10
        Me.txtLandschaftstyp.ListToolTipsPositionDelta_Y = 24
        Me.txtLandschaftstyp.Location = New System.Drawing.Point(204, 76)
        Me.txtLandschaftstyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLandschaftstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLandschaftstyp.Name = "txtLandschaftstyp"
        Me.txtLandschaftstyp.OnlySearchColumns = CType(resources.GetObject("txtLandschaftstyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLandschaftstyp.OwnerForm = Nothing
        Me.txtLandschaftstyp.PopupMinimumWidth = 300
        Me.txtLandschaftstyp.SearchInText = True
        Me.txtLandschaftstyp.SearchInValueMember = True
        Me.txtLandschaftstyp.SearchOnlyDisplayMember = False
        Me.txtLandschaftstyp.SelectOnFocus = True
        Me.txtLandschaftstyp.Size = New System.Drawing.Size(530, 22)
        Me.txtLandschaftstyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLandschaftstyp.SortedColumn = ""
        Me.txtLandschaftstyp.TabIndex = 3
        Me.txtLandschaftstyp.TagExt = Nothing
        Me.txtLandschaftstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLandschaftstyp.TextBackColor = System.Drawing.Color.White
        Me.txtLandschaftstyp.TextBorderColor = Nothing
        Me.txtLandschaftstyp.TextColor = System.Drawing.Color.Black
        Me.txtLandschaftstyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLandschaftstyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLandschaftstyp.Ticks = CType(0, Long)
        Me.txtLandschaftstyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtLandschaftstyp.Value = ""
        Me.txtLandschaftstyp.ValueMember = ""
        Me.txtLandschaftstyp.VisibleColumns = CType(resources.GetObject("txtLandschaftstyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLandschaftstyp.WatermarkText = ""
        '
        'txtNaturraum
        '
        Me.txtNaturraum.AccessibleName = "Naturraum"
        Me.txtNaturraum.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtNaturraum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNaturraum.ButtonTabStop = False
        Me.txtNaturraum.ButtonToolTip = "Naturraum auswählen"
        Me.txtNaturraum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNaturraum.DataFilter = ""
        Me.txtNaturraum.DataTable = Nothing
        Me.txtNaturraum.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtNaturraum.DisplayMember = ""
        Me.txtNaturraum.ExcludeSearchColumns = CType(resources.GetObject("txtNaturraum.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNaturraum.InfoText = ""
        Me.txtNaturraum.IsButtonEnabled = True
        Me.txtNaturraum.IsClosePopupIfNone = True
        Me.txtNaturraum.IsLabelBold = False
        Me.txtNaturraum.IsLabelVisible = False
        Me.txtNaturraum.IsOpenPopupIfNone = True
        Me.txtNaturraum.IsReadOnly = False
        Me.txtNaturraum.IsResetTextOnValidate = True
        Me.txtNaturraum.IsShowActiveBackColor = False
        Me.txtNaturraum.IsShowAllIfNone = True
        Me.txtNaturraum.IsShowAllIfOnlyOneLeft = True
        Me.txtNaturraum.IsShowInfoTextTooltip = False
        Me.txtNaturraum.IsShowListToolTips = True
        Me.txtNaturraum.IsShowReadOnlyBackColor = True
        Me.txtNaturraum.IsSorted = True
        Me.txtNaturraum.Label = "Naturraum"
        Me.txtNaturraum.LabelWidth = 140
        Me.txtNaturraum.ListTimerInterval = 400
        Me.txtNaturraum.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtNaturraum.ListToolTipsPositionDelta_X = 10
        Me.txtNaturraum.ListToolTipsPositionDelta_Y = 24
        Me.txtNaturraum.Location = New System.Drawing.Point(204, 100)
        Me.txtNaturraum.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNaturraum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNaturraum.Name = "txtNaturraum"
        Me.txtNaturraum.OnlySearchColumns = CType(resources.GetObject("txtNaturraum.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNaturraum.OwnerForm = Nothing
        Me.txtNaturraum.PopupMinimumWidth = 300
        Me.txtNaturraum.SearchInText = True
        Me.txtNaturraum.SearchInValueMember = True
        Me.txtNaturraum.SearchOnlyDisplayMember = False
        Me.txtNaturraum.SelectOnFocus = True
        Me.txtNaturraum.Size = New System.Drawing.Size(530, 21)
        Me.txtNaturraum.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNaturraum.SortedColumn = ""
        Me.txtNaturraum.TabIndex = 4
        Me.txtNaturraum.TagExt = Nothing
        Me.txtNaturraum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNaturraum.TextBackColor = System.Drawing.Color.White
        Me.txtNaturraum.TextBorderColor = Nothing
        Me.txtNaturraum.TextColor = System.Drawing.Color.Black
        Me.txtNaturraum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNaturraum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNaturraum.Ticks = CType(0, Long)
        Me.txtNaturraum.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtNaturraum.Value = ""
        Me.txtNaturraum.ValueMember = ""
        Me.txtNaturraum.VisibleColumns = CType(resources.GetObject("txtNaturraum.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNaturraum.WatermarkText = ""
        '
        'txtGewaessertyp
        '
        Me.txtGewaessertyp.AccessibleName = "Gewässertyp"
        Me.txtGewaessertyp.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtGewaessertyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGewaessertyp.ButtonTabStop = False
        Me.txtGewaessertyp.ButtonToolTip = "Gewässertyp auswählen"
        Me.txtGewaessertyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGewaessertyp.DataFilter = ""
        Me.txtGewaessertyp.DataTable = Nothing
        Me.txtGewaessertyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtGewaessertyp.DisplayMember = ""
        Me.txtGewaessertyp.ExcludeSearchColumns = CType(resources.GetObject("txtGewaessertyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGewaessertyp.InfoText = ""
        Me.txtGewaessertyp.IsButtonEnabled = True
        Me.txtGewaessertyp.IsClosePopupIfNone = True
        Me.txtGewaessertyp.IsLabelBold = False
        Me.txtGewaessertyp.IsLabelVisible = False
        Me.txtGewaessertyp.IsOpenPopupIfNone = True
        Me.txtGewaessertyp.IsReadOnly = False
        Me.txtGewaessertyp.IsResetTextOnValidate = True
        Me.txtGewaessertyp.IsShowActiveBackColor = False
        Me.txtGewaessertyp.IsShowAllIfNone = True
        Me.txtGewaessertyp.IsShowAllIfOnlyOneLeft = True
        Me.txtGewaessertyp.IsShowInfoTextTooltip = False
        Me.txtGewaessertyp.IsShowListToolTips = True
        Me.txtGewaessertyp.IsShowReadOnlyBackColor = True
        Me.txtGewaessertyp.IsSorted = True
        Me.txtGewaessertyp.Label = "Gewässertyp"
        Me.txtGewaessertyp.LabelWidth = 140
        Me.txtGewaessertyp.ListTimerInterval = 400
        Me.txtGewaessertyp.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtGewaessertyp.ListToolTipsPositionDelta_X = 10
        Me.txtGewaessertyp.ListToolTipsPositionDelta_Y = 24
        Me.txtGewaessertyp.Location = New System.Drawing.Point(204, 148)
        Me.txtGewaessertyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGewaessertyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewaessertyp.Name = "txtGewaessertyp"
        Me.txtGewaessertyp.OnlySearchColumns = CType(resources.GetObject("txtGewaessertyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGewaessertyp.OwnerForm = Nothing
        Me.txtGewaessertyp.PopupMinimumWidth = 300
        Me.txtGewaessertyp.SearchInText = True
        Me.txtGewaessertyp.SearchInValueMember = True
        Me.txtGewaessertyp.SearchOnlyDisplayMember = False
        Me.txtGewaessertyp.SelectOnFocus = True
        Me.txtGewaessertyp.Size = New System.Drawing.Size(530, 21)
        Me.txtGewaessertyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGewaessertyp.SortedColumn = ""
        Me.txtGewaessertyp.TabIndex = 6
        Me.txtGewaessertyp.TagExt = Nothing
        Me.txtGewaessertyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewaessertyp.TextBackColor = System.Drawing.Color.White
        Me.txtGewaessertyp.TextBorderColor = Nothing
        Me.txtGewaessertyp.TextColor = System.Drawing.Color.Black
        Me.txtGewaessertyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGewaessertyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGewaessertyp.Ticks = CType(0, Long)
        Me.txtGewaessertyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtGewaessertyp.Value = ""
        Me.txtGewaessertyp.ValueMember = ""
        Me.txtGewaessertyp.VisibleColumns = CType(resources.GetObject("txtGewaessertyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGewaessertyp.WatermarkText = ""
        '
        'HeaderWeitereDaten
        '
        Me.HeaderWeitereDaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderWeitereDaten.Location = New System.Drawing.Point(0, 0)
        Me.HeaderWeitereDaten.Name = "HeaderWeitereDaten"
        Me.HeaderWeitereDaten.Size = New System.Drawing.Size(748, 31)
        Me.HeaderWeitereDaten.TabIndex = 15
        Me.HeaderWeitereDaten.Values.Description = ""
        Me.HeaderWeitereDaten.Values.Heading = "Weitere Daten"
        Me.HeaderWeitereDaten.Values.Image = Nothing
        '
        'panGrundDaten
        '
        Me.panGrundDaten.AutoScroll = True
        Me.panGrundDaten.AutoScrollMinSize = New System.Drawing.Size(0, 330)
        Me.panGrundDaten.Controls.Add(Me.panGrundDatenItems)
        Me.panGrundDaten.Controls.Add(Me.HeaderGrundDaten)
        Me.panGrundDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGrundDaten.Location = New System.Drawing.Point(0, 0)
        Me.panGrundDaten.Name = "panGrundDaten"
        Me.panGrundDaten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panGrundDaten.Size = New System.Drawing.Size(748, 545)
        Me.panGrundDaten.TabIndex = 30
        '
        'panGrundDatenItems
        '
        Me.panGrundDatenItems.Controls.Add(Me.tlpGrundDaten)
        Me.panGrundDatenItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGrundDatenItems.Location = New System.Drawing.Point(0, 31)
        Me.panGrundDatenItems.Name = "panGrundDatenItems"
        Me.panGrundDatenItems.Padding = New System.Windows.Forms.Padding(5)
        Me.panGrundDatenItems.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panGrundDatenItems.Size = New System.Drawing.Size(748, 514)
        Me.panGrundDatenItems.TabIndex = 1
        '
        'tlpGrundDaten
        '
        Me.tlpGrundDaten.BackColor = System.Drawing.Color.Transparent
        Me.tlpGrundDaten.ColumnCount = 3
        Me.tlpGrundDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpGrundDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGrundDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGrundDaten.Controls.Add(Me.lblHoehe, 0, 8)
        Me.tlpGrundDaten.Controls.Add(Me.lblBemerkung, 0, 11)
        Me.tlpGrundDaten.Controls.Add(Me.lblQualitaet, 0, 10)
        Me.tlpGrundDaten.Controls.Add(Me.lblBiotop, 0, 9)
        Me.tlpGrundDaten.Controls.Add(Me.lblRegion, 0, 7)
        Me.tlpGrundDaten.Controls.Add(Me.lblToleranz, 0, 6)
        Me.tlpGrundDaten.Controls.Add(Me.lblLAEA, 0, 5)
        Me.tlpGrundDaten.Controls.Add(Me.lblKoordinaten, 0, 3)
        Me.tlpGrundDaten.Controls.Add(Me.lblMTB, 0, 4)
        Me.tlpGrundDaten.Controls.Add(Me.lblNummer, 0, 2)
        Me.tlpGrundDaten.Controls.Add(Me.lblSynonyme, 0, 1)
        Me.tlpGrundDaten.Controls.Add(Me.lblOrtsbezeichnung, 0, 0)
        Me.tlpGrundDaten.Controls.Add(Me.txtShapeInfo, 2, 7)
        Me.tlpGrundDaten.Controls.Add(Me.txtBemerkung, 1, 11)
        Me.tlpGrundDaten.Controls.Add(Me.txtQualitaet, 1, 10)
        Me.tlpGrundDaten.Controls.Add(Me.txtBiotop, 1, 9)
        Me.tlpGrundDaten.Controls.Add(Me.txtRegion, 1, 7)
        Me.tlpGrundDaten.Controls.Add(Me.txtToleranz, 1, 6)
        Me.tlpGrundDaten.Controls.Add(Me.txtNummer, 1, 2)
        Me.tlpGrundDaten.Controls.Add(Me.txtSynonyme, 1, 1)
        Me.tlpGrundDaten.Controls.Add(Me.txtX, 1, 3)
        Me.tlpGrundDaten.Controls.Add(Me.txtLAEA, 1, 5)
        Me.tlpGrundDaten.Controls.Add(Me.txtOrtsbezeichnung, 1, 0)
        Me.tlpGrundDaten.Controls.Add(Me.txtHoehe, 1, 8)
        Me.tlpGrundDaten.Controls.Add(Me.txtY, 2, 3)
        Me.tlpGrundDaten.Controls.Add(Me.txtMTB, 1, 4)
        Me.tlpGrundDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGrundDaten.Location = New System.Drawing.Point(5, 5)
        Me.tlpGrundDaten.Name = "tlpGrundDaten"
        Me.tlpGrundDaten.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpGrundDaten.RowCount = 12
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGrundDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGrundDaten.Size = New System.Drawing.Size(738, 504)
        Me.tlpGrundDaten.TabIndex = 3
        '
        'lblHoehe
        '
        Me.lblHoehe.Location = New System.Drawing.Point(6, 195)
        Me.lblHoehe.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHoehe.Name = "lblHoehe"
        Me.lblHoehe.Size = New System.Drawing.Size(40, 20)
        Me.lblHoehe.TabIndex = 20
        Me.lblHoehe.Values.Text = "Höhe"
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Location = New System.Drawing.Point(6, 267)
        Me.lblBemerkung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(73, 20)
        Me.lblBemerkung.TabIndex = 19
        Me.lblBemerkung.Values.Text = "Bemerkung"
        '
        'lblQualitaet
        '
        Me.lblQualitaet.Location = New System.Drawing.Point(6, 243)
        Me.lblQualitaet.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblQualitaet.Name = "lblQualitaet"
        Me.lblQualitaet.Size = New System.Drawing.Size(54, 20)
        Me.lblQualitaet.TabIndex = 18
        Me.lblQualitaet.Values.Text = "Qualität"
        '
        'lblBiotop
        '
        Me.lblBiotop.Location = New System.Drawing.Point(6, 219)
        Me.lblBiotop.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBiotop.Name = "lblBiotop"
        Me.lblBiotop.Size = New System.Drawing.Size(47, 20)
        Me.lblBiotop.TabIndex = 17
        Me.lblBiotop.Values.Text = "Biotop"
        '
        'lblRegion
        '
        Me.lblRegion.Location = New System.Drawing.Point(6, 171)
        Me.lblRegion.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(120, 20)
        Me.lblRegion.TabIndex = 16
        Me.lblRegion.Values.Text = "Region / Shape-Info"
        '
        'lblToleranz
        '
        Me.lblToleranz.Location = New System.Drawing.Point(6, 147)
        Me.lblToleranz.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblToleranz.Name = "lblToleranz"
        Me.lblToleranz.Size = New System.Drawing.Size(57, 20)
        Me.lblToleranz.TabIndex = 15
        Me.lblToleranz.Values.Text = "Toleranz"
        '
        'lblLAEA
        '
        Me.lblLAEA.Location = New System.Drawing.Point(6, 123)
        Me.lblLAEA.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLAEA.Name = "lblLAEA"
        Me.lblLAEA.Size = New System.Drawing.Size(76, 20)
        Me.lblLAEA.TabIndex = 14
        Me.lblLAEA.Values.Text = "LAEA Raster"
        '
        'lblKoordinaten
        '
        Me.lblKoordinaten.Location = New System.Drawing.Point(6, 75)
        Me.lblKoordinaten.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblKoordinaten.Name = "lblKoordinaten"
        Me.lblKoordinaten.Size = New System.Drawing.Size(135, 20)
        Me.lblKoordinaten.TabIndex = 13
        Me.lblKoordinaten.Values.Text = "Rechtswert / Hochwert"
        '
        'lblMTB
        '
        Me.lblMTB.Location = New System.Drawing.Point(6, 99)
        Me.lblMTB.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMTB.Name = "lblMTB"
        Me.lblMTB.Size = New System.Drawing.Size(75, 20)
        Me.lblMTB.TabIndex = 12
        Me.lblMTB.Values.Text = "TK25 Raster"
        '
        'lblNummer
        '
        Me.lblNummer.Location = New System.Drawing.Point(6, 51)
        Me.lblNummer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNummer.Name = "lblNummer"
        Me.lblNummer.Size = New System.Drawing.Size(59, 20)
        Me.lblNummer.TabIndex = 11
        Me.lblNummer.Values.Text = "Nummer"
        '
        'lblSynonyme
        '
        Me.lblSynonyme.Location = New System.Drawing.Point(6, 27)
        Me.lblSynonyme.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSynonyme.Name = "lblSynonyme"
        Me.lblSynonyme.Size = New System.Drawing.Size(67, 20)
        Me.lblSynonyme.TabIndex = 10
        Me.lblSynonyme.Values.Text = "Synonyme"
        '
        'lblOrtsbezeichnung
        '
        Me.lblOrtsbezeichnung.Location = New System.Drawing.Point(6, 3)
        Me.lblOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtsbezeichnung.Name = "lblOrtsbezeichnung"
        Me.lblOrtsbezeichnung.Size = New System.Drawing.Size(103, 20)
        Me.lblOrtsbezeichnung.TabIndex = 9
        Me.lblOrtsbezeichnung.Values.Text = "Ortsbezeichnung"
        '
        'txtShapeInfo
        '
        Me.txtShapeInfo.AccessibleName = "Nummer"
        Me.txtShapeInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeInfo.AllowedChars = ""
        Me.txtShapeInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeInfo.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeInfo.ButtonImageUser = Nothing
        Me.txtShapeInfo.ButtonTabStop = False
        Me.txtShapeInfo.ButtonToolTip = ""
        Me.txtShapeInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtShapeInfo.ContextMenuInt = Nothing
        Me.txtShapeInfo.DisplayMember = ""
        Me.txtShapeInfo.DisplayText = ""
        Me.txtShapeInfo.DropDownWidth = 80
        Me.txtShapeInfo.EingabeToolTip = ""
        Me.txtShapeInfo.Einheit = "Label1"
        Me.txtShapeInfo.EinheitWidth = 30
        Me.txtShapeInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeInfo.FileDialog_FilterIndex = 1
        Me.txtShapeInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeInfo.FileDialog_ShowNewFolderButton = True
        Me.txtShapeInfo.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeInfo.IsButtonEnabled = True
        Me.txtShapeInfo.IsButtonVisible = False
        Me.txtShapeInfo.IsCheckForDistinctValues = True
        Me.txtShapeInfo.IsCheckForListItems = False
        Me.txtShapeInfo.IsDisableEvents = False
        Me.txtShapeInfo.IsEinheitVisible = False
        Me.txtShapeInfo.IsLabelBold = False
        Me.txtShapeInfo.IsLabelVisible = False
        Me.txtShapeInfo.IsMultiLine = False
        Me.txtShapeInfo.IsReadOnly = True
        Me.txtShapeInfo.IsShowActiveBackColor = False
        Me.txtShapeInfo.IsShowReadOnlyBackColor = True
        Me.txtShapeInfo.IsSorted = True
        Me.txtShapeInfo.IsUseAdjustWidthComboBox = True
        Me.txtShapeInfo.Label = "Nummer"
        Me.txtShapeInfo.LabelWidth = 140
        Me.txtShapeInfo.Location = New System.Drawing.Point(470, 172)
        Me.txtShapeInfo.Margin = New System.Windows.Forms.Padding(1)
        Me.txtShapeInfo.MaxLength = 32767
        Me.txtShapeInfo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeInfo.Name = "txtShapeInfo"
        Me.txtShapeInfo.OLEDBConnection = Nothing
        Me.txtShapeInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeInfo.SelectOnFocus = True
        Me.txtShapeInfo.SelectSQL = ""
        Me.txtShapeInfo.Size = New System.Drawing.Size(264, 21)
        Me.txtShapeInfo.TabIndex = 9
        Me.txtShapeInfo.TagExt = Nothing
        Me.txtShapeInfo.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeInfo.TextBackColor = System.Drawing.Color.White
        Me.txtShapeInfo.TextBorderColor = Nothing
        Me.txtShapeInfo.TextColor = System.Drawing.Color.Black
        Me.txtShapeInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeInfo.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeInfo.Value = ""
        Me.txtShapeInfo.ValueMember = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonImageUser = Nothing
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.tlpGrundDaten.SetColumnSpan(Me.txtBemerkung, 2)
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBemerkung.IsLabelVisible = False
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 140
        Me.txtBemerkung.Location = New System.Drawing.Point(204, 268)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(530, 232)
        Me.txtBemerkung.TabIndex = 13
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
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtQualitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaet.ButtonTabStop = False
        Me.txtQualitaet.ButtonToolTip = ""
        Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpGrundDaten.SetColumnSpan(Me.txtQualitaet, 2)
        Me.txtQualitaet.DataFilter = ""
        Me.txtQualitaet.DataTable = Nothing
        Me.txtQualitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQualitaet.DisplayMember = ""
        Me.txtQualitaet.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.InfoText = ""
        Me.txtQualitaet.IsButtonEnabled = True
        Me.txtQualitaet.IsClosePopupIfNone = True
        Me.txtQualitaet.IsLabelBold = False
        Me.txtQualitaet.IsLabelVisible = False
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
        Me.txtQualitaet.LabelWidth = 140
        Me.txtQualitaet.ListTimerInterval = 400
        Me.txtQualitaet.ListToolTipsDelay = CType(cRibbon_Group_Bearbeiten, Integer)
        Me.txtQualitaet.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaet.Location = New System.Drawing.Point(204, 244)
        Me.txtQualitaet.Margin = New System.Windows.Forms.Padding(1)
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.OnlySearchColumns = CType(resources.GetObject("txtQualitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.OwnerForm = Nothing
        Me.txtQualitaet.PopupMinimumWidth = 300
        Me.txtQualitaet.SearchInText = True
        Me.txtQualitaet.SearchInValueMember = True
        Me.txtQualitaet.SearchOnlyDisplayMember = False
        Me.txtQualitaet.SelectOnFocus = True
        Me.txtQualitaet.Size = New System.Drawing.Size(530, 21)
    End Sub

End Class
