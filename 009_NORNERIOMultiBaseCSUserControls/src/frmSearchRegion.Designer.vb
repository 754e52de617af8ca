<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchRegion
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchRegion))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.trvRegionen = New System.Windows.Forms.TreeView()
        Me.lstRegionen = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowList = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowTree = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRefreshData = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelSuchwert = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtSuchwert = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboRegionenTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonSeparatorList = New ComponentFactory.Krypton.Toolkit.KryptonSeparator()
        Me.PanelList = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelTree = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.lstRegionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSuchwert.SuspendLayout()
        CType(Me.KryptonSeparatorList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelList.SuspendLayout()
        CType(Me.PanelTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTree.SuspendLayout()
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
        'trvRegionen
        '
        Me.trvRegionen.AllowDrop = True
        Me.trvRegionen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trvRegionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvRegionen.FullRowSelect = True
        Me.trvRegionen.HideSelection = False
        Me.trvRegionen.Location = New System.Drawing.Point(0, 0)
        Me.trvRegionen.Name = "trvRegionen"
        Me.trvRegionen.Size = New System.Drawing.Size(803, 452)
        Me.trvRegionen.TabIndex = 2
        '
        'lstRegionen
        '
        Me.lstRegionen.AllColumns = CType(resources.GetObject("lstRegionen.AllColumns"), System.Collections.Generic.List(Of String))
        Me.lstRegionen.AllowDropDBFFiles = False
        Me.lstRegionen.AllowUserEditColumnPositions = True
        Me.lstRegionen.AllowUserResizeColumns = True
        Me.lstRegionen.AllowUserResizeRows = False
        Me.lstRegionen.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lstRegionen.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.lstRegionen.AppTitle = ""
        Me.lstRegionen.BackColor = System.Drawing.SystemColors.Window
        Me.lstRegionen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstRegionen.ColumnCaptions = CType(resources.GetObject("lstRegionen.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.lstRegionen.ColumnMinWidth = 100
        Me.lstRegionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRegionen.ExcludeColumns = CType(resources.GetObject("lstRegionen.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.lstRegionen.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.lstRegionen.InternContextmenuOnHeaders_Enabled = False
        Me.lstRegionen.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.lstRegionen.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.lstRegionen.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.lstRegionen.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.lstRegionen.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.lstRegionen.IsCanEditCell = False
        Me.lstRegionen.IsReadOnly = False
        Me.lstRegionen.IsSetColumnsCaptions = True
        Me.lstRegionen.IsSetColumnsPosition = True
        Me.lstRegionen.IsSetColumnsWidth = True
        Me.lstRegionen.IsSetVisibleColumns = True
        Me.lstRegionen.IsShowFilterBar = False
        Me.lstRegionen.IsToolTipVisible = True
        Me.lstRegionen.IsUseAlternatingRowColor = True
        Me.lstRegionen.IsUseAutoColumnWidths = False
        Me.lstRegionen.IsUseGridLines = False
        Me.lstRegionen.IsUseInternColumnRemove = False
        Me.lstRegionen.IsUseInternColumnSelection = False
        Me.lstRegionen.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.lstRegionen.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.lstRegionen.Location = New System.Drawing.Point(0, 0)
        Me.lstRegionen.MaxRowsFilterBar = 50000
        Me.lstRegionen.MultiSelect = True
        Me.lstRegionen.Name = "lstRegionen"
        Me.lstRegionen.RegistryName = ""
        Me.lstRegionen.RegistryType = ""
        Me.lstRegionen.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.lstRegionen.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.lstRegionen.Size = New System.Drawing.Size(803, 378)
        Me.lstRegionen.StandardColumns = CType(resources.GetObject("lstRegionen.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.lstRegionen.TabIndex = 1
        Me.lstRegionen.Text = "GridGroupingEx1"
        Me.lstRegionen.UseRightToLeftCompatibleTextBox = True
        Me.lstRegionen.VersionInfo = "1.0.5.887"
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowList, Me.cmdShowTree, Me.cmdRefreshData})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(803, 31)
        Me.Header.TabIndex = 0
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Räumliche Einheit suchen"
        Me.Header.Values.Image = Nothing
        '
        'cmdShowList
        '
        Me.cmdShowList.ToolTipTitle = "Artenliste anzeigen"
        Me.cmdShowList.UniqueName = "C323E10C98E54D247F8DFC55097B41D8"
        '
        'cmdShowTree
        '
        Me.cmdShowTree.ToolTipTitle = "Artenbaum anzeigen"
        Me.cmdShowTree.UniqueName = "F8942EAB29D34BE786B1E12C9E47A88D"
        '
        'cmdRefreshData
        '
        Me.cmdRefreshData.ToolTipTitle = "Ansicht aktualisieren"
        Me.cmdRefreshData.UniqueName = "535A28AF65714C1896918699844E5B02"
        '
        'PanelSuchwert
        '
        Me.PanelSuchwert.Controls.Add(Me.txtSuchwert)
        Me.PanelSuchwert.Controls.Add(Me.cboRegionenTyp)
        Me.PanelSuchwert.Controls.Add(Me.KryptonSeparatorList)
        Me.PanelSuchwert.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSuchwert.Location = New System.Drawing.Point(0, 378)
        Me.PanelSuchwert.Name = "PanelSuchwert"
        Me.PanelSuchwert.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ButtonListItem
        Me.PanelSuchwert.Size = New System.Drawing.Size(803, 74)
        Me.PanelSuchwert.TabIndex = 32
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
        Me.txtSuchwert.Location = New System.Drawing.Point(12, 15)
        Me.txtSuchwert.MaxLength = 0
        Me.txtSuchwert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSuchwert.Name = "txtSuchwert"
        Me.txtSuchwert.OLEDBConnection = Nothing
        Me.txtSuchwert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSuchwert.SelectOnFocus = True
        Me.txtSuchwert.SelectSQL = ""
        Me.txtSuchwert.Size = New System.Drawing.Size(779, 21)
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
        'cboRegionenTyp
        '
        Me.cboRegionenTyp.AllowedChars = ""
        Me.cboRegionenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRegionenTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRegionenTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboRegionenTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboRegionenTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboRegionenTyp.ButtonTabStop = False
        Me.cboRegionenTyp.ButtonToolTip = ""
        Me.cboRegionenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboRegionenTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboRegionenTyp.ContextMenuInt = Nothing
        Me.cboRegionenTyp.DisplayMember = ""
        Me.cboRegionenTyp.DisplayText = ""
        Me.cboRegionenTyp.DropDownWidth = 80
        Me.cboRegionenTyp.EingabeToolTip = ""
        Me.cboRegionenTyp.Einheit = "Label1"
        Me.cboRegionenTyp.EinheitWidth = 30
        Me.cboRegionenTyp.ForeColor = System.Drawing.Color.Coral
        Me.cboRegionenTyp.IsButtonEnabled = True
        Me.cboRegionenTyp.IsButtonVisible = False
        Me.cboRegionenTyp.IsCheckForDistinctValues = True
        Me.cboRegionenTyp.IsCheckForListItems = False
        Me.cboRegionenTyp.IsDisableEvents = False
        Me.cboRegionenTyp.IsEinheitVisible = False
        Me.cboRegionenTyp.IsLabelBold = False
        Me.cboRegionenTyp.IsLabelVisible = True
        Me.cboRegionenTyp.IsMultiLine = False
        Me.cboRegionenTyp.IsReadOnly = False
        Me.cboRegionenTyp.IsShowActiveBackColor = False
        Me.cboRegionenTyp.IsSorted = True
        Me.cboRegionenTyp.IsUseAdjustWidthComboBox = True
        Me.cboRegionenTyp.Label = "Regiontyp"
        Me.cboRegionenTyp.LabelWidth = 100
        Me.cboRegionenTyp.Location = New System.Drawing.Point(12, 42)
        Me.cboRegionenTyp.MaxLength = 0
        Me.cboRegionenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboRegionenTyp.Name = "cboRegionenTyp"
        Me.cboRegionenTyp.OLEDBConnection = Nothing
        Me.cboRegionenTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboRegionenTyp.SelectOnFocus = True
        Me.cboRegionenTyp.SelectSQL = ""
        Me.cboRegionenTyp.Size = New System.Drawing.Size(779, 21)
        Me.cboRegionenTyp.TabIndex = 35
        Me.cboRegionenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboRegionenTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboRegionenTyp.TextBackColor = System.Drawing.Color.White
        Me.cboRegionenTyp.TextColor = System.Drawing.Color.Black
        Me.cboRegionenTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboRegionenTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboRegionenTyp.Value = ""
        Me.cboRegionenTyp.ValueMember = ""
        '
        'KryptonSeparatorList
        '
        Me.KryptonSeparatorList.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonSeparatorList.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSeparatorList.Name = "KryptonSeparatorList"
        Me.KryptonSeparatorList.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.FormLabelGroup
        Me.KryptonSeparatorList.Size = New System.Drawing.Size(803, 5)
        Me.KryptonSeparatorList.TabIndex = 34
        '
        'PanelList
        '
        Me.PanelList.Controls.Add(Me.lstRegionen)
        Me.PanelList.Controls.Add(Me.PanelSuchwert)
        Me.PanelList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelList.Location = New System.Drawing.Point(0, 31)
        Me.PanelList.Name = "PanelList"
        Me.PanelList.Size = New System.Drawing.Size(803, 452)
        Me.PanelList.TabIndex = 4
        '
        'PanelTree
        '
        Me.PanelTree.Controls.Add(Me.trvRegionen)
        Me.PanelTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTree.Location = New System.Drawing.Point(0, 31)
        Me.PanelTree.Name = "PanelTree"
        Me.PanelTree.Size = New System.Drawing.Size(803, 452)
        Me.PanelTree.TabIndex = 5
        '
        'frmSearchRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 521)
        Me.Controls.Add(Me.PanelList)
        Me.Controls.Add(Me.PanelTree)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchRegion"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.lstRegionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSuchwert.ResumeLayout(False)
        CType(Me.KryptonSeparatorList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelList.ResumeLayout(False)
        CType(Me.PanelTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTree.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents PanelSuchwert As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents trvRegionen As System.Windows.Forms.TreeView
    Friend WithEvents lstRegionen As Standard.Controls.GridGroupingEx
    Friend WithEvents cmdShowList As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowTree As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelList As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelTree As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdRefreshData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonSeparatorList As ComponentFactory.Krypton.Toolkit.KryptonSeparator
    Friend WithEvents txtSuchwert As Standard.Controls.Eingabe
    Friend WithEvents cboRegionenTyp As Standard.Controls.Eingabe
End Class
