Namespace BatBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBatBaseDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBatBaseDetails))
        Dim ClsApplication1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header_Filter = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdSetFilter2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdClearFilter2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cboSortModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboFilterModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboOrt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cboArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.BatBase_Details = New NORNERIO.MultiBaseCS.UserControls.BatBase_Details()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.Header_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header_Filter.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Header_Filter.Panel.SuspendLayout()
        Me.Header_Filter.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.SplitContainer)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(368, 509)
        Me.KryptonPanel.TabIndex = 1
        '
        'SplitContainer
        '
        Me.SplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.KryptonPanel1)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.KryptonPanel2)
        CType(Me.SplitContainer.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitContainer.Size = New System.Drawing.Size(368, 509)
        Me.SplitContainer.SplitterDistance = 170
        Me.SplitContainer.SplitterWidth = 0
        Me.SplitContainer.TabIndex = 1
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.Header_Filter)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(368, 170)
        Me.KryptonPanel1.TabIndex = 1
        '
        'Header_Filter
        '
        Me.Header_Filter.AllowButtonSpecToolTips = True
        Me.Header_Filter.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdSetFilter2, Me.cmdClearFilter2})
        Me.Header_Filter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header_Filter.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_Filter.HeaderVisibleSecondary = False
        Me.Header_Filter.Location = New System.Drawing.Point(0, 0)
        Me.Header_Filter.Name = "Header_Filter"
        '
        'Header_Filter.Panel
        '
        Me.Header_Filter.Panel.Controls.Add(Me.cboSortModus)
        Me.Header_Filter.Panel.Controls.Add(Me.cboFilterModus)
        Me.Header_Filter.Panel.Controls.Add(Me.cboBeobachter)
        Me.Header_Filter.Panel.Controls.Add(Me.cboOrt)
        Me.Header_Filter.Panel.Controls.Add(Me.cboArt)
        Me.Header_Filter.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.Header_Filter.Size = New System.Drawing.Size(368, 170)
        Me.Header_Filter.TabIndex = 7
        Me.Header_Filter.ValuesPrimary.Heading = "BatBase Daten filtern"
        Me.Header_Filter.ValuesPrimary.Image = Nothing
        '
        'cmdSetFilter2
        '
        Me.cmdSetFilter2.Image = My.Resources.Resources.add
        Me.cmdSetFilter2.ToolTipTitle = "neuen Filter setzen"
        Me.cmdSetFilter2.UniqueName = "727BCBAAC7284F07A699A35587D5AA02"
        '
        'cmdClearFilter2
        '
        Me.cmdClearFilter2.Image = My.Resources.Resources.add
        Me.cmdClearFilter2.ToolTipTitle = "vorhandenen Filter entfernen"
        Me.cmdClearFilter2.UniqueName = "088381FD378C47A49E81F935BF62A3B9"
        '
        'cboSortModus
        '
        Me.cboSortModus.AllowedChars = ""
        Me.cboSortModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSortModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSortModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSortModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSortModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSortModus.ButtonTabStop = False
        Me.cboSortModus.ButtonToolTip = ""
        Me.cboSortModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSortModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSortModus.ContextMenuInt = Nothing
        Me.cboSortModus.DisplayMember = ""
        Me.cboSortModus.DisplayText = ""
        Me.cboSortModus.EingabeToolTip = ""
        Me.cboSortModus.Einheit = "Label1"
        Me.cboSortModus.EinheitWidth = 30
        Me.cboSortModus.ForeColor = System.Drawing.Color.Coral
        Me.cboSortModus.IsButtonEnabled = True
        Me.cboSortModus.IsButtonVisible = False
        Me.cboSortModus.IsCheckForDistinctValues = True
        Me.cboSortModus.IsCheckForListItems = False
        Me.cboSortModus.IsDisableEvents = False
        Me.cboSortModus.IsEinheitVisible = False
        Me.cboSortModus.IsLabelBold = False
        Me.cboSortModus.IsLabelVisible = True
        Me.cboSortModus.IsMultiLine = True
        Me.cboSortModus.IsReadOnly = False
        Me.cboSortModus.IsShowActiveBackColor = False
        Me.cboSortModus.IsSorted = True
        Me.cboSortModus.Label = "Sortierung:"
        Me.cboSortModus.LabelWidth = 120
        Me.cboSortModus.Location = New System.Drawing.Point(10, 10)
        Me.cboSortModus.Margin = New System.Windows.Forms.Padding(2)
        Me.cboSortModus.MaxLength = 0
        Me.cboSortModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSortModus.Name = "cboSortModus"
        Me.cboSortModus.OLEDBConnection = Nothing
        Me.cboSortModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSortModus.SelectOnFocus = True
        Me.cboSortModus.SelectSQL = ""
        Me.cboSortModus.Size = New System.Drawing.Size(346, 21)
        Me.cboSortModus.TabIndex = 0
        Me.cboSortModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSortModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSortModus.TextBackColor = System.Drawing.Color.White
        Me.cboSortModus.TextColor = System.Drawing.Color.Black
        Me.cboSortModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSortModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSortModus.Value = ""
        Me.cboSortModus.ValueMember = ""
        '
        'cboFilterModus
        '
        Me.cboFilterModus.AllowedChars = ""
        Me.cboFilterModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilterModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFilterModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboFilterModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboFilterModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboFilterModus.ButtonTabStop = False
        Me.cboFilterModus.ButtonToolTip = ""
        Me.cboFilterModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFilterModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboFilterModus.ContextMenuInt = Nothing
        Me.cboFilterModus.DisplayMember = ""
        Me.cboFilterModus.DisplayText = ""
        Me.cboFilterModus.EingabeToolTip = ""
        Me.cboFilterModus.Einheit = "Label1"
        Me.cboFilterModus.EinheitWidth = 30
        Me.cboFilterModus.ForeColor = System.Drawing.Color.Coral
        Me.cboFilterModus.IsButtonEnabled = True
        Me.cboFilterModus.IsButtonVisible = False
        Me.cboFilterModus.IsCheckForDistinctValues = True
        Me.cboFilterModus.IsCheckForListItems = False
        Me.cboFilterModus.IsDisableEvents = False
        Me.cboFilterModus.IsEinheitVisible = False
        Me.cboFilterModus.IsLabelBold = False
        Me.cboFilterModus.IsLabelVisible = True
        Me.cboFilterModus.IsMultiLine = True
        Me.cboFilterModus.IsReadOnly = False
        Me.cboFilterModus.IsShowActiveBackColor = False
        Me.cboFilterModus.IsSorted = True
        Me.cboFilterModus.Label = "Filter-Modus:"
        Me.cboFilterModus.LabelWidth = 120
        Me.cboFilterModus.Location = New System.Drawing.Point(10, 35)
        Me.cboFilterModus.Margin = New System.Windows.Forms.Padding(2)
        Me.cboFilterModus.MaxLength = 0
        Me.cboFilterModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboFilterModus.Name = "cboFilterModus"
        Me.cboFilterModus.OLEDBConnection = Nothing
        Me.cboFilterModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboFilterModus.SelectOnFocus = True
        Me.cboFilterModus.SelectSQL = ""
        Me.cboFilterModus.Size = New System.Drawing.Size(346, 21)
        Me.cboFilterModus.TabIndex = 1
        Me.cboFilterModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboFilterModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboFilterModus.TextBackColor = System.Drawing.Color.White
        Me.cboFilterModus.TextColor = System.Drawing.Color.Black
        Me.cboFilterModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboFilterModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboFilterModus.Value = ""
        Me.cboFilterModus.ValueMember = ""
        '
        'cboBeobachter
        '
        Me.cboBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBeobachter.ButtonTabStop = False
        Me.cboBeobachter.ButtonToolTip = ""
        Me.cboBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBeobachter.DataTable = Nothing
        Me.cboBeobachter.DisplayMember = ""
        Me.cboBeobachter.ExcludeSearchColumns = CType(resources.GetObject("cboBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboBeobachter.IsButtonEnabled = True
        Me.cboBeobachter.IsClosePopupIfNone = True
        Me.cboBeobachter.IsLabelBold = False
        Me.cboBeobachter.IsLabelVisible = True
        Me.cboBeobachter.IsOpenPopupIfNone = True
        Me.cboBeobachter.IsReadOnly = False
        Me.cboBeobachter.IsResetTextOnValidate = True
        Me.cboBeobachter.IsShowActiveBackColor = False
        Me.cboBeobachter.IsShowAllIfNone = True
        Me.cboBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.cboBeobachter.IsShowListToolTips = True
        Me.cboBeobachter.Label = "Beringer / Finder:"
        Me.cboBeobachter.LabelWidth = 120
        Me.cboBeobachter.ListTimerInterval = CType(200, Long)
        Me.cboBeobachter.ListToolTipsDelay = 1000
        Me.cboBeobachter.ListToolTipsPositionDelta_X = 10
        Me.cboBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.cboBeobachter.Location = New System.Drawing.Point(10, 60)
        Me.cboBeobachter.Margin = New System.Windows.Forms.Padding(2)
        Me.cboBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeobachter.Name = "cboBeobachter"
        Me.cboBeobachter.OnlySearchColumns = CType(resources.GetObject("cboBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboBeobachter.OwnerForm = Nothing
        Me.cboBeobachter.PopupMinimumWidth = 300
        Me.cboBeobachter.SearchInText = True
        Me.cboBeobachter.SearchInValueMember = True
        Me.cboBeobachter.SearchOnlyDisplayMember = False
        Me.cboBeobachter.SelectOnFocus = True
        Me.cboBeobachter.Size = New System.Drawing.Size(346, 21)
        Me.cboBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboBeobachter.SortedColumn = ""
        Me.cboBeobachter.TabIndex = 2
        Me.cboBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeobachter.TextBackColor = System.Drawing.Color.White
        Me.cboBeobachter.Ticks = CType(0, Long)
        Me.cboBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.cboBeobachter.Value = ""
        Me.cboBeobachter.ValueMember = ""
        Me.cboBeobachter.VisibleColumns = CType(resources.GetObject("cboBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboOrt
        '
        Me.cboOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOrt.ButtonTabStop = False
        Me.cboOrt.ButtonToolTip = ""
        Me.cboOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboOrt.DataTable = Nothing
        Me.cboOrt.DisplayMember = ""
        Me.cboOrt.ExcludeSearchColumns = CType(resources.GetObject("cboOrt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboOrt.IsButtonEnabled = True
        Me.cboOrt.IsClosePopupIfNone = True
        Me.cboOrt.IsLabelBold = False
        Me.cboOrt.IsLabelVisible = True
        Me.cboOrt.IsOpenPopupIfNone = True
        Me.cboOrt.IsReadOnly = False
        Me.cboOrt.IsResetTextOnValidate = True
        Me.cboOrt.IsShowActiveBackColor = False
        Me.cboOrt.IsShowAllIfNone = True
        Me.cboOrt.IsShowAllIfOnlyOneLeft = False
        Me.cboOrt.IsShowListToolTips = True
        Me.cboOrt.Label = "Ort:"
        Me.cboOrt.LabelWidth = 120
        Me.cboOrt.ListTimerInterval = CType(200, Long)
        Me.cboOrt.ListToolTipsDelay = 1000
        Me.cboOrt.ListToolTipsPositionDelta_X = 10
        Me.cboOrt.ListToolTipsPositionDelta_Y = 24
        Me.cboOrt.Location = New System.Drawing.Point(10, 85)
        Me.cboOrt.Margin = New System.Windows.Forms.Padding(2)
        Me.cboOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboOrt.Name = "cboOrt"
        Me.cboOrt.OnlySearchColumns = CType(resources.GetObject("cboOrt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboOrt.OwnerForm = Nothing
        Me.cboOrt.PopupMinimumWidth = 300
        Me.cboOrt.SearchInText = True
        Me.cboOrt.SearchInValueMember = True
        Me.cboOrt.SearchOnlyDisplayMember = False
        Me.cboOrt.SelectOnFocus = True
        Me.cboOrt.Size = New System.Drawing.Size(346, 21)
        Me.cboOrt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboOrt.SortedColumn = ""
        Me.cboOrt.TabIndex = 3
        Me.cboOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.cboOrt.TextBackColor = System.Drawing.Color.White
        Me.cboOrt.Ticks = CType(0, Long)
        Me.cboOrt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.cboOrt.Value = ""
        Me.cboOrt.ValueMember = ""
        Me.cboOrt.VisibleColumns = CType(resources.GetObject("cboOrt.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboArt
        '
        Me.cboArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArt.ButtonTabStop = False
        Me.cboArt.ButtonToolTip = ""
        Me.cboArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArt.DataTable = Nothing
        Me.cboArt.DisplayMember = ""
        Me.cboArt.ExcludeSearchColumns = CType(resources.GetObject("cboArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboArt.IsButtonEnabled = True
        Me.cboArt.IsClosePopupIfNone = True
        Me.cboArt.IsLabelBold = False
        Me.cboArt.IsLabelVisible = True
        Me.cboArt.IsOpenPopupIfNone = True
        Me.cboArt.IsReadOnly = False
        Me.cboArt.IsResetTextOnValidate = True
        Me.cboArt.IsShowActiveBackColor = False
        Me.cboArt.IsShowAllIfNone = True
        Me.cboArt.IsShowAllIfOnlyOneLeft = False
        Me.cboArt.IsShowListToolTips = True
        Me.cboArt.Label = "Fledermausart:"
        Me.cboArt.LabelWidth = 120
        Me.cboArt.ListTimerInterval = CType(200, Long)
        Me.cboArt.ListToolTipsDelay = 1000
        Me.cboArt.ListToolTipsPositionDelta_X = 10
        Me.cboArt.ListToolTipsPositionDelta_Y = 24
        Me.cboArt.Location = New System.Drawing.Point(10, 110)
        Me.cboArt.Margin = New System.Windows.Forms.Padding(2)
        Me.cboArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArt.Name = "cboArt"
        Me.cboArt.OnlySearchColumns = CType(resources.GetObject("cboArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.cboArt.OwnerForm = Nothing
        Me.cboArt.PopupMinimumWidth = 300
        Me.cboArt.SearchInText = True
        Me.cboArt.SearchInValueMember = True
        Me.cboArt.SearchOnlyDisplayMember = False
        Me.cboArt.SelectOnFocus = True
        Me.cboArt.Size = New System.Drawing.Size(346, 21)
        Me.cboArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboArt.SortedColumn = ""
        Me.cboArt.TabIndex = 4
        Me.cboArt.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArt.TextBackColor = System.Drawing.Color.White
        Me.cboArt.Ticks = CType(0, Long)
        Me.cboArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.cboArt.Value = ""
        Me.cboArt.ValueMember = ""
        Me.cboArt.VisibleColumns = CType(resources.GetObject("cboArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.BatBase_Details)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(368, 339)
        Me.KryptonPanel2.TabIndex = 2
        '
        'BatBase_Details
        '
        ClsApplication1.DisableTimer = False
        ClsApplication1.ErrorDebugInfo = ""
        ClsApplication1.ErrorLine = 0
        ClsApplication1.ErrorNumber = 0
        Me.BatBase_Details.Application = ClsApplication1
        Me.BatBase_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BatBase_Details.GMap_StatusBarVisible = False
        Me.BatBase_Details.GMap_ToolBarVisible = False
        Me.BatBase_Details.IsShowMap = True
        Me.BatBase_Details.Location = New System.Drawing.Point(0, 0)
        Me.BatBase_Details.Name = "BatBase_Details"
        Me.BatBase_Details.Size = New System.Drawing.Size(368, 339)
        Me.BatBase_Details.TabIndex = 0
        '
        'ctlBatBaseDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ctlBatBaseDetails"
        Me.Size = New System.Drawing.Size(368, 509)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.Header_Filter.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Filter.Panel.ResumeLayout(False)
        CType(Me.Header_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Header_Filter.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cboFilterModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBeobachter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cboOrt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents cboArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents BatBase_Details As NORNERIO.MultiBaseCS.UserControls.BatBase_Details
    Friend WithEvents cboSortModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header_Filter As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdSetFilter2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdClearFilter2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

End Class
End Namespace
