<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFHLRT_Selector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFHLRT_Selector))
        Me.panSelection = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtJahr = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBearbeiter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtTG = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtUG = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtLRT = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.panTeilgebiete = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroupTeilgebiete = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.ListBox = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdMenuLRT = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSelection.SuspendLayout()
        CType(Me.panTeilgebiete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTeilgebiete.SuspendLayout()
        CType(Me.HeaderGroupTeilgebiete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupTeilgebiete.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupTeilgebiete.Panel.SuspendLayout()
        Me.HeaderGroupTeilgebiete.SuspendLayout()
        Me.SuspendLayout()
        '
        'panSelection
        '
        Me.panSelection.Controls.Add(Me.txtJahr)
        Me.panSelection.Controls.Add(Me.txtBearbeiter)
        Me.panSelection.Controls.Add(Me.txtTG)
        Me.panSelection.Controls.Add(Me.txtUG)
        Me.panSelection.Controls.Add(Me.txtLRT)
        Me.panSelection.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSelection.Location = New System.Drawing.Point(0, 22)
        Me.panSelection.Name = "panSelection"
        Me.panSelection.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.panSelection.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panSelection.Size = New System.Drawing.Size(295, 145)
        Me.panSelection.TabIndex = 1
        '
        'txtJahr
        '
        Me.txtJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahr.BackColor = System.Drawing.Color.White
        Me.txtJahr.ButtonTabStop = False
        Me.txtJahr.ButtonToolTip = "Zeitraum auswählen"
        Me.txtJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahr.DataFilter = ""
        Me.txtJahr.DataTable = Nothing
        Me.txtJahr.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtJahr.DisplayMember = ""
        Me.txtJahr.ExcludeSearchColumns = CType(resources.GetObject("txtJahr.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtJahr.InfoText = ""
        Me.txtJahr.IsButtonEnabled = True
        Me.txtJahr.IsClosePopupIfNone = True
        Me.txtJahr.IsLabelBold = False
        Me.txtJahr.IsLabelVisible = True
        Me.txtJahr.IsOpenPopupIfNone = True
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.IsResetTextOnValidate = True
        Me.txtJahr.IsShowActiveBackColor = False
        Me.txtJahr.IsShowAllIfNone = False
        Me.txtJahr.IsShowAllIfOnlyOneLeft = False
        Me.txtJahr.IsShowInfoTextTooltip = False
        Me.txtJahr.IsShowListToolTips = True
        Me.txtJahr.IsShowReadOnlyBackColor = True
        Me.txtJahr.IsSorted = True
        Me.txtJahr.Label = "Zeitraum"
        Me.txtJahr.LabelWidth = 70
        Me.txtJahr.ListTimerInterval = 400
        Me.txtJahr.ListToolTipsDelay = 1000
        Me.txtJahr.ListToolTipsPositionDelta_X = 10
        Me.txtJahr.ListToolTipsPositionDelta_Y = 24
        Me.txtJahr.Location = New System.Drawing.Point(6, 33)
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OnlySearchColumns = CType(resources.GetObject("txtJahr.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtJahr.OwnerForm = Nothing
        Me.txtJahr.PopupMinimumWidth = 300
        Me.txtJahr.SearchInText = True
        Me.txtJahr.SearchInValueMember = True
        Me.txtJahr.SearchOnlyDisplayMember = False
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.Size = New System.Drawing.Size(283, 21)
        Me.txtJahr.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtJahr.SortedColumn = ""
        Me.txtJahr.TabIndex = 1
        Me.txtJahr.TagExt = Nothing
        Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahr.TextBackColor = System.Drawing.Color.White
        Me.txtJahr.TextBorderColor = Nothing
        Me.txtJahr.TextColor = System.Drawing.Color.Black
        Me.txtJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJahr.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtJahr.Ticks = CType(0, Long)
        Me.txtJahr.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropdownList
        Me.txtJahr.Value = ""
        Me.txtJahr.ValueMember = ""
        Me.txtJahr.VisibleColumns = CType(resources.GetObject("txtJahr.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtJahr.WatermarkText = ""
        '
        'txtBearbeiter
        '
        Me.txtBearbeiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBearbeiter.BackColor = System.Drawing.Color.White
        Me.txtBearbeiter.ButtonTabStop = False
        Me.txtBearbeiter.ButtonToolTip = "Bearbeiter auswählen"
        Me.txtBearbeiter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBearbeiter.DataFilter = ""
        Me.txtBearbeiter.DataTable = Nothing
        Me.txtBearbeiter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtBearbeiter.DisplayMember = ""
        Me.txtBearbeiter.ExcludeSearchColumns = CType(resources.GetObject("txtBearbeiter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBearbeiter.InfoText = ""
        Me.txtBearbeiter.IsButtonEnabled = True
        Me.txtBearbeiter.IsClosePopupIfNone = True
        Me.txtBearbeiter.IsLabelBold = False
        Me.txtBearbeiter.IsLabelVisible = True
        Me.txtBearbeiter.IsOpenPopupIfNone = True
        Me.txtBearbeiter.IsReadOnly = False
        Me.txtBearbeiter.IsResetTextOnValidate = True
        Me.txtBearbeiter.IsShowActiveBackColor = False
        Me.txtBearbeiter.IsShowAllIfNone = False
        Me.txtBearbeiter.IsShowAllIfOnlyOneLeft = False
        Me.txtBearbeiter.IsShowInfoTextTooltip = False
        Me.txtBearbeiter.IsShowListToolTips = True
        Me.txtBearbeiter.IsShowReadOnlyBackColor = True
        Me.txtBearbeiter.IsSorted = True
        Me.txtBearbeiter.Label = "Bearbeiter"
        Me.txtBearbeiter.LabelWidth = 70
        Me.txtBearbeiter.ListTimerInterval = 400
        Me.txtBearbeiter.ListToolTipsDelay = 1000
        Me.txtBearbeiter.ListToolTipsPositionDelta_X = 10
        Me.txtBearbeiter.ListToolTipsPositionDelta_Y = 24
        Me.txtBearbeiter.Location = New System.Drawing.Point(6, 114)
        Me.txtBearbeiter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBearbeiter.Name = "txtBearbeiter"
        Me.txtBearbeiter.OnlySearchColumns = CType(resources.GetObject("txtBearbeiter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBearbeiter.OwnerForm = Nothing
        Me.txtBearbeiter.PopupMinimumWidth = 300
        Me.txtBearbeiter.SearchInText = True
        Me.txtBearbeiter.SearchInValueMember = True
        Me.txtBearbeiter.SearchOnlyDisplayMember = False
        Me.txtBearbeiter.SelectOnFocus = True
        Me.txtBearbeiter.Size = New System.Drawing.Size(283, 21)
        Me.txtBearbeiter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBearbeiter.SortedColumn = ""
        Me.txtBearbeiter.TabIndex = 4
        Me.txtBearbeiter.TagExt = Nothing
        Me.txtBearbeiter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBearbeiter.TextBackColor = System.Drawing.Color.White
        Me.txtBearbeiter.TextBorderColor = Nothing
        Me.txtBearbeiter.TextColor = System.Drawing.Color.Black
        Me.txtBearbeiter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBearbeiter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBearbeiter.Ticks = CType(0, Long)
        Me.txtBearbeiter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropdownList
        Me.txtBearbeiter.Value = ""
        Me.txtBearbeiter.ValueMember = ""
        Me.txtBearbeiter.VisibleColumns = CType(resources.GetObject("txtBearbeiter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBearbeiter.WatermarkText = ""
        '
        'txtTG
        '
        Me.txtTG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTG.BackColor = System.Drawing.Color.White
        Me.txtTG.ButtonTabStop = False
        Me.txtTG.ButtonToolTip = "FFH-Teilgebiet auswählen"
        Me.txtTG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTG.DataFilter = ""
        Me.txtTG.DataTable = Nothing
        Me.txtTG.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtTG.DisplayMember = ""
        Me.txtTG.ExcludeSearchColumns = CType(resources.GetObject("txtTG.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTG.InfoText = ""
        Me.txtTG.IsButtonEnabled = True
        Me.txtTG.IsClosePopupIfNone = True
        Me.txtTG.IsLabelBold = False
        Me.txtTG.IsLabelVisible = True
        Me.txtTG.IsOpenPopupIfNone = True
        Me.txtTG.IsReadOnly = False
        Me.txtTG.IsResetTextOnValidate = True
        Me.txtTG.IsShowActiveBackColor = False
        Me.txtTG.IsShowAllIfNone = False
        Me.txtTG.IsShowAllIfOnlyOneLeft = False
        Me.txtTG.IsShowInfoTextTooltip = False
        Me.txtTG.IsShowListToolTips = True
        Me.txtTG.IsShowReadOnlyBackColor = True
        Me.txtTG.IsSorted = True
        Me.txtTG.Label = "TG"
        Me.txtTG.LabelWidth = 70
        Me.txtTG.ListTimerInterval = 400
        Me.txtTG.ListToolTipsDelay = 1000
        Me.txtTG.ListToolTipsPositionDelta_X = 10
        Me.txtTG.ListToolTipsPositionDelta_Y = 24
        Me.txtTG.Location = New System.Drawing.Point(6, 87)
        Me.txtTG.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTG.Name = "txtTG"
        Me.txtTG.OnlySearchColumns = CType(resources.GetObject("txtTG.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTG.OwnerForm = Nothing
        Me.txtTG.PopupMinimumWidth = 300
        Me.txtTG.SearchInText = True
        Me.txtTG.SearchInValueMember = True
        Me.txtTG.SearchOnlyDisplayMember = False
        Me.txtTG.SelectOnFocus = True
        Me.txtTG.Size = New System.Drawing.Size(283, 21)
        Me.txtTG.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtTG.SortedColumn = ""
        Me.txtTG.TabIndex = 3
        Me.txtTG.TagExt = Nothing
        Me.txtTG.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTG.TextBackColor = System.Drawing.Color.White
        Me.txtTG.TextBorderColor = Nothing
        Me.txtTG.TextColor = System.Drawing.Color.Black
        Me.txtTG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTG.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTG.Ticks = CType(0, Long)
        Me.txtTG.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropdownList
        Me.txtTG.Value = ""
        Me.txtTG.ValueMember = ""
        Me.txtTG.VisibleColumns = CType(resources.GetObject("txtTG.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtTG.WatermarkText = ""
        '
        'txtUG
        '
        Me.txtUG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUG.BackColor = System.Drawing.Color.White
        Me.txtUG.ButtonTabStop = False
        Me.txtUG.ButtonToolTip = "FFH-Untersuchungsgebiet auswählen"
        Me.txtUG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUG.DataFilter = ""
        Me.txtUG.DataTable = Nothing
        Me.txtUG.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtUG.DisplayMember = ""
        Me.txtUG.ExcludeSearchColumns = CType(resources.GetObject("txtUG.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtUG.InfoText = ""
        Me.txtUG.IsButtonEnabled = True
        Me.txtUG.IsClosePopupIfNone = True
        Me.txtUG.IsLabelBold = False
        Me.txtUG.IsLabelVisible = True
        Me.txtUG.IsOpenPopupIfNone = True
        Me.txtUG.IsReadOnly = False
        Me.txtUG.IsResetTextOnValidate = True
        Me.txtUG.IsShowActiveBackColor = False
        Me.txtUG.IsShowAllIfNone = False
        Me.txtUG.IsShowAllIfOnlyOneLeft = False
        Me.txtUG.IsShowInfoTextTooltip = False
        Me.txtUG.IsShowListToolTips = True
        Me.txtUG.IsShowReadOnlyBackColor = True
        Me.txtUG.IsSorted = True
        Me.txtUG.Label = "UG"
        Me.txtUG.LabelWidth = 70
        Me.txtUG.ListTimerInterval = 400
        Me.txtUG.ListToolTipsDelay = 1000
        Me.txtUG.ListToolTipsPositionDelta_X = 10
        Me.txtUG.ListToolTipsPositionDelta_Y = 24
        Me.txtUG.Location = New System.Drawing.Point(6, 60)
        Me.txtUG.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUG.Name = "txtUG"
        Me.txtUG.OnlySearchColumns = CType(resources.GetObject("txtUG.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtUG.OwnerForm = Nothing
        Me.txtUG.PopupMinimumWidth = 300
        Me.txtUG.SearchInText = True
        Me.txtUG.SearchInValueMember = True
        Me.txtUG.SearchOnlyDisplayMember = False
        Me.txtUG.SelectOnFocus = True
        Me.txtUG.Size = New System.Drawing.Size(283, 21)
        Me.txtUG.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtUG.SortedColumn = ""
        Me.txtUG.TabIndex = 2
        Me.txtUG.TagExt = Nothing
        Me.txtUG.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUG.TextBackColor = System.Drawing.Color.White
        Me.txtUG.TextBorderColor = Nothing
        Me.txtUG.TextColor = System.Drawing.Color.Black
        Me.txtUG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUG.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUG.Ticks = CType(0, Long)
        Me.txtUG.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropdownList
        Me.txtUG.Value = ""
        Me.txtUG.ValueMember = ""
        Me.txtUG.VisibleColumns = CType(resources.GetObject("txtUG.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtUG.WatermarkText = ""
        '
        'txtLRT
        '
        Me.txtLRT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLRT.BackColor = System.Drawing.Color.White
        Me.txtLRT.ButtonTabStop = False
        Me.txtLRT.ButtonToolTip = "LRT auswählen"
        Me.txtLRT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLRT.DataFilter = ""
        Me.txtLRT.DataTable = Nothing
        Me.txtLRT.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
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
        Me.txtLRT.LabelWidth = 70
        Me.txtLRT.ListTimerInterval = 400
        Me.txtLRT.ListToolTipsDelay = 1000
        Me.txtLRT.ListToolTipsPositionDelta_X = 10
        Me.txtLRT.ListToolTipsPositionDelta_Y = 24
        Me.txtLRT.Location = New System.Drawing.Point(6, 6)
        Me.txtLRT.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.OnlySearchColumns = CType(resources.GetObject("txtLRT.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.OwnerForm = Nothing
        Me.txtLRT.PopupMinimumWidth = 300
        Me.txtLRT.SearchInText = True
        Me.txtLRT.SearchInValueMember = True
        Me.txtLRT.SearchOnlyDisplayMember = False
        Me.txtLRT.SelectOnFocus = True
        Me.txtLRT.Size = New System.Drawing.Size(283, 21)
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
        Me.txtLRT.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropdownList
        Me.txtLRT.Value = ""
        Me.txtLRT.ValueMember = ""
        Me.txtLRT.VisibleColumns = CType(resources.GetObject("txtLRT.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLRT.WatermarkText = ""
        '
        'panTeilgebiete
        '
        Me.panTeilgebiete.Controls.Add(Me.HeaderGroupTeilgebiete)
        Me.panTeilgebiete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTeilgebiete.Location = New System.Drawing.Point(0, 167)
        Me.panTeilgebiete.Name = "panTeilgebiete"
        Me.panTeilgebiete.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panTeilgebiete.Size = New System.Drawing.Size(295, 358)
        Me.panTeilgebiete.TabIndex = 1
        '
        'HeaderGroupTeilgebiete
        '
        Me.HeaderGroupTeilgebiete.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdMenu})
        Me.HeaderGroupTeilgebiete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupTeilgebiete.GroupBorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.ButtonForm
        Me.HeaderGroupTeilgebiete.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroupTeilgebiete.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroupTeilgebiete.Name = "HeaderGroupTeilgebiete"
        '
        'HeaderGroupTeilgebiete.Panel
        '
        Me.HeaderGroupTeilgebiete.Panel.Controls.Add(Me.ListBox)
        Me.HeaderGroupTeilgebiete.Size = New System.Drawing.Size(295, 358)
        Me.HeaderGroupTeilgebiete.TabIndex = 0
        Me.HeaderGroupTeilgebiete.ValuesPrimary.Heading = "Zugehörige Teilgebiete"
        Me.HeaderGroupTeilgebiete.ValuesPrimary.Image = Nothing
        Me.HeaderGroupTeilgebiete.ValuesSecondary.Heading = "X Einträge"
        '
        'cmdMenu
        '
        Me.cmdMenu.UniqueName = "AAC2805884064BA462A85F9B3F239189"
        '
        'ListBox
        '
        Me.ListBox.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.ButtonForm
        Me.ListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox.Location = New System.Drawing.Point(0, 0)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.Size = New System.Drawing.Size(295, 314)
        Me.ListBox.TabIndex = 0
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdMenuLRT})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(295, 22)
        Me.Header.TabIndex = 7
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "FFH-Monitoring Bewertungen"
        Me.Header.Values.Image = Nothing
        '
        'cmdMenuLRT
        '
        Me.cmdMenuLRT.UniqueName = "d06a25a429bf4be4b91c38b413d8d701"
        '
        'FFHLRT_Selector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panTeilgebiete)
        Me.Controls.Add(Me.panSelection)
        Me.Controls.Add(Me.Header)
        Me.Name = "FFHLRT_Selector"
        Me.Size = New System.Drawing.Size(295, 525)
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSelection.ResumeLayout(False)
        CType(Me.panTeilgebiete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTeilgebiete.ResumeLayout(False)
        CType(Me.HeaderGroupTeilgebiete.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupTeilgebiete.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupTeilgebiete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupTeilgebiete.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panSelection As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panTeilgebiete As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroupTeilgebiete As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ListBox As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents cmdMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtBearbeiter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtTG As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtUG As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cmdMenuLRT As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
