<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Details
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BirdBase_Details))
        Me.SplitContainerMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitContainerErrors = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.PanelErrors = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KorrekturInformationen_List = New NORNERIO.MultiBaseCS.UserControls.KorrekturInformationen_List()
        Me.HeaderErrors = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.PanelLogs = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitContainerLogs = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.GridGroupingLogs = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.txtLogItem = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.HeaderLogs = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowDetailsLogs = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelBriefe = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Briefe_List = New NORNERIO.MultiBaseCS.UserControls.Briefe_List()
        Me.HeaderBriefe = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.PanelMap = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        CType(Me.SplitContainerMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.SplitContainerErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerErrors.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerErrors.Panel1.SuspendLayout()
        CType(Me.SplitContainerErrors.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerErrors.Panel2.SuspendLayout()
        Me.SplitContainerErrors.SuspendLayout()
        CType(Me.PanelErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelErrors.SuspendLayout()
        CType(Me.PanelLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLogs.SuspendLayout()
        CType(Me.SplitContainerLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerLogs.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerLogs.Panel1.SuspendLayout()
        CType(Me.SplitContainerLogs.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerLogs.Panel2.SuspendLayout()
        Me.SplitContainerLogs.SuspendLayout()
        CType(Me.GridGroupingLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelBriefe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBriefe.SuspendLayout()
        CType(Me.PanelMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMap.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 26)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        Me.SplitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerErrors)
        CType(Me.SplitContainerMain.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainerMain.Panel1MinSize = 300
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.PanelLogs)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.PanelBriefe)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.PanelMap)
        CType(Me.SplitContainerMain.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainerMain.Panel2MinSize = 200
        Me.SplitContainerMain.Size = New System.Drawing.Size(392, 584)
        Me.SplitContainerMain.SplitterDistance = 318
        Me.SplitContainerMain.TabIndex = 5
        '
        'SplitContainerErrors
        '
        Me.SplitContainerErrors.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainerErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerErrors.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerErrors.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerErrors.Name = "SplitContainerErrors"
        Me.SplitContainerErrors.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerErrors.Panel1
        '
        Me.SplitContainerErrors.Panel1.Controls.Add(Me.PropertyGridEx)
        CType(Me.SplitContainerErrors.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainerErrors.Panel1MinSize = 200
        '
        'SplitContainerErrors.Panel2
        '
        Me.SplitContainerErrors.Panel2.Controls.Add(Me.PanelErrors)
        CType(Me.SplitContainerErrors.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainerErrors.Panel2MinSize = 100
        Me.SplitContainerErrors.Size = New System.Drawing.Size(392, 318)
        Me.SplitContainerErrors.SplitterDistance = 200
        Me.SplitContainerErrors.TabIndex = 6
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        '
        '
        '
        Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridEx.DocCommentDescription.Name = ""
        Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 52)
        Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
        Me.PropertyGridEx.DocCommentImage = Nothing
        '
        '
        '
        Me.PropertyGridEx.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGridEx.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGridEx.DocCommentTitle.Name = ""
        Me.PropertyGridEx.DocCommentTitle.Size = New System.Drawing.Size(0, 0)
        Me.PropertyGridEx.DocCommentTitle.TabIndex = 0
        Me.PropertyGridEx.DocCommentTitle.UseMnemonic = False
        Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridEx.HelpVisible = False
        Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.Size = New System.Drawing.Size(392, 200)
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
        Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(386, 25)
        Me.PropertyGridEx.ToolStrip.TabIndex = 1
        Me.PropertyGridEx.ToolStrip.TabStop = True
        Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridEx.ToolStrip.Visible = False
        '
        'PanelErrors
        '
        Me.PanelErrors.Controls.Add(Me.KorrekturInformationen_List)
        Me.PanelErrors.Controls.Add(Me.HeaderErrors)
        Me.PanelErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelErrors.Location = New System.Drawing.Point(0, 0)
        Me.PanelErrors.Name = "PanelErrors"
        Me.PanelErrors.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelErrors.Size = New System.Drawing.Size(392, 113)
        Me.PanelErrors.TabIndex = 5
        '
        'KorrekturInformationen_List
        '
        Me.KorrekturInformationen_List.Application = Nothing
        Me.KorrekturInformationen_List.ContextMenuEnabled = True
        Me.KorrekturInformationen_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KorrekturInformationen_List.IsShowSimpleFilterBar = False
        Me.KorrekturInformationen_List.Location = New System.Drawing.Point(0, 22)
        Me.KorrekturInformationen_List.MaxItems = 0
        Me.KorrekturInformationen_List.Name = "KorrekturInformationen_List"
        Me.KorrekturInformationen_List.RegistryType = ""
        Me.KorrekturInformationen_List.Size = New System.Drawing.Size(392, 91)
        Me.KorrekturInformationen_List.TabIndex = 3
        Me.KorrekturInformationen_List.WhereClause = ""
        '
        'HeaderErrors
        '
        Me.HeaderErrors.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderErrors.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderErrors.Location = New System.Drawing.Point(0, 0)
        Me.HeaderErrors.Name = "HeaderErrors"
        Me.HeaderErrors.Size = New System.Drawing.Size(392, 22)
        Me.HeaderErrors.TabIndex = 2
        Me.HeaderErrors.Values.Description = ""
        Me.HeaderErrors.Values.Heading = "Fehlerprotokoll"
        Me.HeaderErrors.Values.Image = Nothing
        '
        'PanelLogs
        '
        Me.PanelLogs.Controls.Add(Me.SplitContainerLogs)
        Me.PanelLogs.Controls.Add(Me.HeaderLogs)
        Me.PanelLogs.Location = New System.Drawing.Point(261, 74)
        Me.PanelLogs.Name = "PanelLogs"
        Me.PanelLogs.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelLogs.Size = New System.Drawing.Size(123, 172)
        Me.PanelLogs.TabIndex = 4
        '
        'SplitContainerLogs
        '
        Me.SplitContainerLogs.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainerLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerLogs.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerLogs.Location = New System.Drawing.Point(0, 26)
        Me.SplitContainerLogs.Name = "SplitContainerLogs"
        Me.SplitContainerLogs.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerLogs.Panel1
        '
        Me.SplitContainerLogs.Panel1.Controls.Add(Me.GridGroupingLogs)
        CType(Me.SplitContainerLogs.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainerLogs.Panel1MinSize = 100
        '
        'SplitContainerLogs.Panel2
        '
        Me.SplitContainerLogs.Panel2.Controls.Add(Me.txtLogItem)
        CType(Me.SplitContainerLogs.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainerLogs.Panel2Collapsed = True
        Me.SplitContainerLogs.Panel2MinSize = 100
        Me.SplitContainerLogs.Size = New System.Drawing.Size(123, 146)
        Me.SplitContainerLogs.SplitterDistance = 41
        Me.SplitContainerLogs.TabIndex = 4
        '
        'GridGroupingLogs
        '
        Me.GridGroupingLogs.AllColumns = CType(resources.GetObject("GridGroupingLogs.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingLogs.AllowUserEditColumnPositions = True
        Me.GridGroupingLogs.AllowUserResizeColumns = True
        Me.GridGroupingLogs.AllowUserResizeRows = False
        Me.GridGroupingLogs.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingLogs.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingLogs.AppTitle = ""
        Me.GridGroupingLogs.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingLogs.ColumnCaptions = CType(resources.GetObject("GridGroupingLogs.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingLogs.ColumnMinWidth = 80
        Me.GridGroupingLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingLogs.ExcludeColumns = CType(resources.GetObject("GridGroupingLogs.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingLogs.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingLogs.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingLogs.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingLogs.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingLogs.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingLogs.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingLogs.IsCanEditCell = False
        Me.GridGroupingLogs.IsReadOnly = False
        Me.GridGroupingLogs.IsSetColumnsPosition = True
        Me.GridGroupingLogs.IsSetColumnsWidth = True
        Me.GridGroupingLogs.IsSetVisibleColumns = True
        Me.GridGroupingLogs.IsShowFilterBar = False
        Me.GridGroupingLogs.IsToolTipVisible = True
        Me.GridGroupingLogs.IsUseAlternatingRowColor = True
        Me.GridGroupingLogs.IsUseAutoColumnWidths = False
        Me.GridGroupingLogs.IsUseGridLines = False
        Me.GridGroupingLogs.IsUseInternColumnRemove = False
        Me.GridGroupingLogs.IsUseInternColumnSelection = False
        Me.GridGroupingLogs.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingLogs.MaxRowsFilterBar = 50000
        Me.GridGroupingLogs.MultiSelect = True
        Me.GridGroupingLogs.Name = "GridGroupingLogs"
        Me.GridGroupingLogs.RegistryName = ""
        Me.GridGroupingLogs.RegistryType = ""
        Me.GridGroupingLogs.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingLogs.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingLogs.Size = New System.Drawing.Size(123, 146)
        Me.GridGroupingLogs.StandardColumns = CType(resources.GetObject("GridGroupingLogs.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingLogs.TabIndex = 1
        Me.GridGroupingLogs.Text = "GridGroupingEx1"
        Me.GridGroupingLogs.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingLogs.VersionInfo = "1.0.5.976"
        Me.GridGroupingLogs.WantTabKey = False
        '
        'txtLogItem
        '
        Me.txtLogItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLogItem.Location = New System.Drawing.Point(0, 0)
        Me.txtLogItem.Multiline = True
        Me.txtLogItem.Name = "txtLogItem"
        Me.txtLogItem.ReadOnly = True
        Me.txtLogItem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLogItem.Size = New System.Drawing.Size(150, 100)
        Me.txtLogItem.TabIndex = 3
        '
        'HeaderLogs
        '
        Me.HeaderLogs.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowDetailsLogs})
        Me.HeaderLogs.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLogs.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderLogs.Location = New System.Drawing.Point(0, 0)
        Me.HeaderLogs.Name = "HeaderLogs"
        Me.HeaderLogs.Size = New System.Drawing.Size(123, 26)
        Me.HeaderLogs.TabIndex = 2
        Me.HeaderLogs.Values.Description = ""
        Me.HeaderLogs.Values.Heading = "Änderungsprotokoll"
        Me.HeaderLogs.Values.Image = Nothing
        '
        'cmdShowDetailsLogs
        '
        Me.cmdShowDetailsLogs.Image = Nothing
        Me.cmdShowDetailsLogs.ToolTipTitle = "Details zum Änderungsprotokolleintrag anzeigen"
        Me.cmdShowDetailsLogs.UniqueName = "734CD5532E404FFC09B2B6DC70FDEA6D"
        '
        'PanelBriefe
        '
        Me.PanelBriefe.Controls.Add(Me.Briefe_List)
        Me.PanelBriefe.Controls.Add(Me.HeaderBriefe)
        Me.PanelBriefe.Location = New System.Drawing.Point(132, 3)
        Me.PanelBriefe.Name = "PanelBriefe"
        Me.PanelBriefe.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelBriefe.Size = New System.Drawing.Size(123, 118)
        Me.PanelBriefe.TabIndex = 6
        '
        'Briefe_List
        '
        Me.Briefe_List.Application = Nothing
        Me.Briefe_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Briefe_List.IsShowSimpleFilterBar = False
        Me.Briefe_List.Location = New System.Drawing.Point(0, 22)
        Me.Briefe_List.MaxItems = 0
        Me.Briefe_List.Name = "Briefe_List"
        Me.Briefe_List.RegistryType = "BirdBase_Details"
        Me.Briefe_List.Size = New System.Drawing.Size(123, 96)
        Me.Briefe_List.TabIndex = 3
        Me.Briefe_List.WhereClause = ""
        '
        'HeaderBriefe
        '
        Me.HeaderBriefe.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBriefe.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBriefe.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBriefe.Name = "HeaderBriefe"
        Me.HeaderBriefe.Size = New System.Drawing.Size(123, 22)
        Me.HeaderBriefe.TabIndex = 2
        Me.HeaderBriefe.Values.Description = ""
        Me.HeaderBriefe.Values.Heading = "Briefe"
        Me.HeaderBriefe.Values.Image = Nothing
        '
        'PanelMap
        '
        Me.PanelMap.Controls.Add(Me.GMapViewer)
        Me.PanelMap.Location = New System.Drawing.Point(3, 3)
        Me.PanelMap.Name = "PanelMap"
        Me.PanelMap.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMap.Size = New System.Drawing.Size(123, 118)
        Me.PanelMap.TabIndex = 3
        '
        'GMapViewer
        '
        Me.GMapViewer.AllowNoBackgroundMap = True
        Me.GMapViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapViewer.FundpunktName = ""
        Me.GMapViewer.IsShowNoMapImage = True
        Me.GMapViewer.Location = New System.Drawing.Point(0, 0)
        ' set aside: eMapFunction has no member Address
        'Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Address
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(123, 118)
        Me.GMapViewer.StatusBarVisible = True
        Me.GMapViewer.TabIndex = 0
        Me.GMapViewer.ToolBarVisible = True
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdMenu})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(392, 26)
        Me.KryptonHeader.TabIndex = 6
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Details"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdMenu
        '
        Me.cmdMenu.Image = CType(resources.GetObject("cmdMenu.Image"), System.Drawing.Image)
        Me.cmdMenu.ToolTipTitle = "Anzeigeoptionen festlegen"
        Me.cmdMenu.UniqueName = "DFA038F039FE454798A15CF3FA4A5FC5"
        '
        'BirdBase_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Name = "BirdBase_Details"
        Me.Size = New System.Drawing.Size(392, 610)
        CType(Me.SplitContainerMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        CType(Me.SplitContainerErrors.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerErrors.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerErrors.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerErrors.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerErrors.ResumeLayout(False)
        CType(Me.PanelErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelErrors.ResumeLayout(False)
        Me.PanelErrors.PerformLayout()
        CType(Me.PanelLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLogs.ResumeLayout(False)
        Me.PanelLogs.PerformLayout()
        CType(Me.SplitContainerLogs.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLogs.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerLogs.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLogs.Panel2.ResumeLayout(False)
        Me.SplitContainerLogs.Panel2.PerformLayout()
        CType(Me.SplitContainerLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLogs.ResumeLayout(False)
        CType(Me.GridGroupingLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelBriefe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBriefe.ResumeLayout(False)
        Me.PanelBriefe.PerformLayout()
        CType(Me.PanelMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMap.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainerMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GridGroupingLogs As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PanelErrors As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderErrors As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelLogs As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderLogs As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelMap As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelBriefe As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Briefe_List As NORNERIO.MultiBaseCS.UserControls.Briefe_List
    Friend WithEvents HeaderBriefe As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KorrekturInformationen_List As NORNERIO.MultiBaseCS.UserControls.KorrekturInformationen_List
    Friend WithEvents SplitContainerErrors As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents SplitContainerLogs As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents txtLogItem As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents cmdShowDetailsLogs As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
