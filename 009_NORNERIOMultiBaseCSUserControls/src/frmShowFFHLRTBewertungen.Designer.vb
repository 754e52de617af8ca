<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowFFHLRTBewertungen
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Die Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowFFHLRTBewertungen))
        Me.panItems = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitterGrid = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.DataGrid_Bewertungen = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderStatus = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.InfoBar = New NORNERIO.Standard.Controls.InfoBar()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cboSelection = New NORNERIO.Standard.Controls.Eingabe()
        Me.panSelection = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.cmdShowParameterInfos = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.panItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panItems.SuspendLayout()
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterGrid.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterGrid.Panel1.SuspendLayout()
        CType(Me.SplitterGrid.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterGrid.Panel2.SuspendLayout()
        Me.SplitterGrid.SuspendLayout()
        CType(Me.DataGrid_Bewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'panItems
        '
        Me.panItems.AutoScroll = True
        Me.panItems.Controls.Add(Me.SplitterGrid)
        Me.panItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panItems.Location = New System.Drawing.Point(0, 68)
        Me.panItems.Name = "panItems"
        Me.panItems.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonTab
        Me.panItems.Size = New System.Drawing.Size(800, 375)
        Me.panItems.TabIndex = 2
        '
        'SplitterGrid
        '
        Me.SplitterGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterGrid.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterGrid.IsSplitterFixed = True
        Me.SplitterGrid.Location = New System.Drawing.Point(0, 0)
        Me.SplitterGrid.Name = "SplitterGrid"
        Me.SplitterGrid.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterGrid.Panel1
        '
        Me.SplitterGrid.Panel1.Controls.Add(Me.DataGrid_Bewertungen)
        Me.SplitterGrid.Panel1.Controls.Add(Me.HeaderStatus)
        CType(Me.SplitterGrid.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonTab
        '
        'SplitterGrid.Panel2
        '
        Me.SplitterGrid.Panel2.Controls.Add(Me.InfoBar)
        CType(Me.SplitterGrid.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonTab
        Me.SplitterGrid.Size = New System.Drawing.Size(800, 375)
        Me.SplitterGrid.SplitterDistance = 255
        Me.SplitterGrid.TabIndex = 2
        '
        'DataGrid_Bewertungen
        '
        Me.DataGrid_Bewertungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Bewertungen.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.DataGrid_Bewertungen.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonTab
        Me.DataGrid_Bewertungen.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_Bewertungen.Name = "DataGrid_Bewertungen"
        Me.DataGrid_Bewertungen.ReadOnly = True
        Me.DataGrid_Bewertungen.RowTemplate.Height = 24
        Me.DataGrid_Bewertungen.Size = New System.Drawing.Size(800, 233)
        Me.DataGrid_Bewertungen.TabIndex = 0
        '
        'HeaderStatus
        '
        Me.HeaderStatus.AllowButtonSpecToolTips = True
        Me.HeaderStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HeaderStatus.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderStatus.Location = New System.Drawing.Point(0, 233)
        Me.HeaderStatus.Name = "HeaderStatus"
        Me.HeaderStatus.Size = New System.Drawing.Size(800, 22)
        Me.HeaderStatus.TabIndex = 2
        Me.HeaderStatus.Values.Description = ""
        Me.HeaderStatus.Values.Heading = "Art wissenschaftlich / Art deutsch"
        Me.HeaderStatus.Values.Image = Nothing
        '
        'InfoBar
        '
        Me.InfoBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoBar.Image = CType(resources.GetObject("InfoBar.Image"), System.Drawing.Image)
        Me.InfoBar.LayoutStyle = False
        Me.InfoBar.Location = New System.Drawing.Point(0, 0)
        Me.InfoBar.MinimumSize = New System.Drawing.Size(0, 110)
        Me.InfoBar.Name = "InfoBar"
        Me.InfoBar.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonTab
        Me.InfoBar.Size = New System.Drawing.Size(800, 115)
        Me.InfoBar.TabIndex = 11
        Me.InfoBar.Title = "Beschriftung"
        Me.InfoBar.TitleDescription = "zusätzliche Beschreibung      "
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowParameterInfos})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(800, 22)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Art wissenschaftlich / Art deutsch"
        Me.Header.Values.Image = Nothing
        '
        'cboSelection
        '
        Me.cboSelection.AllowedChars = ""
        Me.cboSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSelection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSelection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSelection.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSelection.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSelection.ButtonTabStop = False
        Me.cboSelection.ButtonToolTip = ""
        Me.cboSelection.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSelection.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboSelection.ContextMenuInt = Nothing
        Me.cboSelection.DisplayMember = ""
        Me.cboSelection.DisplayText = ""
        Me.cboSelection.DropDownWidth = 80
        Me.cboSelection.EingabeToolTip = ""
        Me.cboSelection.Einheit = "Label1"
        Me.cboSelection.EinheitWidth = 30
        Me.cboSelection.ForeColor = System.Drawing.Color.Coral
        Me.cboSelection.IsButtonEnabled = True
        Me.cboSelection.IsButtonVisible = False
        Me.cboSelection.IsCheckForDistinctValues = True
        Me.cboSelection.IsCheckForListItems = False
        Me.cboSelection.IsDisableEvents = False
        Me.cboSelection.IsEinheitVisible = False
        Me.cboSelection.IsLabelBold = False
        Me.cboSelection.IsLabelVisible = False
        Me.cboSelection.IsMultiLine = False
        Me.cboSelection.IsReadOnly = False
        Me.cboSelection.IsShowActiveBackColor = False
        Me.cboSelection.IsShowReadOnlyBackColor = True
        Me.cboSelection.IsSorted = True
        Me.cboSelection.IsUseAdjustWidthComboBox = True
        Me.cboSelection.Label = "Vorhandene Daten:"
        Me.cboSelection.LabelWidth = 120
        Me.cboSelection.Location = New System.Drawing.Point(9, 34)
        Me.cboSelection.Margin = New System.Windows.Forms.Padding(0)
        Me.cboSelection.MaxLength = 0
        Me.cboSelection.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSelection.Name = "cboSelection"
        Me.cboSelection.OLEDBConnection = Nothing
        Me.cboSelection.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSelection.SelectOnFocus = True
        Me.cboSelection.SelectSQL = ""
        Me.cboSelection.Size = New System.Drawing.Size(782, 21)
        Me.cboSelection.TabIndex = 3
        Me.cboSelection.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSelection.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSelection.TextBackColor = System.Drawing.Color.White
        Me.cboSelection.TextColor = System.Drawing.Color.Black
        Me.cboSelection.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboSelection.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSelection.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboSelection.Value = ""
        Me.cboSelection.ValueMember = ""
        '
        'panSelection
        '
        Me.panSelection.Controls.Add(Me.Header)
        Me.panSelection.Controls.Add(Me.cboSelection)
        Me.panSelection.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSelection.Location = New System.Drawing.Point(0, 0)
        Me.panSelection.Name = "panSelection"
        Me.panSelection.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonTab
        Me.panSelection.Size = New System.Drawing.Size(800, 68)
        Me.panSelection.TabIndex = 2
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooter.BackgroundColor = System.Drawing.Color.WhiteSmoke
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 443)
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
        Me.FormFooter.Size = New System.Drawing.Size(800, 38)
        Me.FormFooter.TabIndex = 3
        '
        'cmdShowParameterInfos
        '
        Me.cmdShowParameterInfos.UniqueName = "072d58a011fb432dbc329bc12a862823"
        '
        'frmShowFFHLRTBewertungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 481)
        Me.Controls.Add(Me.panItems)
        Me.Controls.Add(Me.panSelection)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowFFHLRTBewertungen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmShowFFHLRTBewertungen"
        CType(Me.panItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panItems.ResumeLayout(False)
        CType(Me.SplitterGrid.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.Panel1.ResumeLayout(False)
        Me.SplitterGrid.Panel1.PerformLayout()
        CType(Me.SplitterGrid.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.Panel2.ResumeLayout(False)
        CType(Me.SplitterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterGrid.ResumeLayout(False)
        CType(Me.DataGrid_Bewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSelection.ResumeLayout(False)
        Me.panSelection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panItems As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SplitterGrid As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents DataGrid_Bewertungen As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cboSelection As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panSelection As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents InfoBar As NORNERIO.Standard.Controls.InfoBar
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderStatus As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdShowParameterInfos As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
