<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEtiketten
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlEtiketten))
		Me.KryptonPanelGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
		Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
		Me.HeaderEtiketten = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
		Me.cmdAddArt = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
		Me.cmdAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
		Me.cmdDelete = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
		Me.cmdOpen = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
		Me.cmdSave = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
		Me.cmdSavePDF = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
		Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
		Me.KryptonGroupBox = New ComponentFactory.Krypton.Toolkit.KryptonGroupBox()
		Me.cboAusrichtung = New NORNERIO.Standard.Controls.Eingabe()
		Me.cboRowMode = New NORNERIO.Standard.Controls.Eingabe()
		Me.cboSizeMode = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtBreite = New NORNERIO.Standard.Controls.Eingabe()
		CType(Me.KryptonPanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonPanelGrid.SuspendLayout()
		CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonPanel.SuspendLayout()
		CType(Me.KryptonGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonGroupBox.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonGroupBox.Panel.SuspendLayout()
		Me.KryptonGroupBox.SuspendLayout()
		Me.SuspendLayout()
		'
		'KryptonPanelGrid
		'
		Me.KryptonPanelGrid.Controls.Add(Me.GridGroupingControl)
		Me.KryptonPanelGrid.Controls.Add(Me.HeaderEtiketten)
		Me.KryptonPanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonPanelGrid.Location = New System.Drawing.Point(0, 136)
		Me.KryptonPanelGrid.Name = "KryptonPanelGrid"
		Me.KryptonPanelGrid.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
		Me.KryptonPanelGrid.Size = New System.Drawing.Size(897, 411)
		Me.KryptonPanelGrid.TabIndex = 0
		'
		'GridGroupingControl
		'
		Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
		Me.GridGroupingControl.AllowUserEditColumnPositions = True
		Me.GridGroupingControl.AllowUserResizeColumns = True
		Me.GridGroupingControl.AllowUserResizeRows = True
		Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.GridGroupingControl.Appearance.RowHeaderCell.WrapText = False
		Me.GridGroupingControl.AppTitle = ""
		Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
		Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
		Me.GridGroupingControl.ColumnMinWidth = 80
		Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
		Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
		Me.GridGroupingControl.FreezeCaption = False
		Me.GridGroupingControl.GridOfficeScrollBars = Syncfusion.Windows.Forms.OfficeScrollBars.Office2007
		Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
		Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
		Me.GridGroupingControl.IsReadOnly = False
		Me.GridGroupingControl.IsShowFilterBar = False
		Me.GridGroupingControl.IsToolTipVisible = True
		Me.GridGroupingControl.IsUseAlternatingRowColor = True
		Me.GridGroupingControl.IsUseAutoColumnWidths = False
		Me.GridGroupingControl.IsUseGridLines = False
		Me.GridGroupingControl.IsUseInternColumnRemove = False
		Me.GridGroupingControl.IsUseInternColumnSelection = False
		Me.GridGroupingControl.Location = New System.Drawing.Point(0, 26)
		Me.GridGroupingControl.MaxRowsFilterBar = 50000
		Me.GridGroupingControl.MultiSelect = True
		Me.GridGroupingControl.Name = "GridGroupingControl"
		Me.GridGroupingControl.NestedTableGroupOptions.ShowCaptionSummaryCells = False
		Me.GridGroupingControl.Office2007ScrollBarsColorScheme = CType(-1, Syncfusion.Windows.Forms.Office2007ColorScheme)
		Me.GridGroupingControl.Office2010ScrollBarsColorScheme = CType(-1, Syncfusion.Windows.Forms.Office2010ColorScheme)
		Me.GridGroupingControl.RegistryName = ""
		Me.GridGroupingControl.RegistryType = ""
		Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
		Me.GridGroupingControl.Size = New System.Drawing.Size(897, 385)
		Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
		Me.GridGroupingControl.TabIndex = 1
		Me.GridGroupingControl.TableDescriptor.AllowEdit = False
		Me.GridGroupingControl.TableDescriptor.AllowNew = False
		Me.GridGroupingControl.TableDescriptor.AllowRemove = False
		Me.GridGroupingControl.TableOptions.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.Row
		Me.GridGroupingControl.TableOptions.ColumnsMaxLengthStrategy = Syncfusion.Windows.Forms.Grid.Grouping.GridColumnsMaxLengthStrategy.FirstNRecords
		Me.GridGroupingControl.TableOptions.ListBoxSelectionColorOptions = Syncfusion.Windows.Forms.Grid.Grouping.GridListBoxSelectionColorOptions.ApplySelectionColor
		Me.GridGroupingControl.TableOptions.ShowTableRowHeaderAsCoveredRange = False
		Me.GridGroupingControl.TabStop = False
		Me.GridGroupingControl.Text = "GridGroupingControl1"
		Me.GridGroupingControl.ThemesEnabled = False
		Me.GridGroupingControl.VersionInfo = "9.104.0.20"
		Me.GridGroupingControl.WantTabKey = False
		'
		'HeaderEtiketten
		'
		Me.HeaderEtiketten.AllowButtonSpecToolTips = True
		Me.HeaderEtiketten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddArt, Me.cmdAdd, Me.cmdDelete, Me.cmdOpen, Me.cmdSave, Me.cmdSavePDF})
		Me.HeaderEtiketten.Dock = System.Windows.Forms.DockStyle.Top
		Me.HeaderEtiketten.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.HeaderEtiketten.Location = New System.Drawing.Point(0, 0)
		Me.HeaderEtiketten.Name = "HeaderEtiketten"
		Me.HeaderEtiketten.Size = New System.Drawing.Size(897, 26)
		Me.HeaderEtiketten.TabIndex = 2
		Me.HeaderEtiketten.Values.Description = ""
		Me.HeaderEtiketten.Values.Heading = "Etiketten"
		Me.HeaderEtiketten.Values.Image = Nothing
		'
		'cmdAddArt
		'
		Me.cmdAddArt.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
		Me.cmdAddArt.UniqueName = "30DC0756FBF5428B7C898374224B2668"
		'
		'cmdAdd
		'
		Me.cmdAdd.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
		Me.cmdAdd.UniqueName = "F04608C2D6404A9012B97775D2F96FD5"
		'
		'cmdDelete
		'
		Me.cmdDelete.UniqueName = "28B9E4FB7FE144E20DBD3578CA1981F0"
		'
		'cmdOpen
		'
		Me.cmdOpen.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
		Me.cmdOpen.UniqueName = "8ED4310FB6AF47A571BE9DB4BCFDCE03"
		'
		'cmdSave
		'
		Me.cmdSave.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
		Me.cmdSave.UniqueName = "70E5A131CD2A4FEB629CA67CB4D00C95"
		'
		'cmdSavePDF
		'
		Me.cmdSavePDF.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
		Me.cmdSavePDF.UniqueName = "DEDD33B2D82F469A2FB239A56FB2EF4B"
		'
		'KryptonPanel
		'
		Me.KryptonPanel.Controls.Add(Me.KryptonGroupBox)
		Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Top
		Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
		Me.KryptonPanel.Name = "KryptonPanel"
		Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
		Me.KryptonPanel.Size = New System.Drawing.Size(897, 136)
		Me.KryptonPanel.TabIndex = 2
		'
		'KryptonGroupBox
		'
		Me.KryptonGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.KryptonGroupBox.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
		Me.KryptonGroupBox.GroupBorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.ControlClient
		Me.KryptonGroupBox.Location = New System.Drawing.Point(3, 3)
		Me.KryptonGroupBox.Name = "KryptonGroupBox"
		'
		'KryptonGroupBox.Panel
		'
		Me.KryptonGroupBox.Panel.Controls.Add(Me.cboAusrichtung)
		Me.KryptonGroupBox.Panel.Controls.Add(Me.cboRowMode)
		Me.KryptonGroupBox.Panel.Controls.Add(Me.cboSizeMode)
		Me.KryptonGroupBox.Panel.Controls.Add(Me.txtBreite)
		Me.KryptonGroupBox.Size = New System.Drawing.Size(891, 130)
		Me.KryptonGroupBox.TabIndex = 0
		Me.KryptonGroupBox.Values.Heading = "Etiketteneigenschaften"
		'
		'cboAusrichtung
		'
		Me.cboAusrichtung.AllowedChars = ""
		Me.cboAusrichtung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboAusrichtung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboAusrichtung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.cboAusrichtung.BackGroundColor = System.Drawing.Color.Empty
		Me.cboAusrichtung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.cboAusrichtung.ButtonTabStop = False
		Me.cboAusrichtung.ButtonToolTip = ""
		Me.cboAusrichtung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cboAusrichtung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.cboAusrichtung.ContextMenuInt = Nothing
		Me.cboAusrichtung.DisplayMember = ""
		Me.cboAusrichtung.DisplayText = ""
		Me.cboAusrichtung.EingabeToolTip = ""
		Me.cboAusrichtung.ForeColor = System.Drawing.Color.Coral
		Me.cboAusrichtung.IsButtonEnabled = True
		Me.cboAusrichtung.IsButtonVisible = False
		Me.cboAusrichtung.IsCheckForDistinctValues = True
		Me.cboAusrichtung.IsCheckForListItems = False
		Me.cboAusrichtung.IsDisableEvents = False
		Me.cboAusrichtung.IsLabelBold = False
		Me.cboAusrichtung.IsLabelVisible = True
		Me.cboAusrichtung.IsMultiLine = False
		Me.cboAusrichtung.IsReadOnly = False
		Me.cboAusrichtung.IsShowActiveBackColor = False
		Me.cboAusrichtung.IsSorted = False
		Me.cboAusrichtung.Label = "Ausrichtung"
		Me.cboAusrichtung.LabelWidth = 160
		Me.cboAusrichtung.Location = New System.Drawing.Point(10, 79)
		Me.cboAusrichtung.Margin = New System.Windows.Forms.Padding(1)
		Me.cboAusrichtung.MaxLength = 0
		Me.cboAusrichtung.MinimumSize = New System.Drawing.Size(0, 21)
		Me.cboAusrichtung.Name = "cboAusrichtung"
		Me.cboAusrichtung.OLEDBConnection = Nothing
		Me.cboAusrichtung.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.cboAusrichtung.SelectOnFocus = True
		Me.cboAusrichtung.SelectSQL = ""
		Me.cboAusrichtung.Size = New System.Drawing.Size(868, 21)
		Me.cboAusrichtung.TabIndex = 9
		Me.cboAusrichtung.TextActiveBackColor = System.Drawing.Color.White
		Me.cboAusrichtung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.cboAusrichtung.TextBackColor = System.Drawing.Color.White
		Me.cboAusrichtung.TextColor = System.Drawing.Color.Black
		Me.cboAusrichtung.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.cboAusrichtung.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
		Me.cboAusrichtung.Value = ""
		Me.cboAusrichtung.ValueMember = ""
		'
		'cboRowMode
		'
		Me.cboRowMode.AllowedChars = ""
		Me.cboRowMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboRowMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboRowMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.cboRowMode.BackGroundColor = System.Drawing.Color.Empty
		Me.cboRowMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.cboRowMode.ButtonTabStop = False
		Me.cboRowMode.ButtonToolTip = ""
		Me.cboRowMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cboRowMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.cboRowMode.ContextMenuInt = Nothing
		Me.cboRowMode.DisplayMember = ""
		Me.cboRowMode.DisplayText = ""
		Me.cboRowMode.EingabeToolTip = ""
		Me.cboRowMode.ForeColor = System.Drawing.Color.Coral
		Me.cboRowMode.IsButtonEnabled = True
		Me.cboRowMode.IsButtonVisible = False
		Me.cboRowMode.IsCheckForDistinctValues = True
		Me.cboRowMode.IsCheckForListItems = False
		Me.cboRowMode.IsDisableEvents = False
		Me.cboRowMode.IsLabelBold = False
		Me.cboRowMode.IsLabelVisible = True
		Me.cboRowMode.IsMultiLine = False
		Me.cboRowMode.IsReadOnly = False
		Me.cboRowMode.IsShowActiveBackColor = False
		Me.cboRowMode.IsSorted = False
		Me.cboRowMode.Label = "Zu druckende Zeilen"
		Me.cboRowMode.LabelWidth = 160
		Me.cboRowMode.Location = New System.Drawing.Point(10, 55)
		Me.cboRowMode.Margin = New System.Windows.Forms.Padding(1)
		Me.cboRowMode.MaxLength = 0
		Me.cboRowMode.MinimumSize = New System.Drawing.Size(0, 21)
		Me.cboRowMode.Name = "cboRowMode"
		Me.cboRowMode.OLEDBConnection = Nothing
		Me.cboRowMode.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.cboRowMode.SelectOnFocus = True
		Me.cboRowMode.SelectSQL = ""
		Me.cboRowMode.Size = New System.Drawing.Size(868, 21)
		Me.cboRowMode.TabIndex = 8
		Me.cboRowMode.TextActiveBackColor = System.Drawing.Color.White
		Me.cboRowMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.cboRowMode.TextBackColor = System.Drawing.Color.White
		Me.cboRowMode.TextColor = System.Drawing.Color.Black
		Me.cboRowMode.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.cboRowMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
		Me.cboRowMode.Value = ""
		Me.cboRowMode.ValueMember = ""
		'
		'cboSizeMode
		'
		Me.cboSizeMode.AllowedChars = ""
		Me.cboSizeMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboSizeMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboSizeMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.cboSizeMode.BackGroundColor = System.Drawing.Color.Empty
		Me.cboSizeMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.cboSizeMode.ButtonTabStop = False
		Me.cboSizeMode.ButtonToolTip = ""
		Me.cboSizeMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.cboSizeMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.cboSizeMode.ContextMenuInt = Nothing
		Me.cboSizeMode.DisplayMember = ""
		Me.cboSizeMode.DisplayText = ""
		Me.cboSizeMode.EingabeToolTip = ""
		Me.cboSizeMode.ForeColor = System.Drawing.Color.Coral
		Me.cboSizeMode.IsButtonEnabled = True
		Me.cboSizeMode.IsButtonVisible = False
		Me.cboSizeMode.IsCheckForDistinctValues = True
		Me.cboSizeMode.IsCheckForListItems = False
		Me.cboSizeMode.IsDisableEvents = False
		Me.cboSizeMode.IsLabelBold = False
		Me.cboSizeMode.IsLabelVisible = True
		Me.cboSizeMode.IsMultiLine = False
		Me.cboSizeMode.IsReadOnly = False
		Me.cboSizeMode.IsShowActiveBackColor = False
		Me.cboSizeMode.IsSorted = False
		Me.cboSizeMode.Label = "Schriftgröße"
		Me.cboSizeMode.LabelWidth = 160
		Me.cboSizeMode.Location = New System.Drawing.Point(10, 30)
		Me.cboSizeMode.Margin = New System.Windows.Forms.Padding(1)
		Me.cboSizeMode.MaxLength = 0
		Me.cboSizeMode.MinimumSize = New System.Drawing.Size(0, 21)
		Me.cboSizeMode.Name = "cboSizeMode"
		Me.cboSizeMode.OLEDBConnection = Nothing
		Me.cboSizeMode.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.cboSizeMode.SelectOnFocus = True
		Me.cboSizeMode.SelectSQL = ""
		Me.cboSizeMode.Size = New System.Drawing.Size(868, 21)
		Me.cboSizeMode.TabIndex = 7
		Me.cboSizeMode.TextActiveBackColor = System.Drawing.Color.White
		Me.cboSizeMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.cboSizeMode.TextBackColor = System.Drawing.Color.White
		Me.cboSizeMode.TextColor = System.Drawing.Color.Black
		Me.cboSizeMode.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.cboSizeMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
		Me.cboSizeMode.Value = ""
		Me.cboSizeMode.ValueMember = ""
		'
		'txtBreite
		'
		Me.txtBreite.AllowedChars = "0123456789"
		Me.txtBreite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtBreite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtBreite.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtBreite.BackGroundColor = System.Drawing.Color.Empty
		Me.txtBreite.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtBreite.ButtonTabStop = False
		Me.txtBreite.ButtonToolTip = ""
		Me.txtBreite.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtBreite.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtBreite.ContextMenuInt = Nothing
		Me.txtBreite.DisplayMember = ""
		Me.txtBreite.DisplayText = ""
		Me.txtBreite.EingabeToolTip = ""
		Me.txtBreite.ForeColor = System.Drawing.Color.Coral
		Me.txtBreite.IsButtonEnabled = True
		Me.txtBreite.IsButtonVisible = False
		Me.txtBreite.IsCheckForDistinctValues = True
		Me.txtBreite.IsCheckForListItems = False
		Me.txtBreite.IsDisableEvents = False
		Me.txtBreite.IsLabelBold = False
		Me.txtBreite.IsLabelVisible = True
		Me.txtBreite.IsMultiLine = False
		Me.txtBreite.IsReadOnly = False
		Me.txtBreite.IsShowActiveBackColor = False
		Me.txtBreite.IsSorted = True
		Me.txtBreite.Label = "Etikettenbreite (mm)"
		Me.txtBreite.LabelWidth = 160
		Me.txtBreite.Location = New System.Drawing.Point(10, 6)
		Me.txtBreite.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.txtBreite.MaxLength = 32767
		Me.txtBreite.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtBreite.Name = "txtBreite"
		Me.txtBreite.OLEDBConnection = Nothing
		Me.txtBreite.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtBreite.SelectOnFocus = True
		Me.txtBreite.SelectSQL = ""
		Me.txtBreite.Size = New System.Drawing.Size(868, 21)
		Me.txtBreite.TabIndex = 6
		Me.txtBreite.TextActiveBackColor = System.Drawing.Color.White
		Me.txtBreite.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtBreite.TextBackColor = System.Drawing.SystemColors.Window
		Me.txtBreite.TextColor = System.Drawing.Color.Black
		Me.txtBreite.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.txtBreite.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtBreite.Value = ""
		Me.txtBreite.ValueMember = ""
		'
		'ctlEtiketten
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.KryptonPanelGrid)
		Me.Controls.Add(Me.KryptonPanel)
		Me.Name = "ctlEtiketten"
		Me.Size = New System.Drawing.Size(897, 547)
		CType(Me.KryptonPanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonPanelGrid.ResumeLayout(False)
		Me.KryptonPanelGrid.PerformLayout()
		CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonPanel.ResumeLayout(False)
		CType(Me.KryptonGroupBox.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonGroupBox.Panel.ResumeLayout(False)
		CType(Me.KryptonGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonGroupBox.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents KryptonPanelGrid As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents HeaderEtiketten As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDelete As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdOpen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSave As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSavePDF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
	Friend WithEvents KryptonGroupBox As ComponentFactory.Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents txtBreite As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboSizeMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboRowMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboAusrichtung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdAddArt As ComponentFactory.Krypton.Toolkit.ButtonSpecAny


End Class
