<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchUserAccount
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchUserAccount))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.lstBeobachter = New NORNERIO.Standard.Controls.GridGroupingEx
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.PanelSuchwert = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.cmdSearch = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.txtSuchwert = New NORNERIO.Standard.Controls.Eingabe
        Me.KryptonSeparatorList = New ComponentFactory.Krypton.Toolkit.KryptonSeparator
        Me.PanelList = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.lstBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSuchwert.SuspendLayout()
        CType(Me.KryptonSeparatorList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelList.SuspendLayout()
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
        Me.FormFooter.TabIndex = 1
        '
        'lstBeobachter
        '
        Me.lstBeobachter.AllColumns = CType(resources.GetObject("lstBeobachter.AllColumns"), System.Collections.Generic.List(Of String))
        Me.lstBeobachter.AllowDropDBFFiles = False
        Me.lstBeobachter.AllowUserEditColumnPositions = True
        Me.lstBeobachter.AllowUserResizeColumns = True
        Me.lstBeobachter.AllowUserResizeRows = False
        Me.lstBeobachter.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lstBeobachter.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.lstBeobachter.AppTitle = ""
        Me.lstBeobachter.BackColor = System.Drawing.SystemColors.Window
        Me.lstBeobachter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstBeobachter.ColumnCaptions = CType(resources.GetObject("lstBeobachter.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.lstBeobachter.ColumnMinWidth = 100
        Me.lstBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBeobachter.ExcludeColumns = CType(resources.GetObject("lstBeobachter.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.lstBeobachter.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.lstBeobachter.InternContextmenuOnHeaders_Enabled = False
        Me.lstBeobachter.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.lstBeobachter.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.lstBeobachter.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.lstBeobachter.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.lstBeobachter.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.lstBeobachter.IsCanEditCell = False
        Me.lstBeobachter.IsReadOnly = False
        Me.lstBeobachter.IsSetColumnsCaptions = True
        Me.lstBeobachter.IsSetColumnsPosition = True
        Me.lstBeobachter.IsSetColumnsWidth = True
        Me.lstBeobachter.IsSetVisibleColumns = True
        Me.lstBeobachter.IsShowFilterBar = False
        Me.lstBeobachter.IsToolTipVisible = True
        Me.lstBeobachter.IsUseAlternatingRowColor = True
        Me.lstBeobachter.IsUseAutoColumnWidths = False
        Me.lstBeobachter.IsUseGridLines = False
        Me.lstBeobachter.IsUseInternColumnRemove = False
        Me.lstBeobachter.IsUseInternColumnSelection = False
        Me.lstBeobachter.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.lstBeobachter.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Small
        Me.lstBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.lstBeobachter.MaxRowsFilterBar = CType(50000, Long)
        Me.lstBeobachter.MultiSelect = True
        Me.lstBeobachter.Name = "lstBeobachter"
        Me.lstBeobachter.RegistryName = ""
        Me.lstBeobachter.RegistryType = ""
        Me.lstBeobachter.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.lstBeobachter.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.lstBeobachter.Size = New System.Drawing.Size(803, 410)
        Me.lstBeobachter.StandardColumns = CType(resources.GetObject("lstBeobachter.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.lstBeobachter.TabIndex = 1
        Me.lstBeobachter.Text = "GridGroupingEx1"
        Me.lstBeobachter.UseRightToLeftCompatibleTextBox = True
        Me.lstBeobachter.VersionInfo = "1.0.5.887"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(803, 31)
        Me.Header.TabIndex = 0
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Beobachter in öffentlichem Verzeichnis suchen"
        Me.Header.Values.Image = Nothing
        '
        'PanelSuchwert
        '
        Me.PanelSuchwert.Controls.Add(Me.cmdSearch)
        Me.PanelSuchwert.Controls.Add(Me.txtSuchwert)
        Me.PanelSuchwert.Controls.Add(Me.KryptonSeparatorList)
        Me.PanelSuchwert.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSuchwert.Location = New System.Drawing.Point(0, 410)
        Me.PanelSuchwert.Name = "PanelSuchwert"
        Me.PanelSuchwert.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelSuchwert.Size = New System.Drawing.Size(803, 42)
        Me.PanelSuchwert.TabIndex = 32
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.Location = New System.Drawing.Point(759, 10)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(32, 23)
        Me.cmdSearch.TabIndex = 33
        Me.cmdSearch.Values.Text = ""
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
        Me.txtSuchwert.IsSorted = True
        Me.txtSuchwert.IsUseAdjustWidthComboBox = True
        Me.txtSuchwert.Label = "Suchwert"
        Me.txtSuchwert.LabelWidth = 100
        Me.txtSuchwert.Location = New System.Drawing.Point(12, 11)
        Me.txtSuchwert.MaxLength = 0
        Me.txtSuchwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSuchwert.Name = "txtSuchwert"
        Me.txtSuchwert.OLEDBConnection = Nothing
        Me.txtSuchwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSuchwert.SelectOnFocus = True
        Me.txtSuchwert.SelectSQL = ""
        Me.txtSuchwert.Size = New System.Drawing.Size(741, 21)
        Me.txtSuchwert.TabIndex = 36
        Me.txtSuchwert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSuchwert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSuchwert.TextBackColor = System.Drawing.Color.White
        Me.txtSuchwert.TextColor = System.Drawing.Color.Black
        Me.txtSuchwert.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSuchwert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSuchwert.Value = ""
        Me.txtSuchwert.ValueMember = ""
        '
        'KryptonSeparatorList
        '
        Me.KryptonSeparatorList.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonSeparatorList.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparatorList.Name = "KryptonSeparatorList"
        Me.KryptonSeparatorList.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.KryptonSeparatorList.Size = New System.Drawing.Size(803, 5)
        Me.KryptonSeparatorList.TabIndex = 34
        '
        'PanelList
        '
        Me.PanelList.Controls.Add(Me.lstBeobachter)
        Me.PanelList.Controls.Add(Me.PanelSuchwert)
        Me.PanelList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelList.Location = New System.Drawing.Point(0, 31)
        Me.PanelList.Name = "PanelList"
        Me.PanelList.Size = New System.Drawing.Size(803, 452)
        Me.PanelList.TabIndex = 4
        '
        'frmSearchUserAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 521)
        Me.Controls.Add(Me.PanelList)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchUserAccount"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.lstBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSuchwert.ResumeLayout(False)
        CType(Me.KryptonSeparatorList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelList.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelSuchwert As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstBeobachter As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PanelList As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonSeparatorList As ComponentFactory.Krypton.Toolkit.KryptonSeparator
    Friend WithEvents txtSuchwert As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdSearch As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
