Partial Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditOrt))
        Me.lblNutzung.Size = New System.Drawing.Size(58, 20)
        Me.lblNutzung.TabIndex = 27
        Me.lblNutzung.Values.Text = "Nutzung"
        '
        'lblAusgangsgestein
        '
        Me.lblAusgangsgestein.Location = New System.Drawing.Point(6, 195)
        Me.lblAusgangsgestein.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAusgangsgestein.Name = "lblAusgangsgestein"
        Me.lblAusgangsgestein.Size = New System.Drawing.Size(103, 20)
        Me.lblAusgangsgestein.TabIndex = 26
        Me.lblAusgangsgestein.Values.Text = "Ausgangsgestein"
        '
        'lblLichtverhaeltnisse
        '
        Me.lblLichtverhaeltnisse.Location = New System.Drawing.Point(6, 171)
        Me.lblLichtverhaeltnisse.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLichtverhaeltnisse.Name = "lblLichtverhaeltnisse"
        Me.lblLichtverhaeltnisse.Size = New System.Drawing.Size(100, 20)
        Me.lblLichtverhaeltnisse.TabIndex = 25
        Me.lblLichtverhaeltnisse.Values.Text = "Lichtverhältnisse"
        '
        'lblWasserhaushalt
        '
        Me.lblWasserhaushalt.Location = New System.Drawing.Point(6, 147)
        Me.lblWasserhaushalt.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblWasserhaushalt.Name = "lblWasserhaushalt"
        Me.lblWasserhaushalt.Size = New System.Drawing.Size(96, 20)
        Me.lblWasserhaushalt.TabIndex = 24
        Me.lblWasserhaushalt.Values.Text = "Wasserhaushalt"
        '
        'lblPflanzengesellschaftSonstige
        '
        Me.lblPflanzengesellschaftSonstige.Location = New System.Drawing.Point(6, 123)
        Me.lblPflanzengesellschaftSonstige.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblPflanzengesellschaftSonstige.Name = "lblPflanzengesellschaftSonstige"
        Me.lblPflanzengesellschaftSonstige.Size = New System.Drawing.Size(177, 20)
        Me.lblPflanzengesellschaftSonstige.TabIndex = 23
        Me.lblPflanzengesellschaftSonstige.Values.Text = "Pflanzengesellschaft (sonstige)"
        '
        'lblPflanzengesellschaft
        '
        Me.lblPflanzengesellschaft.Location = New System.Drawing.Point(6, 99)
        Me.lblPflanzengesellschaft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblPflanzengesellschaft.Name = "lblPflanzengesellschaft"
        Me.lblPflanzengesellschaft.Size = New System.Drawing.Size(120, 20)
        Me.lblPflanzengesellschaft.TabIndex = 22
        Me.lblPflanzengesellschaft.Values.Text = "Pflanzengesellschaft"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(6, 75)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 21
        Me.lblDatum.Values.Text = "Datum"
        '
        'lblHerkunft
        '
        Me.lblHerkunft.Location = New System.Drawing.Point(6, 3)
        Me.lblHerkunft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerkunft.Name = "lblHerkunft"
        Me.lblHerkunft.Size = New System.Drawing.Size(133, 20)
        Me.lblHerkunft.TabIndex = 20
        Me.lblHerkunft.Values.Text = "Herkunftsbezeichnung"
        '
        'txtExposition
        '
        Me.txtExposition.AccessibleName = "Biberrevierdetail"
        Me.txtExposition.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtExposition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExposition.ButtonTabStop = False
        Me.txtExposition.ButtonToolTip = "Exposition auswählen..."
        Me.txtExposition.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtExposition.DataFilter = ""
        Me.txtExposition.DataTable = Nothing
        Me.txtExposition.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtExposition.DisplayMember = ""
        Me.txtExposition.ExcludeSearchColumns = CType(resources.GetObject("txtExposition.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtExposition.InfoText = ""
        Me.txtExposition.IsButtonEnabled = True
        Me.txtExposition.IsClosePopupIfNone = True
        Me.txtExposition.IsLabelBold = False
        Me.txtExposition.IsLabelVisible = False
        Me.txtExposition.IsOpenPopupIfNone = True
        Me.txtExposition.IsReadOnly = False
        Me.txtExposition.IsResetTextOnValidate = True
        Me.txtExposition.IsShowActiveBackColor = False
        Me.txtExposition.IsShowAllIfNone = True
        Me.txtExposition.IsShowAllIfOnlyOneLeft = True
        Me.txtExposition.IsShowInfoTextTooltip = False
        Me.txtExposition.IsShowListToolTips = True
        Me.txtExposition.IsShowReadOnlyBackColor = True
        Me.txtExposition.IsSorted = True
        Me.txtExposition.Label = "Biberrevierdetail"
        Me.txtExposition.LabelWidth = 140
        Me.txtExposition.ListTimerInterval = 400
        Me.txtExposition.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtExposition.ListToolTipsPositionDelta_X = 10
        Me.txtExposition.ListToolTipsPositionDelta_Y = 24
        Me.txtExposition.Location = New System.Drawing.Point(204, 316)
        Me.txtExposition.Margin = New System.Windows.Forms.Padding(1)
        Me.txtExposition.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtExposition.Name = "txtExposition"
        Me.txtExposition.OnlySearchColumns = CType(resources.GetObject("txtExposition.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtExposition.OwnerForm = Nothing
        Me.txtExposition.PopupMinimumWidth = 300
        Me.txtExposition.SearchInText = True
        Me.txtExposition.SearchInValueMember = True
        Me.txtExposition.SearchOnlyDisplayMember = False
        Me.txtExposition.SelectOnFocus = True
        Me.txtExposition.Size = New System.Drawing.Size(530, 21)
        Me.txtExposition.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtExposition.SortedColumn = ""
        Me.txtExposition.TabIndex = 13
        Me.txtExposition.TagExt = Nothing
        Me.txtExposition.TextActiveBackColor = System.Drawing.Color.White
        Me.txtExposition.TextBackColor = System.Drawing.Color.White
        Me.txtExposition.TextBorderColor = Nothing
        Me.txtExposition.TextColor = System.Drawing.Color.Black
        Me.txtExposition.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtExposition.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtExposition.Ticks = CType(0, Long)
        Me.txtExposition.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtExposition.Value = ""
        Me.txtExposition.ValueMember = ""
        Me.txtExposition.VisibleColumns = CType(resources.GetObject("txtExposition.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtExposition.WatermarkText = ""
        '
        'txtNutzungIntensitaet
        '
        Me.txtNutzungIntensitaet.AccessibleName = "Status"
        Me.txtNutzungIntensitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtNutzungIntensitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNutzungIntensitaet.ButtonTabStop = False
        Me.txtNutzungIntensitaet.ButtonToolTip = "Nutzung (Intensität) auswählen..."
        Me.txtNutzungIntensitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNutzungIntensitaet.DataFilter = ""
        Me.txtNutzungIntensitaet.DataTable = Nothing
        Me.txtNutzungIntensitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtNutzungIntensitaet.DisplayMember = ""
        Me.txtNutzungIntensitaet.ExcludeSearchColumns = CType(resources.GetObject("txtNutzungIntensitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNutzungIntensitaet.InfoText = ""
        Me.txtNutzungIntensitaet.IsButtonEnabled = True
        Me.txtNutzungIntensitaet.IsClosePopupIfNone = True
        Me.txtNutzungIntensitaet.IsLabelBold = False
        Me.txtNutzungIntensitaet.IsLabelVisible = False
        Me.txtNutzungIntensitaet.IsOpenPopupIfNone = True
        Me.txtNutzungIntensitaet.IsReadOnly = False
        Me.txtNutzungIntensitaet.IsResetTextOnValidate = True
        Me.txtNutzungIntensitaet.IsShowActiveBackColor = False
        Me.txtNutzungIntensitaet.IsShowAllIfNone = True
        Me.txtNutzungIntensitaet.IsShowAllIfOnlyOneLeft = True
        Me.txtNutzungIntensitaet.IsShowInfoTextTooltip = False
        Me.txtNutzungIntensitaet.IsShowListToolTips = True
        Me.txtNutzungIntensitaet.IsShowReadOnlyBackColor = True
        Me.txtNutzungIntensitaet.IsSorted = True
        Me.txtNutzungIntensitaet.Label = "Status"
        Me.txtNutzungIntensitaet.LabelWidth = 140
        Me.txtNutzungIntensitaet.ListTimerInterval = 400
        Me.txtNutzungIntensitaet.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtNutzungIntensitaet.ListToolTipsPositionDelta_X = 10
        Me.txtNutzungIntensitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtNutzungIntensitaet.Location = New System.Drawing.Point(204, 244)
        Me.txtNutzungIntensitaet.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNutzungIntensitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNutzungIntensitaet.Name = "txtNutzungIntensitaet"
        Me.txtNutzungIntensitaet.OnlySearchColumns = CType(resources.GetObject("txtNutzungIntensitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNutzungIntensitaet.OwnerForm = Nothing
        Me.txtNutzungIntensitaet.PopupMinimumWidth = 300
        Me.txtNutzungIntensitaet.SearchInText = True
        Me.txtNutzungIntensitaet.SearchInValueMember = True
        Me.txtNutzungIntensitaet.SearchOnlyDisplayMember = False
        Me.txtNutzungIntensitaet.SelectOnFocus = True
        Me.txtNutzungIntensitaet.Size = New System.Drawing.Size(530, 21)
        Me.txtNutzungIntensitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNutzungIntensitaet.SortedColumn = ""
        Me.txtNutzungIntensitaet.TabIndex = 10
        Me.txtNutzungIntensitaet.TagExt = Nothing
        Me.txtNutzungIntensitaet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNutzungIntensitaet.TextBackColor = System.Drawing.Color.White
        Me.txtNutzungIntensitaet.TextBorderColor = Nothing
        Me.txtNutzungIntensitaet.TextColor = System.Drawing.Color.Black
        Me.txtNutzungIntensitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNutzungIntensitaet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNutzungIntensitaet.Ticks = CType(0, Long)
        Me.txtNutzungIntensitaet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtNutzungIntensitaet.Value = ""
        Me.txtNutzungIntensitaet.ValueMember = ""
        Me.txtNutzungIntensitaet.VisibleColumns = CType(resources.GetObject("txtNutzungIntensitaet.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNutzungIntensitaet.WatermarkText = ""
        '
        'txtLichtverhaeltnisse
        '
        Me.txtLichtverhaeltnisse.AccessibleName = "Einzugsgebiet"
        Me.txtLichtverhaeltnisse.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtLichtverhaeltnisse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLichtverhaeltnisse.ButtonTabStop = False
        Me.txtLichtverhaeltnisse.ButtonToolTip = "Lichtverhältnisse auswählen..."
        Me.txtLichtverhaeltnisse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLichtverhaeltnisse.DataFilter = ""
        Me.txtLichtverhaeltnisse.DataTable = Nothing
        Me.txtLichtverhaeltnisse.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtLichtverhaeltnisse.DisplayMember = ""
        Me.txtLichtverhaeltnisse.ExcludeSearchColumns = CType(resources.GetObject("txtLichtverhaeltnisse.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLichtverhaeltnisse.InfoText = ""
        Me.txtLichtverhaeltnisse.IsButtonEnabled = True
        Me.txtLichtverhaeltnisse.IsClosePopupIfNone = True
        Me.txtLichtverhaeltnisse.IsLabelBold = False
        Me.txtLichtverhaeltnisse.IsLabelVisible = False
        Me.txtLichtverhaeltnisse.IsOpenPopupIfNone = True
        Me.txtLichtverhaeltnisse.IsReadOnly = False
        Me.txtLichtverhaeltnisse.IsResetTextOnValidate = True
        Me.txtLichtverhaeltnisse.IsShowActiveBackColor = False
        Me.txtLichtverhaeltnisse.IsShowAllIfNone = True
        Me.txtLichtverhaeltnisse.IsShowAllIfOnlyOneLeft = True
        Me.txtLichtverhaeltnisse.IsShowInfoTextTooltip = False
        Me.txtLichtverhaeltnisse.IsShowListToolTips = True
        Me.txtLichtverhaeltnisse.IsShowReadOnlyBackColor = True
        Me.txtLichtverhaeltnisse.IsSorted = True
        Me.txtLichtverhaeltnisse.Label = "Einzugsgebiet"
        Me.txtLichtverhaeltnisse.LabelWidth = 140
        Me.txtLichtverhaeltnisse.ListTimerInterval = 400
        Me.txtLichtverhaeltnisse.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtLichtverhaeltnisse.ListToolTipsPositionDelta_X = 10
        Me.txtLichtverhaeltnisse.ListToolTipsPositionDelta_Y = 24
        Me.txtLichtverhaeltnisse.Location = New System.Drawing.Point(204, 172)
        Me.txtLichtverhaeltnisse.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLichtverhaeltnisse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLichtverhaeltnisse.Name = "txtLichtverhaeltnisse"
        Me.txtLichtverhaeltnisse.OnlySearchColumns = CType(resources.GetObject("txtLichtverhaeltnisse.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLichtverhaeltnisse.OwnerForm = Nothing
        Me.txtLichtverhaeltnisse.PopupMinimumWidth = 300
        Me.txtLichtverhaeltnisse.SearchInText = True
        Me.txtLichtverhaeltnisse.SearchInValueMember = True
        Me.txtLichtverhaeltnisse.SearchOnlyDisplayMember = False
        Me.txtLichtverhaeltnisse.SelectOnFocus = True
        Me.txtLichtverhaeltnisse.Size = New System.Drawing.Size(530, 21)
        Me.txtLichtverhaeltnisse.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLichtverhaeltnisse.SortedColumn = ""
        Me.txtLichtverhaeltnisse.TabIndex = 7
        Me.txtLichtverhaeltnisse.TagExt = Nothing
        Me.txtLichtverhaeltnisse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLichtverhaeltnisse.TextBackColor = System.Drawing.Color.White
        Me.txtLichtverhaeltnisse.TextBorderColor = Nothing
        Me.txtLichtverhaeltnisse.TextColor = System.Drawing.Color.Black
        Me.txtLichtverhaeltnisse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLichtverhaeltnisse.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLichtverhaeltnisse.Ticks = CType(0, Long)
        Me.txtLichtverhaeltnisse.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtLichtverhaeltnisse.Value = ""
        Me.txtLichtverhaeltnisse.ValueMember = ""
        Me.txtLichtverhaeltnisse.VisibleColumns = CType(resources.GetObject("txtLichtverhaeltnisse.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLichtverhaeltnisse.WatermarkText = ""
        '
        'txtPflanzengesellschaft
        '
        Me.txtPflanzengesellschaft.AccessibleName = "Naturraum"
        Me.txtPflanzengesellschaft.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtPflanzengesellschaft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPflanzengesellschaft.ButtonTabStop = False
        Me.txtPflanzengesellschaft.ButtonToolTip = "Pflanzengesellschaft auswählen..."
        Me.txtPflanzengesellschaft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPflanzengesellschaft.DataFilter = ""
        Me.txtPflanzengesellschaft.DataTable = Nothing
        Me.txtPflanzengesellschaft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtPflanzengesellschaft.DisplayMember = ""
        Me.txtPflanzengesellschaft.ExcludeSearchColumns = CType(resources.GetObject("txtPflanzengesellschaft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtPflanzengesellschaft.InfoText = ""
        Me.txtPflanzengesellschaft.IsButtonEnabled = True
        Me.txtPflanzengesellschaft.IsClosePopupIfNone = True
        Me.txtPflanzengesellschaft.IsLabelBold = False
        Me.txtPflanzengesellschaft.IsLabelVisible = False
        Me.txtPflanzengesellschaft.IsOpenPopupIfNone = True
        Me.txtPflanzengesellschaft.IsReadOnly = False
        Me.txtPflanzengesellschaft.IsResetTextOnValidate = True
        Me.txtPflanzengesellschaft.IsShowActiveBackColor = False
        Me.txtPflanzengesellschaft.IsShowAllIfNone = True
        Me.txtPflanzengesellschaft.IsShowAllIfOnlyOneLeft = True
        Me.txtPflanzengesellschaft.IsShowInfoTextTooltip = False
        Me.txtPflanzengesellschaft.IsShowListToolTips = True
        Me.txtPflanzengesellschaft.IsShowReadOnlyBackColor = True
        Me.txtPflanzengesellschaft.IsSorted = True
        Me.txtPflanzengesellschaft.Label = "Naturraum"
        Me.txtPflanzengesellschaft.LabelWidth = 140
        Me.txtPflanzengesellschaft.ListTimerInterval = 400
        Me.txtPflanzengesellschaft.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtPflanzengesellschaft.ListToolTipsPositionDelta_X = 10
        Me.txtPflanzengesellschaft.ListToolTipsPositionDelta_Y = 24
        Me.txtPflanzengesellschaft.Location = New System.Drawing.Point(204, 100)
        Me.txtPflanzengesellschaft.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPflanzengesellschaft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPflanzengesellschaft.Name = "txtPflanzengesellschaft"
        Me.txtPflanzengesellschaft.OnlySearchColumns = CType(resources.GetObject("txtPflanzengesellschaft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtPflanzengesellschaft.OwnerForm = Nothing
        Me.txtPflanzengesellschaft.PopupMinimumWidth = 300
        Me.txtPflanzengesellschaft.SearchInText = True
        Me.txtPflanzengesellschaft.SearchInValueMember = True
        Me.txtPflanzengesellschaft.SearchOnlyDisplayMember = False
        Me.txtPflanzengesellschaft.SelectOnFocus = True
        Me.txtPflanzengesellschaft.Size = New System.Drawing.Size(530, 21)
        Me.txtPflanzengesellschaft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtPflanzengesellschaft.SortedColumn = ""
        Me.txtPflanzengesellschaft.TabIndex = 4
        Me.txtPflanzengesellschaft.TagExt = Nothing
        Me.txtPflanzengesellschaft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPflanzengesellschaft.TextBackColor = System.Drawing.Color.White
        Me.txtPflanzengesellschaft.TextBorderColor = Nothing
        Me.txtPflanzengesellschaft.TextColor = System.Drawing.Color.Black
        Me.txtPflanzengesellschaft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPflanzengesellschaft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtPflanzengesellschaft.Ticks = CType(0, Long)
        Me.txtPflanzengesellschaft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtPflanzengesellschaft.Value = ""
        Me.txtPflanzengesellschaft.ValueMember = ""
        Me.txtPflanzengesellschaft.VisibleColumns = CType(resources.GetObject("txtPflanzengesellschaft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtPflanzengesellschaft.WatermarkText = ""
        '
        'txtWasserhaushalt
        '
        Me.txtWasserhaushalt.AccessibleName = "Gewässertyp"
        Me.txtWasserhaushalt.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtWasserhaushalt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWasserhaushalt.ButtonTabStop = False
        Me.txtWasserhaushalt.ButtonToolTip = "Wasserhaushalt auswählen..."
        Me.txtWasserhaushalt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWasserhaushalt.DataFilter = ""
        Me.txtWasserhaushalt.DataTable = Nothing
        Me.txtWasserhaushalt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtWasserhaushalt.DisplayMember = ""
        Me.txtWasserhaushalt.ExcludeSearchColumns = CType(resources.GetObject("txtWasserhaushalt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtWasserhaushalt.InfoText = ""
        Me.txtWasserhaushalt.IsButtonEnabled = True
        Me.txtWasserhaushalt.IsClosePopupIfNone = True
        Me.txtWasserhaushalt.IsLabelBold = False
        Me.txtWasserhaushalt.IsLabelVisible = False
        Me.txtWasserhaushalt.IsOpenPopupIfNone = True
        Me.txtWasserhaushalt.IsReadOnly = False
        Me.txtWasserhaushalt.IsResetTextOnValidate = True
        Me.txtWasserhaushalt.IsShowActiveBackColor = False
        Me.txtWasserhaushalt.IsShowAllIfNone = True
        Me.txtWasserhaushalt.IsShowAllIfOnlyOneLeft = True
        Me.txtWasserhaushalt.IsShowInfoTextTooltip = False
        Me.txtWasserhaushalt.IsShowListToolTips = True
        Me.txtWasserhaushalt.IsShowReadOnlyBackColor = True
        Me.txtWasserhaushalt.IsSorted = True
        Me.txtWasserhaushalt.Label = "Gewässertyp"
        Me.txtWasserhaushalt.LabelWidth = 140
        Me.txtWasserhaushalt.ListTimerInterval = 400
        Me.txtWasserhaushalt.ListToolTipsDelay = cRibbon_Group_Bearbeiten
        Me.txtWasserhaushalt.ListToolTipsPositionDelta_X = 10
        Me.txtWasserhaushalt.ListToolTipsPositionDelta_Y = 24
        Me.txtWasserhaushalt.Location = New System.Drawing.Point(204, 148)
        Me.txtWasserhaushalt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWasserhaushalt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWasserhaushalt.Name = "txtWasserhaushalt"
        Me.txtWasserhaushalt.OnlySearchColumns = CType(resources.GetObject("txtWasserhaushalt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtWasserhaushalt.OwnerForm = Nothing
        Me.txtWasserhaushalt.PopupMinimumWidth = 300
        Me.txtWasserhaushalt.SearchInText = True
        Me.txtWasserhaushalt.SearchInValueMember = True
        Me.txtWasserhaushalt.SearchOnlyDisplayMember = False
        Me.txtWasserhaushalt.SelectOnFocus = True
        Me.txtWasserhaushalt.Size = New System.Drawing.Size(530, 21)
        Me.txtWasserhaushalt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtWasserhaushalt.SortedColumn = ""
        Me.txtWasserhaushalt.TabIndex = 6
        Me.txtWasserhaushalt.TagExt = Nothing
        Me.txtWasserhaushalt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWasserhaushalt.TextBackColor = System.Drawing.Color.White
        Me.txtWasserhaushalt.TextBorderColor = Nothing
        Me.txtWasserhaushalt.TextColor = System.Drawing.Color.Black
        Me.txtWasserhaushalt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWasserhaushalt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWasserhaushalt.Ticks = CType(0, Long)
        Me.txtWasserhaushalt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtWasserhaushalt.Value = ""
        Me.txtWasserhaushalt.ValueMember = ""
        Me.txtWasserhaushalt.VisibleColumns = CType(resources.GetObject("txtWasserhaushalt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtWasserhaushalt.WatermarkText = ""
        '
        'HeaderHabitatDaten
        '
        Me.HeaderHabitatDaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderHabitatDaten.Location = New System.Drawing.Point(0, 0)
        Me.HeaderHabitatDaten.Name = "HeaderHabitatDaten"
        Me.HeaderHabitatDaten.Size = New System.Drawing.Size(748, 31)
        Me.HeaderHabitatDaten.TabIndex = 14
        Me.HeaderHabitatDaten.Values.Description = ""
        Me.HeaderHabitatDaten.Values.Heading = "Habitatdaten"
        Me.HeaderHabitatDaten.Values.Image = Nothing
        '
        'panRegionen
        '
        Me.panRegionen.Controls.Add(Me.Gebiete_Regionen)
        Me.panRegionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRegionen.Location = New System.Drawing.Point(0, 0)
        Me.panRegionen.Name = "panRegionen"
        Me.panRegionen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panRegionen.Size = New System.Drawing.Size(748, 545)
        Me.panRegionen.TabIndex = 37
        '
        'Gebiete_Regionen
        '
        Me.Gebiete_Regionen.Application = Nothing
        Me.Gebiete_Regionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Regionen.IsToolbarVisible = True
        Me.Gebiete_Regionen.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Regionen.Name = "Gebiete_Regionen"
        Me.Gebiete_Regionen.Ort = Nothing
        Me.Gebiete_Regionen.Size = New System.Drawing.Size(748, 545)
        Me.Gebiete_Regionen.TabIndex = 1
        '
        'panShapeData
        '
        Me.panShapeData.Controls.Add(Me.Gebiete_ShapeData)
        Me.panShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panShapeData.Location = New System.Drawing.Point(0, 0)
        Me.panShapeData.Name = "panShapeData"
        Me.panShapeData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panShapeData.Size = New System.Drawing.Size(748, 545)
        Me.panShapeData.TabIndex = 36
        '
        'Gebiete_ShapeData
        '
        Me.Gebiete_ShapeData.Application = Nothing
        Me.Gebiete_ShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_ShapeData.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_ShapeData.Name = "Gebiete_ShapeData"
        Me.Gebiete_ShapeData.Ort = Nothing
        Me.Gebiete_ShapeData.Size = New System.Drawing.Size(748, 545)
        Me.Gebiete_ShapeData.TabIndex = 2
        '
        'panOrtstypen
        '
        Me.panOrtstypen.Controls.Add(Me.Gebiete_Ortstypen)
        Me.panOrtstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOrtstypen.Location = New System.Drawing.Point(0, 0)
        Me.panOrtstypen.Name = "panOrtstypen"
        Me.panOrtstypen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panOrtstypen.Size = New System.Drawing.Size(748, 545)
        Me.panOrtstypen.TabIndex = 35
        '
        'Gebiete_Ortstypen
        '
        Me.Gebiete_Ortstypen.Application = Nothing
        Me.Gebiete_Ortstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Ortstypen.IsToolbarVisible = True
        Me.Gebiete_Ortstypen.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Ortstypen.Name = "Gebiete_Ortstypen"
        Me.Gebiete_Ortstypen.Ort = Nothing
        Me.Gebiete_Ortstypen.Size = New System.Drawing.Size(748, 545)
        Me.Gebiete_Ortstypen.TabIndex = 0
        '
        'panJournal
        '
        Me.panJournal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panJournal.Controls.Add(Me.Gebiete_Journal)
        Me.panJournal.Location = New System.Drawing.Point(723, 136)
        Me.panJournal.Name = "panJournal"
        Me.panJournal.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panJournal.Size = New System.Drawing.Size(110, 124)
        Me.panJournal.TabIndex = 33
        '
        'Gebiete_Journal
        '
        Me.Gebiete_Journal.Application = Nothing
        Me.Gebiete_Journal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Journal.ID_JournalTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtJournalType.Gefaehrung
        Me.Gebiete_Journal.IsToolbarVisible = False
        Me.Gebiete_Journal.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Journal.Name = "Gebiete_Journal"
        Me.Gebiete_Journal.Ort = Nothing
        Me.Gebiete_Journal.Selected_GUID = ""
        Me.Gebiete_Journal.Size = New System.Drawing.Size(110, 124)
        Me.Gebiete_Journal.TabIndex = 0
        '
        'panTimeLine
        '
        Me.panTimeLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panTimeLine.Controls.Add(Me.Gebiete_TimeLine)
        Me.panTimeLine.Location = New System.Drawing.Point(723, 6)
        Me.panTimeLine.Name = "panTimeLine"
        Me.panTimeLine.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panTimeLine.Size = New System.Drawing.Size(110, 124)
        Me.panTimeLine.TabIndex = 32
        '
        'Gebiete_TimeLine
        '
        Me.Gebiete_TimeLine.Application = Nothing
        Me.Gebiete_TimeLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_TimeLine.IsToolbarVisible = False
        Me.Gebiete_TimeLine.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_TimeLine.Name = "Gebiete_TimeLine"
        Me.Gebiete_TimeLine.Ort = Nothing
        Me.Gebiete_TimeLine.Selected_GUID = ""
        Me.Gebiete_TimeLine.Size = New System.Drawing.Size(110, 124)
        Me.Gebiete_TimeLine.TabIndex = 6
        '
        'SplitContainer_Main
        '
        Me.SplitContainer_Main.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Main.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer_Main.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Main.Name = "SplitContainer_Main"
        '
        'SplitContainer_Main.Panel1
        '
        Me.SplitContainer_Main.Panel1.Controls.Add(Me.panDaten)
        Me.SplitContainer_Main.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainer_Main.Panel1MinSize = 0
        '
        'SplitContainer_Main.Panel2
        '
        Me.SplitContainer_Main.Panel2.Controls.Add(Me.Gebiete_Details)
        Me.SplitContainer_Main.Panel2MinSize = 200
        Me.SplitContainer_Main.Size = New System.Drawing.Size(969, 545)
        Me.SplitContainer_Main.SplitterDistance = 748
        Me.SplitContainer_Main.TabIndex = 18
        '
        'Gebiete_Details
        '
        Me.Gebiete_Details.Application = Nothing
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.GMap_StatusBarVisible = False
        Me.Gebiete_Details.GMap_ToolBarVisible = False
        Me.Gebiete_Details.IsShowClosedKorrekturElemente = False
        Me.Gebiete_Details.IsShowFiles = False
        Me.Gebiete_Details.IsShowGeographischeElemente = False
        Me.Gebiete_Details.IsShowKorrekturElemente = False
        Me.Gebiete_Details.IsShowMap = False
        Me.Gebiete_Details.IsShowOrtsdatenOrDetails = False
        Me.Gebiete_Details.IsWriteProtected = False
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.RegistryType = ""
        Me.Gebiete_Details.Size = New System.Drawing.Size(216, 545)
        Me.Gebiete_Details.TabIndex = 0
        '
        'KryptonRibbon
        '
        Me.KryptonRibbon.AllowFormIntegrate = True
        Me.KryptonRibbon.InDesignHelperMode = False
        Me.KryptonRibbon.Name = "KryptonRibbon"
        Me.KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Below
        Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.Tab_Bearbeiten})
        Me.KryptonRibbon.SelectedContext = Nothing
        Me.KryptonRibbon.SelectedTab = Me.Tab_Bearbeiten
        Me.KryptonRibbon.ShowMinimizeButton = False
        Me.KryptonRibbon.Size = New System.Drawing.Size(1114, 143)
        Me.KryptonRibbon.TabIndex = 31
        '
        'Tab_Bearbeiten
        '
        Me.Tab_Bearbeiten.Text = "Bearbeiten"
        '
        'KryptonLabel15
        '
        Me.KryptonLabel15.Location = New System.Drawing.Point(6, 3)
        Me.KryptonLabel15.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel15.Name = "KryptonLabel15"
        Me.KryptonLabel15.Size = New System.Drawing.Size(57, 20)
        Me.KryptonLabel15.TabIndex = 20
        Me.KryptonLabel15.Values.Text = "Betreuer"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(6, 51)
        Me.KryptonLabel1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(51, 20)
        Me.KryptonLabel1.TabIndex = 36
        Me.KryptonLabel1.Values.Text = "Pächter"
        '
        'KryptonLabel13
        '
        Me.KryptonLabel13.Location = New System.Drawing.Point(6, 99)
        Me.KryptonLabel13.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel13.Name = "KryptonLabel13"
        Me.KryptonLabel13.Size = New System.Drawing.Size(70, 20)
        Me.KryptonLabel13.TabIndex = 22
        Me.KryptonLabel13.Values.Text = "Naturraum"
        '
        'KryptonLabel11
        '
        Me.KryptonLabel11.Location = New System.Drawing.Point(6, 147)
        Me.KryptonLabel11.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel11.Name = "KryptonLabel11"
        Me.KryptonLabel11.Size = New System.Drawing.Size(96, 20)
        Me.KryptonLabel11.TabIndex = 24
        Me.KryptonLabel11.Values.Text = "Wasserhaushalt"
        '
        'KryptonLabel9
        '
        Me.KryptonLabel9.Location = New System.Drawing.Point(6, 195)
        Me.KryptonLabel9.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel9.Name = "KryptonLabel9"
        Me.KryptonLabel9.Size = New System.Drawing.Size(103, 20)
        Me.KryptonLabel9.TabIndex = 26
        Me.KryptonLabel9.Values.Text = "Ausgangsgestein"
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(6, 243)
        Me.KryptonLabel7.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(119, 20)
        Me.KryptonLabel7.TabIndex = 28
        Me.KryptonLabel7.Values.Text = "Nutzung (Intensität)"
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(6, 291)
        Me.KryptonLabel5.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(108, 20)
        Me.KryptonLabel5.TabIndex = 30
        Me.KryptonLabel5.Values.Text = "Verteilung der Art"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(6, 338)
        Me.KryptonLabel3.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(68, 20)
        Me.KryptonLabel3.TabIndex = 32
        Me.KryptonLabel3.Values.Text = "Inklination"
        '
        'SplittContainer_Buttons
        '
        Me.SplittContainer_Buttons.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplittContainer_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplittContainer_Buttons.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplittContainer_Buttons.IsSplitterFixed = True
        Me.SplittContainer_Buttons.Location = New System.Drawing.Point(0, 143)
        Me.SplittContainer_Buttons.Name = "SplittContainer_Buttons"
        '
        'SplittContainer_Buttons.Panel1
        '
        Me.SplittContainer_Buttons.Panel1.Controls.Add(Me.lstBereich)
        Me.SplittContainer_Buttons.Panel1.Controls.Add(Me.HeaderButtonLeiste)
        '
        'SplittContainer_Buttons.Panel2
        '
        Me.SplittContainer_Buttons.Panel2.Controls.Add(Me.SplitContainer_Main)
        Me.SplittContainer_Buttons.Size = New System.Drawing.Size(1114, 545)
        Me.SplittContainer_Buttons.SplitterDistance = 140
        Me.SplittContainer_Buttons.TabIndex = 32
        '
        'lstBereich
        '
        Me.lstBereich.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.ListGroupCustom1
        Me.lstBereich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBereich.Items.AddRange(New Object() {"sdgsdf"})
        Me.lstBereich.Location = New System.Drawing.Point(0, 31)
        Me.lstBereich.Name = "lstBereich"
        Me.lstBereich.Size = New System.Drawing.Size(140, 514)
        Me.lstBereich.TabIndex = 31
        '
        'HeaderButtonLeiste
        '
        Me.HeaderButtonLeiste.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderButtonLeiste.Location = New System.Drawing.Point(0, 0)
        Me.HeaderButtonLeiste.Name = "HeaderButtonLeiste"
        Me.HeaderButtonLeiste.Size = New System.Drawing.Size(140, 31)
        Me.HeaderButtonLeiste.TabIndex = 30
        Me.HeaderButtonLeiste.Values.Description = ""
        Me.HeaderButtonLeiste.Values.Heading = "Bereich"
        Me.HeaderButtonLeiste.Values.Image = Nothing
        '
        'frmEditOrt
        '
        Me.AllowFormChrome = False
        Me.ClientSize = New System.Drawing.Size(1114, 726)
        Me.Controls.Add(Me.SplittContainer_Buttons)
        Me.Controls.Add(Me.KryptonRibbon)
        Me.Controls.Add(Me.FormFooter)
        Me.CustomCaptionArea = New System.Drawing.Rectangle(89, 28, 1025, 26)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmEditOrt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDaten.ResumeLayout(False)
        CType(Me.panFFHMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFFHMonitoring.ResumeLayout(False)
        Me.panFFHMonitoring.PerformLayout()
        CType(Me.panFFHMonitoringItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFFHMonitoringItems.ResumeLayout(False)
        Me.tlpFFHMonitoring.ResumeLayout(False)
        Me.tlpFFHMonitoring.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.panWeitereDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panWeitereDaten.ResumeLayout(False)
        Me.panWeitereDaten.PerformLayout()
        CType(Me.panWeitereDatenItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panWeitereDatenItems.ResumeLayout(False)
        Me.tlpWeitereDaten.ResumeLayout(False)
        Me.tlpWeitereDaten.PerformLayout()
        CType(Me.panGrundDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGrundDaten.ResumeLayout(False)
        Me.panGrundDaten.PerformLayout()
        CType(Me.panGrundDatenItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGrundDatenItems.ResumeLayout(False)
        Me.tlpGrundDaten.ResumeLayout(False)
        Me.tlpGrundDaten.PerformLayout()
        CType(Me.panHabitatDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panHabitatDaten.ResumeLayout(False)
        Me.panHabitatDaten.PerformLayout()
        CType(Me.panHabitatDatenItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panHabitatDatenItems.ResumeLayout(False)
        Me.tlpHabitatDaten.ResumeLayout(False)
        Me.tlpHabitatDaten.PerformLayout()
        CType(Me.panRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panRegionen.ResumeLayout(False)
        CType(Me.panShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panShapeData.ResumeLayout(False)
        CType(Me.panOrtstypen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrtstypen.ResumeLayout(False)
        CType(Me.panJournal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panJournal.ResumeLayout(False)
        CType(Me.panTimeLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTimeLine.ResumeLayout(False)
        CType(Me.SplitContainer_Main.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Main.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer_Main.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Main.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Main.ResumeLayout(False)
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplittContainer_Buttons.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer_Buttons.Panel1.ResumeLayout(False)
        Me.SplittContainer_Buttons.Panel1.PerformLayout()
        CType(Me.SplittContainer_Buttons.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer_Buttons.Panel2.ResumeLayout(False)
        CType(Me.SplittContainer_Buttons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplittContainer_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
