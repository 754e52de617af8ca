Namespace BirdBase
Partial Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditBeobachtung))
        Me.txtQualitaetB.IsShowAllIfOnlyOneLeft = False
        Me.txtQualitaetB.IsShowInfoTextTooltip = False
        Me.txtQualitaetB.IsShowListToolTips = True
        Me.txtQualitaetB.IsShowReadOnlyBackColor = True
        Me.txtQualitaetB.IsSorted = True
        Me.txtQualitaetB.Label = "Qualität"
        Me.txtQualitaetB.LabelWidth = 90
        Me.txtQualitaetB.ListTimerInterval = 200
        Me.txtQualitaetB.ListToolTipsDelay = 1000
        Me.txtQualitaetB.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaetB.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaetB.Location = New System.Drawing.Point(11, 103)
        Me.txtQualitaetB.Margin = New System.Windows.Forms.Padding(1)
        Me.txtQualitaetB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaetB.Name = "txtQualitaetB"
        Me.txtQualitaetB.OnlySearchColumns = CType(resources.GetObject("txtQualitaetB.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaetB.OwnerForm = Nothing
        Me.txtQualitaetB.PopupMinimumWidth = 300
        Me.txtQualitaetB.SearchInText = True
        Me.txtQualitaetB.SearchInValueMember = True
        Me.txtQualitaetB.SearchOnlyDisplayMember = False
        Me.txtQualitaetB.SelectOnFocus = True
        Me.txtQualitaetB.Size = New System.Drawing.Size(311, 21)
        Me.txtQualitaetB.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQualitaetB.SortedColumn = ""
        Me.txtQualitaetB.TabIndex = 9
        Me.txtQualitaetB.TagExt = Nothing
        Me.txtQualitaetB.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQualitaetB.TextBackColor = System.Drawing.Color.White
        Me.txtQualitaetB.TextBorderColor = Nothing
        Me.txtQualitaetB.TextColor = System.Drawing.Color.Black
        Me.txtQualitaetB.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQualitaetB.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQualitaetB.Ticks = CType(0, Long)
        Me.txtQualitaetB.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtQualitaetB.Value = ""
        Me.txtQualitaetB.ValueMember = ""
        Me.txtQualitaetB.VisibleColumns = CType(resources.GetObject("txtQualitaetB.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaetB.WatermarkText = ""
        '
        'PanelStatusW
        '
        Me.PanelStatusW.Controls.Add(Me.txtFundzustandW)
        Me.PanelStatusW.Controls.Add(Me.txtFundstatusW)
        Me.PanelStatusW.Controls.Add(Me.txtFundursacheW)
        Me.PanelStatusW.Controls.Add(Me.txtQualitaetW)
        Me.PanelStatusW.Controls.Add(Me.txtBrutstatusW)
        Me.PanelStatusW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStatusW.Location = New System.Drawing.Point(0, 0)
        Me.PanelStatusW.Name = "PanelStatusW"
        Me.PanelStatusW.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelStatusW.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelStatusW.Size = New System.Drawing.Size(333, 130)
        Me.PanelStatusW.TabIndex = 11
        '
        'txtFundzustandW
        '
        Me.txtFundzustandW.AccessibleName = "Fundzustand"
        Me.txtFundzustandW.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtFundzustandW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundzustandW.ButtonTabStop = False
        Me.txtFundzustandW.ButtonToolTip = ""
        Me.txtFundzustandW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundzustandW.DataFilter = ""
        Me.txtFundzustandW.DataTable = Nothing
        Me.txtFundzustandW.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtFundzustandW.DisplayMember = ""
        Me.txtFundzustandW.ExcludeSearchColumns = CType(resources.GetObject("txtFundzustandW.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundzustandW.InfoText = ""
        Me.txtFundzustandW.IsButtonEnabled = True
        Me.txtFundzustandW.IsClosePopupIfNone = True
        Me.txtFundzustandW.IsLabelBold = False
        Me.txtFundzustandW.IsLabelVisible = True
        Me.txtFundzustandW.IsOpenPopupIfNone = True
        Me.txtFundzustandW.IsReadOnly = False
        Me.txtFundzustandW.IsResetTextOnValidate = True
        Me.txtFundzustandW.IsShowActiveBackColor = False
        Me.txtFundzustandW.IsShowAllIfNone = True
        Me.txtFundzustandW.IsShowAllIfOnlyOneLeft = False
        Me.txtFundzustandW.IsShowInfoTextTooltip = False
        Me.txtFundzustandW.IsShowListToolTips = True
        Me.txtFundzustandW.IsShowReadOnlyBackColor = True
        Me.txtFundzustandW.IsSorted = True
        Me.txtFundzustandW.Label = "Fundzustand"
        Me.txtFundzustandW.LabelWidth = 90
        Me.txtFundzustandW.ListTimerInterval = 200
        Me.txtFundzustandW.ListToolTipsDelay = 1000
        Me.txtFundzustandW.ListToolTipsPositionDelta_X = 10
        Me.txtFundzustandW.ListToolTipsPositionDelta_Y = 24
        Me.txtFundzustandW.Location = New System.Drawing.Point(10, 57)
        Me.txtFundzustandW.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFundzustandW.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundzustandW.Name = "txtFundzustandW"
        Me.txtFundzustandW.OnlySearchColumns = CType(resources.GetObject("txtFundzustandW.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundzustandW.OwnerForm = Nothing
        Me.txtFundzustandW.PopupMinimumWidth = 300
        Me.txtFundzustandW.SearchInText = True
        Me.txtFundzustandW.SearchInValueMember = True
        Me.txtFundzustandW.SearchOnlyDisplayMember = False
        Me.txtFundzustandW.SelectOnFocus = True
        Me.txtFundzustandW.Size = New System.Drawing.Size(311, 21)
        Me.txtFundzustandW.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundzustandW.SortedColumn = ""
        Me.txtFundzustandW.TabIndex = 2
        Me.txtFundzustandW.TagExt = Nothing
        Me.txtFundzustandW.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundzustandW.TextBackColor = System.Drawing.Color.White
        Me.txtFundzustandW.TextBorderColor = Nothing
        Me.txtFundzustandW.TextColor = System.Drawing.Color.Black
        Me.txtFundzustandW.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundzustandW.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundzustandW.Ticks = CType(0, Long)
        Me.txtFundzustandW.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtFundzustandW.Value = ""
        Me.txtFundzustandW.ValueMember = ""
        Me.txtFundzustandW.VisibleColumns = CType(resources.GetObject("txtFundzustandW.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundzustandW.WatermarkText = ""
        '
        'txtFundstatusW
        '
        Me.txtFundstatusW.AccessibleName = "Fundstatus"
        Me.txtFundstatusW.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtFundstatusW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundstatusW.ButtonTabStop = False
        Me.txtFundstatusW.ButtonToolTip = ""
        Me.txtFundstatusW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundstatusW.DataFilter = ""
        Me.txtFundstatusW.DataTable = Nothing
        Me.txtFundstatusW.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtFundstatusW.DisplayMember = ""
        Me.txtFundstatusW.ExcludeSearchColumns = CType(resources.GetObject("txtFundstatusW.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundstatusW.InfoText = ""
        Me.txtFundstatusW.IsButtonEnabled = True
        Me.txtFundstatusW.IsClosePopupIfNone = True
        Me.txtFundstatusW.IsLabelBold = False
        Me.txtFundstatusW.IsLabelVisible = True
        Me.txtFundstatusW.IsOpenPopupIfNone = True
        Me.txtFundstatusW.IsReadOnly = False
        Me.txtFundstatusW.IsResetTextOnValidate = True
        Me.txtFundstatusW.IsShowActiveBackColor = False
        Me.txtFundstatusW.IsShowAllIfNone = True
        Me.txtFundstatusW.IsShowAllIfOnlyOneLeft = False
        Me.txtFundstatusW.IsShowInfoTextTooltip = False
        Me.txtFundstatusW.IsShowListToolTips = True
        Me.txtFundstatusW.IsShowReadOnlyBackColor = True
        Me.txtFundstatusW.IsSorted = True
        Me.txtFundstatusW.Label = "Fundstatus"
        Me.txtFundstatusW.LabelWidth = 90
        Me.txtFundstatusW.ListTimerInterval = 200
        Me.txtFundstatusW.ListToolTipsDelay = 1000
        Me.txtFundstatusW.ListToolTipsPositionDelta_X = 10
        Me.txtFundstatusW.ListToolTipsPositionDelta_Y = 24
        Me.txtFundstatusW.Location = New System.Drawing.Point(10, 34)
        Me.txtFundstatusW.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFundstatusW.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundstatusW.Name = "txtFundstatusW"
        Me.txtFundstatusW.OnlySearchColumns = CType(resources.GetObject("txtFundstatusW.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundstatusW.OwnerForm = Nothing
        Me.txtFundstatusW.PopupMinimumWidth = 300
        Me.txtFundstatusW.SearchInText = True
        Me.txtFundstatusW.SearchInValueMember = True
        Me.txtFundstatusW.SearchOnlyDisplayMember = False
        Me.txtFundstatusW.SelectOnFocus = True
        Me.txtFundstatusW.Size = New System.Drawing.Size(311, 21)
        Me.txtFundstatusW.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundstatusW.SortedColumn = ""
        Me.txtFundstatusW.TabIndex = 1
        Me.txtFundstatusW.TagExt = Nothing
        Me.txtFundstatusW.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundstatusW.TextBackColor = System.Drawing.Color.White
        Me.txtFundstatusW.TextBorderColor = Nothing
        Me.txtFundstatusW.TextColor = System.Drawing.Color.Black
        Me.txtFundstatusW.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundstatusW.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundstatusW.Ticks = CType(0, Long)
        Me.txtFundstatusW.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtFundstatusW.Value = ""
        Me.txtFundstatusW.ValueMember = ""
        Me.txtFundstatusW.VisibleColumns = CType(resources.GetObject("txtFundstatusW.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundstatusW.WatermarkText = ""
        '
        'txtFundursacheW
        '
        Me.txtFundursacheW.AccessibleName = "Fundursache"
        Me.txtFundursacheW.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtFundursacheW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFundursacheW.ButtonTabStop = False
        Me.txtFundursacheW.ButtonToolTip = ""
        Me.txtFundursacheW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFundursacheW.DataFilter = ""
        Me.txtFundursacheW.DataTable = Nothing
        Me.txtFundursacheW.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtFundursacheW.DisplayMember = ""
        Me.txtFundursacheW.ExcludeSearchColumns = CType(resources.GetObject("txtFundursacheW.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundursacheW.InfoText = ""
        Me.txtFundursacheW.IsButtonEnabled = True
        Me.txtFundursacheW.IsClosePopupIfNone = True
        Me.txtFundursacheW.IsLabelBold = False
        Me.txtFundursacheW.IsLabelVisible = True
        Me.txtFundursacheW.IsOpenPopupIfNone = True
        Me.txtFundursacheW.IsReadOnly = False
        Me.txtFundursacheW.IsResetTextOnValidate = True
        Me.txtFundursacheW.IsShowActiveBackColor = False
        Me.txtFundursacheW.IsShowAllIfNone = True
        Me.txtFundursacheW.IsShowAllIfOnlyOneLeft = False
        Me.txtFundursacheW.IsShowInfoTextTooltip = False
        Me.txtFundursacheW.IsShowListToolTips = True
        Me.txtFundursacheW.IsShowReadOnlyBackColor = True
        Me.txtFundursacheW.IsSorted = True
        Me.txtFundursacheW.Label = "Fundursache"
        Me.txtFundursacheW.LabelWidth = 90
        Me.txtFundursacheW.ListTimerInterval = 200
        Me.txtFundursacheW.ListToolTipsDelay = 1000
        Me.txtFundursacheW.ListToolTipsPositionDelta_X = 10
        Me.txtFundursacheW.ListToolTipsPositionDelta_Y = 24
        Me.txtFundursacheW.Location = New System.Drawing.Point(10, 80)
        Me.txtFundursacheW.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFundursacheW.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFundursacheW.Name = "txtFundursacheW"
        Me.txtFundursacheW.OnlySearchColumns = CType(resources.GetObject("txtFundursacheW.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundursacheW.OwnerForm = Nothing
        Me.txtFundursacheW.PopupMinimumWidth = 300
        Me.txtFundursacheW.SearchInText = True
        Me.txtFundursacheW.SearchInValueMember = True
        Me.txtFundursacheW.SearchOnlyDisplayMember = False
        Me.txtFundursacheW.SelectOnFocus = True
        Me.txtFundursacheW.Size = New System.Drawing.Size(311, 21)
        Me.txtFundursacheW.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFundursacheW.SortedColumn = ""
        Me.txtFundursacheW.TabIndex = 3
        Me.txtFundursacheW.TagExt = Nothing
        Me.txtFundursacheW.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFundursacheW.TextBackColor = System.Drawing.Color.White
        Me.txtFundursacheW.TextBorderColor = Nothing
        Me.txtFundursacheW.TextColor = System.Drawing.Color.Black
        Me.txtFundursacheW.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFundursacheW.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFundursacheW.Ticks = CType(0, Long)
        Me.txtFundursacheW.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtFundursacheW.Value = ""
        Me.txtFundursacheW.ValueMember = ""
        Me.txtFundursacheW.VisibleColumns = CType(resources.GetObject("txtFundursacheW.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFundursacheW.WatermarkText = ""
        '
        'txtQualitaetW
        '
        Me.txtQualitaetW.AccessibleName = "Qualität"
        Me.txtQualitaetW.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQualitaetW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaetW.ButtonTabStop = False
        Me.txtQualitaetW.ButtonToolTip = ""
        Me.txtQualitaetW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaetW.DataFilter = ""
        Me.txtQualitaetW.DataTable = Nothing
        Me.txtQualitaetW.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtQualitaetW.DisplayMember = ""
        Me.txtQualitaetW.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaetW.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaetW.InfoText = ""
        Me.txtQualitaetW.IsButtonEnabled = True
        Me.txtQualitaetW.IsClosePopupIfNone = True
        Me.txtQualitaetW.IsLabelBold = False
        Me.txtQualitaetW.IsLabelVisible = True
        Me.txtQualitaetW.IsOpenPopupIfNone = True
        Me.txtQualitaetW.IsReadOnly = False
        Me.txtQualitaetW.IsResetTextOnValidate = True
        Me.txtQualitaetW.IsShowActiveBackColor = False
        Me.txtQualitaetW.IsShowAllIfNone = True
        Me.txtQualitaetW.IsShowAllIfOnlyOneLeft = False
        Me.txtQualitaetW.IsShowInfoTextTooltip = False
        Me.txtQualitaetW.IsShowListToolTips = True
        Me.txtQualitaetW.IsShowReadOnlyBackColor = True
        Me.txtQualitaetW.IsSorted = True
        Me.txtQualitaetW.Label = "Qualität"
        Me.txtQualitaetW.LabelWidth = 90
        Me.txtQualitaetW.ListTimerInterval = 200
        Me.txtQualitaetW.ListToolTipsDelay = 1000
        Me.txtQualitaetW.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaetW.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaetW.Location = New System.Drawing.Point(10, 103)
        Me.txtQualitaetW.Margin = New System.Windows.Forms.Padding(1)
        Me.txtQualitaetW.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaetW.Name = "txtQualitaetW"
        Me.txtQualitaetW.OnlySearchColumns = CType(resources.GetObject("txtQualitaetW.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaetW.OwnerForm = Nothing
        Me.txtQualitaetW.PopupMinimumWidth = 300
        Me.txtQualitaetW.SearchInText = True
        Me.txtQualitaetW.SearchInValueMember = True
        Me.txtQualitaetW.SearchOnlyDisplayMember = False
        Me.txtQualitaetW.SelectOnFocus = True
        Me.txtQualitaetW.Size = New System.Drawing.Size(311, 21)
        Me.txtQualitaetW.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQualitaetW.SortedColumn = ""
        Me.txtQualitaetW.TabIndex = 4
        Me.txtQualitaetW.TagExt = Nothing
        Me.txtQualitaetW.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQualitaetW.TextBackColor = System.Drawing.Color.White
        Me.txtQualitaetW.TextBorderColor = Nothing
        Me.txtQualitaetW.TextColor = System.Drawing.Color.Black
        Me.txtQualitaetW.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQualitaetW.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQualitaetW.Ticks = CType(0, Long)
        Me.txtQualitaetW.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtQualitaetW.Value = ""
        Me.txtQualitaetW.ValueMember = ""
        Me.txtQualitaetW.VisibleColumns = CType(resources.GetObject("txtQualitaetW.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaetW.WatermarkText = ""
        '
        'txtBrutstatusW
        '
        Me.txtBrutstatusW.AccessibleName = "Brutstatus"
        Me.txtBrutstatusW.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBrutstatusW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBrutstatusW.ButtonTabStop = False
        Me.txtBrutstatusW.ButtonToolTip = ""
        Me.txtBrutstatusW.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBrutstatusW.DataFilter = ""
        Me.txtBrutstatusW.DataTable = Nothing
        Me.txtBrutstatusW.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBrutstatusW.DisplayMember = ""
        Me.txtBrutstatusW.ExcludeSearchColumns = CType(resources.GetObject("txtBrutstatusW.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBrutstatusW.InfoText = ""
        Me.txtBrutstatusW.IsButtonEnabled = True
        Me.txtBrutstatusW.IsClosePopupIfNone = True
        Me.txtBrutstatusW.IsLabelBold = False
        Me.txtBrutstatusW.IsLabelVisible = True
        Me.txtBrutstatusW.IsOpenPopupIfNone = True
        Me.txtBrutstatusW.IsReadOnly = False
        Me.txtBrutstatusW.IsResetTextOnValidate = True
        Me.txtBrutstatusW.IsShowActiveBackColor = False
        Me.txtBrutstatusW.IsShowAllIfNone = True
        Me.txtBrutstatusW.IsShowAllIfOnlyOneLeft = False
        Me.txtBrutstatusW.IsShowInfoTextTooltip = False
        Me.txtBrutstatusW.IsShowListToolTips = True
        Me.txtBrutstatusW.IsShowReadOnlyBackColor = True
        Me.txtBrutstatusW.IsSorted = True
        Me.txtBrutstatusW.Label = "Brutstatus"
        Me.txtBrutstatusW.LabelWidth = 90
        Me.txtBrutstatusW.ListTimerInterval = 200
        Me.txtBrutstatusW.ListToolTipsDelay = 1000
        Me.txtBrutstatusW.ListToolTipsPositionDelta_X = 10
        Me.txtBrutstatusW.ListToolTipsPositionDelta_Y = 24
        Me.txtBrutstatusW.Location = New System.Drawing.Point(10, 10)
        Me.txtBrutstatusW.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBrutstatusW.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBrutstatusW.Name = "txtBrutstatusW"
        Me.txtBrutstatusW.OnlySearchColumns = CType(resources.GetObject("txtBrutstatusW.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBrutstatusW.OwnerForm = Nothing
        Me.txtBrutstatusW.PopupMinimumWidth = 300
        Me.txtBrutstatusW.SearchInText = True
        Me.txtBrutstatusW.SearchInValueMember = True
        Me.txtBrutstatusW.SearchOnlyDisplayMember = False
        Me.txtBrutstatusW.SelectOnFocus = True
        Me.txtBrutstatusW.Size = New System.Drawing.Size(311, 21)
        Me.txtBrutstatusW.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBrutstatusW.SortedColumn = ""
        Me.txtBrutstatusW.TabIndex = 0
        Me.txtBrutstatusW.TagExt = Nothing
        Me.txtBrutstatusW.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBrutstatusW.TextBackColor = System.Drawing.Color.White
        Me.txtBrutstatusW.TextBorderColor = Nothing
        Me.txtBrutstatusW.TextColor = System.Drawing.Color.Black
        Me.txtBrutstatusW.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBrutstatusW.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBrutstatusW.Ticks = CType(0, Long)
        Me.txtBrutstatusW.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBrutstatusW.Value = ""
        Me.txtBrutstatusW.ValueMember = ""
        Me.txtBrutstatusW.VisibleColumns = CType(resources.GetObject("txtBrutstatusW.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBrutstatusW.WatermarkText = ""
        '
        'PanelDataTopMiddle
        '
        Me.PanelDataTopMiddle.Controls.Add(Me.Header_Art)
        Me.PanelDataTopMiddle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataTopMiddle.Location = New System.Drawing.Point(0, 0)
        Me.PanelDataTopMiddle.Name = "PanelDataTopMiddle"
        Me.PanelDataTopMiddle.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelDataTopMiddle.Size = New System.Drawing.Size(335, 181)
        Me.PanelDataTopMiddle.TabIndex = 3
        '
        'Header_Art
        '
        Me.Header_Art.AllowButtonSpecToolTips = True
        Me.Header_Art.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdCopyArt})
        Me.Header_Art.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Art.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Art.HeaderVisibleSecondary = False
        Me.Header_Art.Location = New System.Drawing.Point(0, 0)
        Me.Header_Art.Name = "Header_Art"
        '
        'Header_Art.Panel
        '
        Me.Header_Art.Panel.Controls.Add(Me.txtGeschlecht)
        Me.Header_Art.Panel.Controls.Add(Me.txtArt)
        Me.Header_Art.Panel.Controls.Add(Me.txtWirtsvogel)
        Me.Header_Art.Panel.Controls.Add(Me.txtAlter)
        Me.Header_Art.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Art.Size = New System.Drawing.Size(335, 181)
        Me.Header_Art.TabIndex = 0
        Me.Header_Art.ValuesPrimary.Heading = "Artspezifische Angaben"
        Me.Header_Art.ValuesPrimary.Image = Nothing
        '
        'cmdCopyArt
        '
        Me.cmdCopyArt.Image = My.Resources.Resources.add
        Me.cmdCopyArt.ToolTipTitle = "Artinformationen der Beringung übernehmen"
        Me.cmdCopyArt.UniqueName = "99AC19D974C441A294B670EF43B24B79"
        '
        'txtGeschlecht
        '
        Me.txtGeschlecht.AccessibleName = "Geschlecht"
        Me.txtGeschlecht.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtGeschlecht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeschlecht.ButtonTabStop = False
        Me.txtGeschlecht.ButtonToolTip = "Geschlecht auswählen..."
        Me.txtGeschlecht.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeschlecht.DataFilter = ""
        Me.txtGeschlecht.DataTable = Nothing
        Me.txtGeschlecht.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtGeschlecht.DisplayMember = ""
        Me.txtGeschlecht.ExcludeSearchColumns = CType(resources.GetObject("txtGeschlecht.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.InfoText = ""
        Me.txtGeschlecht.IsButtonEnabled = True
        Me.txtGeschlecht.IsClosePopupIfNone = True
        Me.txtGeschlecht.IsLabelBold = False
        Me.txtGeschlecht.IsLabelVisible = True
        Me.txtGeschlecht.IsOpenPopupIfNone = True
        Me.txtGeschlecht.IsReadOnly = False
        Me.txtGeschlecht.IsResetTextOnValidate = True
        Me.txtGeschlecht.IsShowActiveBackColor = False
        Me.txtGeschlecht.IsShowAllIfNone = True
        Me.txtGeschlecht.IsShowAllIfOnlyOneLeft = False
        Me.txtGeschlecht.IsShowInfoTextTooltip = False
        Me.txtGeschlecht.IsShowListToolTips = True
        Me.txtGeschlecht.IsShowReadOnlyBackColor = True
        Me.txtGeschlecht.IsSorted = True
        Me.txtGeschlecht.Label = "Geschlecht"
        Me.txtGeschlecht.LabelWidth = 90
        Me.txtGeschlecht.ListTimerInterval = 200
        Me.txtGeschlecht.ListToolTipsDelay = 1000
        Me.txtGeschlecht.ListToolTipsPositionDelta_X = 10
        Me.txtGeschlecht.ListToolTipsPositionDelta_Y = 24
        Me.txtGeschlecht.Location = New System.Drawing.Point(11, 57)
        Me.txtGeschlecht.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGeschlecht.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeschlecht.Name = "txtGeschlecht"
        Me.txtGeschlecht.OnlySearchColumns = CType(resources.GetObject("txtGeschlecht.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.OwnerForm = Nothing
        Me.txtGeschlecht.PopupMinimumWidth = 300
        Me.txtGeschlecht.SearchInText = True
        Me.txtGeschlecht.SearchInValueMember = True
        Me.txtGeschlecht.SearchOnlyDisplayMember = False
        Me.txtGeschlecht.SelectOnFocus = True
        Me.txtGeschlecht.Size = New System.Drawing.Size(311, 21)
        Me.txtGeschlecht.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGeschlecht.SortedColumn = ""
        Me.txtGeschlecht.TabIndex = 2
        Me.txtGeschlecht.TagExt = Nothing
        Me.txtGeschlecht.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextBorderColor = Nothing
        Me.txtGeschlecht.TextColor = System.Drawing.Color.Black
        Me.txtGeschlecht.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeschlecht.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeschlecht.Ticks = CType(0, Long)
        Me.txtGeschlecht.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtGeschlecht.Value = ""
        Me.txtGeschlecht.ValueMember = ""
        Me.txtGeschlecht.VisibleColumns = CType(resources.GetObject("txtGeschlecht.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.WatermarkText = ""
        '
        'txtArt
        '
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Vogelart auswählen..."
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowInfoTextTooltip = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Art"
        Me.txtArt.LabelWidth = 90
        Me.txtArt.ListTimerInterval = 200
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(11, 11)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(311, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 0
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'txtWirtsvogel
        '
        Me.txtWirtsvogel.AccessibleName = "Wirtsvogel"
        Me.txtWirtsvogel.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtWirtsvogel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWirtsvogel.ButtonTabStop = False
        Me.txtWirtsvogel.ButtonToolTip = "Wirtsvogel auswählen..."
        Me.txtWirtsvogel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWirtsvogel.DataFilter = ""
        Me.txtWirtsvogel.DataTable = Nothing
        Me.txtWirtsvogel.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtWirtsvogel.DisplayMember = ""
        Me.txtWirtsvogel.ExcludeSearchColumns = CType(resources.GetObject("txtWirtsvogel.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtWirtsvogel.InfoText = ""
        Me.txtWirtsvogel.IsButtonEnabled = True
        Me.txtWirtsvogel.IsClosePopupIfNone = True
        Me.txtWirtsvogel.IsLabelBold = False
        Me.txtWirtsvogel.IsLabelVisible = True
        Me.txtWirtsvogel.IsOpenPopupIfNone = True
        Me.txtWirtsvogel.IsReadOnly = False
        Me.txtWirtsvogel.IsResetTextOnValidate = True
        Me.txtWirtsvogel.IsShowActiveBackColor = False
        Me.txtWirtsvogel.IsShowAllIfNone = True
        Me.txtWirtsvogel.IsShowAllIfOnlyOneLeft = False
        Me.txtWirtsvogel.IsShowInfoTextTooltip = False
        Me.txtWirtsvogel.IsShowListToolTips = True
        Me.txtWirtsvogel.IsShowReadOnlyBackColor = True
        Me.txtWirtsvogel.IsSorted = True
        Me.txtWirtsvogel.Label = "Wirtsvogel"
        Me.txtWirtsvogel.LabelWidth = 90
        Me.txtWirtsvogel.ListTimerInterval = 200
        Me.txtWirtsvogel.ListToolTipsDelay = 1000
        Me.txtWirtsvogel.ListToolTipsPositionDelta_X = 10
        Me.txtWirtsvogel.ListToolTipsPositionDelta_Y = 24
        Me.txtWirtsvogel.Location = New System.Drawing.Point(11, 80)
        Me.txtWirtsvogel.Margin = New System.Windows.Forms.Padding(1)
        Me.txtWirtsvogel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWirtsvogel.Name = "txtWirtsvogel"
        Me.txtWirtsvogel.OnlySearchColumns = CType(resources.GetObject("txtWirtsvogel.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtWirtsvogel.OwnerForm = Nothing
        Me.txtWirtsvogel.PopupMinimumWidth = 300
        Me.txtWirtsvogel.SearchInText = True
        Me.txtWirtsvogel.SearchInValueMember = True
        Me.txtWirtsvogel.SearchOnlyDisplayMember = False
        Me.txtWirtsvogel.SelectOnFocus = True
        Me.txtWirtsvogel.Size = New System.Drawing.Size(311, 21)
        Me.txtWirtsvogel.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtWirtsvogel.SortedColumn = ""
        Me.txtWirtsvogel.TabIndex = 3
        Me.txtWirtsvogel.TagExt = Nothing
        Me.txtWirtsvogel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWirtsvogel.TextBackColor = System.Drawing.Color.White
        Me.txtWirtsvogel.TextBorderColor = Nothing
        Me.txtWirtsvogel.TextColor = System.Drawing.Color.Black
        Me.txtWirtsvogel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWirtsvogel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWirtsvogel.Ticks = CType(0, Long)
        Me.txtWirtsvogel.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtWirtsvogel.Value = ""
        Me.txtWirtsvogel.ValueMember = ""
        Me.txtWirtsvogel.VisibleColumns = CType(resources.GetObject("txtWirtsvogel.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtWirtsvogel.WatermarkText = ""
        '
        'txtAlter
        '
        Me.txtAlter.AccessibleName = "Alter"
        Me.txtAlter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtAlter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlter.ButtonTabStop = False
        Me.txtAlter.ButtonToolTip = "Alter auswählen..."
        Me.txtAlter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlter.DataFilter = ""
        Me.txtAlter.DataTable = Nothing
        Me.txtAlter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtAlter.DisplayMember = ""
        Me.txtAlter.ExcludeSearchColumns = CType(resources.GetObject("txtAlter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.InfoText = ""
        Me.txtAlter.IsButtonEnabled = True
        Me.txtAlter.IsClosePopupIfNone = True
        Me.txtAlter.IsLabelBold = False
        Me.txtAlter.IsLabelVisible = True
        Me.txtAlter.IsOpenPopupIfNone = True
        Me.txtAlter.IsReadOnly = False
        Me.txtAlter.IsResetTextOnValidate = True
        Me.txtAlter.IsShowActiveBackColor = False
        Me.txtAlter.IsShowAllIfNone = True
        Me.txtAlter.IsShowAllIfOnlyOneLeft = False
        Me.txtAlter.IsShowInfoTextTooltip = False
        Me.txtAlter.IsShowListToolTips = True
        Me.txtAlter.IsShowReadOnlyBackColor = True
        Me.txtAlter.IsSorted = True
        Me.txtAlter.Label = "Alter"
        Me.txtAlter.LabelWidth = 90
        Me.txtAlter.ListTimerInterval = 200
        Me.txtAlter.ListToolTipsDelay = 1000
        Me.txtAlter.ListToolTipsPositionDelta_X = 10
        Me.txtAlter.ListToolTipsPositionDelta_Y = 24
        Me.txtAlter.Location = New System.Drawing.Point(11, 34)
        Me.txtAlter.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAlter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.OnlySearchColumns = CType(resources.GetObject("txtAlter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.OwnerForm = Nothing
        Me.txtAlter.PopupMinimumWidth = 300
        Me.txtAlter.SearchInText = True
        Me.txtAlter.SearchInValueMember = True
        Me.txtAlter.SearchOnlyDisplayMember = False
        Me.txtAlter.SelectOnFocus = True
        Me.txtAlter.Size = New System.Drawing.Size(311, 21)
        Me.txtAlter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAlter.SortedColumn = ""
        Me.txtAlter.TabIndex = 1
        Me.txtAlter.TagExt = Nothing
        Me.txtAlter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBorderColor = Nothing
        Me.txtAlter.TextColor = System.Drawing.Color.Black
        Me.txtAlter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAlter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAlter.Ticks = CType(0, Long)
        Me.txtAlter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtAlter.Value = ""
        Me.txtAlter.ValueMember = ""
        Me.txtAlter.VisibleColumns = CType(resources.GetObject("txtAlter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.WatermarkText = ""
        '
        'PanelDataBottomRight
        '
        Me.PanelDataBottomRight.Controls.Add(Me.Header_Bemerkung)
        Me.PanelDataBottomRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDataBottomRight.Location = New System.Drawing.Point(0, 338)
        Me.PanelDataBottomRight.Name = "PanelDataBottomRight"
        Me.PanelDataBottomRight.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelDataBottomRight.Size = New System.Drawing.Size(311, 258)
        Me.PanelDataBottomRight.TabIndex = 7
        '
        'Header_Bemerkung
        '
        Me.Header_Bemerkung.AllowButtonSpecToolTips = True
        Me.Header_Bemerkung.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup2})
        Me.Header_Bemerkung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Bemerkung.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Bemerkung.HeaderVisibleSecondary = False
        Me.Header_Bemerkung.Location = New System.Drawing.Point(0, 0)
        Me.Header_Bemerkung.Name = "Header_Bemerkung"
        '
        'Header_Bemerkung.Panel
        '
        Me.Header_Bemerkung.Panel.Controls.Add(Me.SplitterBemerkungen)
        Me.Header_Bemerkung.Size = New System.Drawing.Size(311, 258)
        Me.Header_Bemerkung.TabIndex = 0
        Me.Header_Bemerkung.ValuesPrimary.Heading = "Bemerkung / Bearbeitungsstatus"
        Me.Header_Bemerkung.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.Enabled = CType(2, ComponentFactory.Krypton.Toolkit.ButtonEnabled)
        Me.ButtonSpecHeaderGroup2.Image = My.Resources.Resources.Empty
        Me.ButtonSpecHeaderGroup2.UniqueName = "E43DD339875143EB71AEDA3E49CA1E4A"
        '
        'SplitterBemerkungen
        '
        Me.SplitterBemerkungen.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterBemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterBemerkungen.Location = New System.Drawing.Point(0, 0)
        Me.SplitterBemerkungen.Name = "SplitterBemerkungen"
        Me.SplitterBemerkungen.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterBemerkungen.Panel1
        '
        Me.SplitterBemerkungen.Panel1.Controls.Add(Me.txtBemerkung)
        Me.SplitterBemerkungen.Panel1.Controls.Add(Me.txtBearbeitungsstatus)
        Me.SplitterBemerkungen.Panel1.Controls.Add(Me.txtDatumWiedervorlage)
        Me.SplitterBemerkungen.Panel1.Padding = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.SplitterBemerkungen.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterBemerkungen.Panel2
        '
        Me.SplitterBemerkungen.Panel2.Controls.Add(Me.HeaderStoreErrors)
        Me.SplitterBemerkungen.Panel2.Controls.Add(Me.txtStoreErrors)
        Me.SplitterBemerkungen.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterBemerkungen.Size = New System.Drawing.Size(309, 231)
        Me.SplitterBemerkungen.SplitterDistance = 124
        Me.SplitterBemerkungen.TabIndex = 3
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
        Me.txtBemerkung.IsLabelVisible = False
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 130
        Me.txtBemerkung.Location = New System.Drawing.Point(13, 13)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(285, 55)
        Me.txtBemerkung.TabIndex = 0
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
        'txtBearbeitungsstatus
        '
        Me.txtBearbeitungsstatus.AccessibleName = "Bearbeitungsstatus"
        Me.txtBearbeitungsstatus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBearbeitungsstatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBearbeitungsstatus.ButtonTabStop = False
        Me.txtBearbeitungsstatus.ButtonToolTip = ""
        Me.txtBearbeitungsstatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBearbeitungsstatus.DataFilter = ""
        Me.txtBearbeitungsstatus.DataTable = Nothing
        Me.txtBearbeitungsstatus.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBearbeitungsstatus.DisplayMember = ""
        Me.txtBearbeitungsstatus.ExcludeSearchColumns = CType(resources.GetObject("txtBearbeitungsstatus.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBearbeitungsstatus.InfoText = ""
        Me.txtBearbeitungsstatus.IsButtonEnabled = True
        Me.txtBearbeitungsstatus.IsClosePopupIfNone = True
        Me.txtBearbeitungsstatus.IsLabelBold = False
        Me.txtBearbeitungsstatus.IsLabelVisible = True
        Me.txtBearbeitungsstatus.IsOpenPopupIfNone = True
        Me.txtBearbeitungsstatus.IsReadOnly = False
        Me.txtBearbeitungsstatus.IsResetTextOnValidate = True
        Me.txtBearbeitungsstatus.IsShowActiveBackColor = False
        Me.txtBearbeitungsstatus.IsShowAllIfNone = True
        Me.txtBearbeitungsstatus.IsShowAllIfOnlyOneLeft = False
        Me.txtBearbeitungsstatus.IsShowInfoTextTooltip = False
        Me.txtBearbeitungsstatus.IsShowListToolTips = True
        Me.txtBearbeitungsstatus.IsShowReadOnlyBackColor = True
        Me.txtBearbeitungsstatus.IsSorted = True
        Me.txtBearbeitungsstatus.Label = "Bearbeitungsstatus"
        Me.txtBearbeitungsstatus.LabelWidth = 125
        Me.txtBearbeitungsstatus.ListTimerInterval = 200
        Me.txtBearbeitungsstatus.ListToolTipsDelay = 1000
        Me.txtBearbeitungsstatus.ListToolTipsPositionDelta_X = 10
        Me.txtBearbeitungsstatus.ListToolTipsPositionDelta_Y = 24
        Me.txtBearbeitungsstatus.Location = New System.Drawing.Point(11, 72)
        Me.txtBearbeitungsstatus.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBearbeitungsstatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBearbeitungsstatus.Name = "txtBearbeitungsstatus"
        Me.txtBearbeitungsstatus.OnlySearchColumns = CType(resources.GetObject("txtBearbeitungsstatus.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBearbeitungsstatus.OwnerForm = Nothing
        Me.txtBearbeitungsstatus.PopupMinimumWidth = 300
        Me.txtBearbeitungsstatus.SearchInText = True
        Me.txtBearbeitungsstatus.SearchInValueMember = True
        Me.txtBearbeitungsstatus.SearchOnlyDisplayMember = False
        Me.txtBearbeitungsstatus.SelectOnFocus = True
        Me.txtBearbeitungsstatus.Size = New System.Drawing.Size(287, 21)
        Me.txtBearbeitungsstatus.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBearbeitungsstatus.SortedColumn = ""
        Me.txtBearbeitungsstatus.TabIndex = 1
        Me.txtBearbeitungsstatus.TagExt = Nothing
        Me.txtBearbeitungsstatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBearbeitungsstatus.TextBackColor = System.Drawing.Color.White
        Me.txtBearbeitungsstatus.TextBorderColor = Nothing
        Me.txtBearbeitungsstatus.TextColor = System.Drawing.Color.Black
        Me.txtBearbeitungsstatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBearbeitungsstatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBearbeitungsstatus.Ticks = CType(0, Long)
        Me.txtBearbeitungsstatus.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtBearbeitungsstatus.Value = ""
        Me.txtBearbeitungsstatus.ValueMember = ""
        Me.txtBearbeitungsstatus.VisibleColumns = CType(resources.GetObject("txtBearbeitungsstatus.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBearbeitungsstatus.WatermarkText = ""
        '
        'txtDatumWiedervorlage
        '
        Me.txtDatumWiedervorlage.AccessibleName = "Wiedervorlagedatum"
        Me.txtDatumWiedervorlage.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumWiedervorlage.AllowedChars = "0123456789."
        Me.txtDatumWiedervorlage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumWiedervorlage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumWiedervorlage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumWiedervorlage.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumWiedervorlage.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumWiedervorlage.ButtonImageUser = Nothing
        Me.txtDatumWiedervorlage.ButtonTabStop = False
        Me.txtDatumWiedervorlage.ButtonToolTip = ""
        Me.txtDatumWiedervorlage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumWiedervorlage.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumWiedervorlage.ContextMenuInt = Nothing
        Me.txtDatumWiedervorlage.DisplayMember = ""
        Me.txtDatumWiedervorlage.DisplayText = ""
        Me.txtDatumWiedervorlage.DropDownWidth = 80
        Me.txtDatumWiedervorlage.EingabeToolTip = ""
        Me.txtDatumWiedervorlage.Einheit = "Label1"
        Me.txtDatumWiedervorlage.EinheitWidth = 30
        Me.txtDatumWiedervorlage.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumWiedervorlage.FileDialog_FilterIndex = 1
        Me.txtDatumWiedervorlage.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumWiedervorlage.FileDialog_ShowNewFolderButton = True
        Me.txtDatumWiedervorlage.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumWiedervorlage.IsButtonEnabled = True
        Me.txtDatumWiedervorlage.IsButtonVisible = True
        Me.txtDatumWiedervorlage.IsCheckForDistinctValues = True
        Me.txtDatumWiedervorlage.IsCheckForListItems = False
        Me.txtDatumWiedervorlage.IsDisableEvents = False
        Me.txtDatumWiedervorlage.IsEinheitVisible = False
        Me.txtDatumWiedervorlage.IsLabelBold = False
        Me.txtDatumWiedervorlage.IsLabelVisible = True
        Me.txtDatumWiedervorlage.IsMultiLine = False
        Me.txtDatumWiedervorlage.IsReadOnly = False
        Me.txtDatumWiedervorlage.IsShowActiveBackColor = False
        Me.txtDatumWiedervorlage.IsShowReadOnlyBackColor = True
        Me.txtDatumWiedervorlage.IsSorted = True
        Me.txtDatumWiedervorlage.IsUseAdjustWidthComboBox = True
        Me.txtDatumWiedervorlage.Label = "Wiedervorlagedatum"
        Me.txtDatumWiedervorlage.LabelWidth = 125
        Me.txtDatumWiedervorlage.Location = New System.Drawing.Point(11, 97)
        Me.txtDatumWiedervorlage.MaxLength = 10
        Me.txtDatumWiedervorlage.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumWiedervorlage.Name = "txtDatumWiedervorlage"
        Me.txtDatumWiedervorlage.OLEDBConnection = Nothing
        Me.txtDatumWiedervorlage.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumWiedervorlage.SelectOnFocus = True
        Me.txtDatumWiedervorlage.SelectSQL = ""
        Me.txtDatumWiedervorlage.Size = New System.Drawing.Size(287, 21)
        Me.txtDatumWiedervorlage.TabIndex = 2
        Me.txtDatumWiedervorlage.TagExt = Nothing
    End Sub
End Class
End Namespace
