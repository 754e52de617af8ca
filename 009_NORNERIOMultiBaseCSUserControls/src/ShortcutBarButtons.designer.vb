<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShortcutBarButtons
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
        Me.PanelKarte = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.cboColorGis = New ComponentFactory.Krypton.Toolkit.KryptonColorButton()
        Me.cmdShowInMap = New ComponentFactory.Krypton.Toolkit.KryptonDropButton
        Me.cboLayerName = New NORNERIO.Standard.Controls.Eingabe
        Me.cmdZielModul = New ComponentFactory.Krypton.Toolkit.KryptonDropButton
        Me.cboSize = New NORNERIO.Standard.Controls.Eingabe
        Me.cboColor = New NORNERIO.Standard.Controls.Eingabe
        Me.panButtons = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.panZielModul = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        CType(Me.PanelKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelKarte.SuspendLayout()
        CType(Me.panButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panButtons.SuspendLayout()
        CType(Me.panZielModul, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panZielModul.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelKarte
        '
        Me.PanelKarte.AutoSize = True
        Me.PanelKarte.Controls.Add(Me.cmdShowInMap)
        Me.PanelKarte.Controls.Add(Me.panButtons)
        Me.PanelKarte.Controls.Add(Me.panZielModul)
        Me.PanelKarte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelKarte.Location = New System.Drawing.Point(0, 0)
        Me.PanelKarte.Name = "PanelKarte"
        Me.PanelKarte.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelKarte.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelKarte.Size = New System.Drawing.Size(188, 233)
        Me.PanelKarte.TabIndex = 0
        '
        'cboColorGis
        '
        Me.cboColorGis.Location = New System.Drawing.Point(0, 0)
        Me.cboColorGis.Name = "cboColorGis"
        Me.cboColorGis.SelectedRect = New System.Drawing.Rectangle(0, 0, 50, 50)
        Me.cboColorGis.Size = New System.Drawing.Size(45, 22)
        Me.cboColorGis.Splitter = False
        Me.cboColorGis.Strings.MoreColors = "&Mehr Farben..."
        Me.cboColorGis.Strings.RecentColors = "Zuletzt gewählte Farben"
        Me.cboColorGis.Strings.StandardColors = "Standard-Farben"
        Me.cboColorGis.Strings.ThemeColors = "Themen-Farben"
        Me.cboColorGis.TabIndex = 5
        Me.cboColorGis.TabStop = False
        Me.cboColorGis.Values.Image = Nothing
        Me.cboColorGis.Values.Text = ""
        Me.cboColorGis.VisibleNoColor = False
        '
        'cmdShowInMap
        '
        Me.cmdShowInMap.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdShowInMap.Location = New System.Drawing.Point(5, 90)
        Me.cmdShowInMap.Name = "cmdShowInMap"
        Me.cmdShowInMap.Size = New System.Drawing.Size(178, 25)
        Me.cmdShowInMap.Splitter = False
        Me.cmdShowInMap.TabIndex = 4
        Me.cmdShowInMap.TabStop = False
        Me.cmdShowInMap.Values.Text = "Beobachtungen in Karte anzeigen"
        '
        'cboLayerName
        '
        Me.cboLayerName.AllowedChars = ""
        Me.cboLayerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLayerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLayerName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLayerName.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLayerName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboLayerName.ButtonTabStop = False
        Me.cboLayerName.ButtonToolTip = ""
        Me.cboLayerName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLayerName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboLayerName.ContextMenuInt = Nothing
        Me.cboLayerName.DisplayMember = ""
        Me.cboLayerName.DisplayText = ""
        Me.cboLayerName.DropDownWidth = 80
        Me.cboLayerName.EingabeToolTip = ""
        Me.cboLayerName.Einheit = "Label1"
        Me.cboLayerName.EinheitWidth = 30
        Me.cboLayerName.ForeColor = System.Drawing.Color.Coral
        Me.cboLayerName.IsButtonEnabled = False
        Me.cboLayerName.IsButtonVisible = False
        Me.cboLayerName.IsCheckForDistinctValues = True
        Me.cboLayerName.IsCheckForListItems = False
        Me.cboLayerName.IsDisableEvents = False
        Me.cboLayerName.IsEinheitVisible = False
        Me.cboLayerName.IsLabelBold = False
        Me.cboLayerName.IsLabelVisible = False
        Me.cboLayerName.IsMultiLine = False
        Me.cboLayerName.IsReadOnly = False
        Me.cboLayerName.IsShowActiveBackColor = False
        Me.cboLayerName.IsSorted = True
        Me.cboLayerName.IsUseAdjustWidthComboBox = True
        Me.cboLayerName.Label = ""
        Me.cboLayerName.LabelWidth = 100
        Me.cboLayerName.Location = New System.Drawing.Point(0, 27)
        Me.cboLayerName.MaxLength = 0
        Me.cboLayerName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLayerName.Name = "cboLayerName"
        Me.cboLayerName.OLEDBConnection = Nothing
        Me.cboLayerName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLayerName.SelectOnFocus = True
        Me.cboLayerName.SelectSQL = ""
        Me.cboLayerName.Size = New System.Drawing.Size(178, 21)
        Me.cboLayerName.TabIndex = 3
        Me.cboLayerName.TabStop = False
        Me.cboLayerName.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLayerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLayerName.TextBackColor = System.Drawing.Color.White
        Me.cboLayerName.TextColor = System.Drawing.Color.Black
        Me.cboLayerName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboLayerName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboLayerName.Value = ""
        Me.cboLayerName.ValueMember = ""
        '
        'cmdZielModul
        '
        Me.cmdZielModul.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdZielModul.Location = New System.Drawing.Point(0, 0)
        Me.cmdZielModul.Name = "cmdZielModul"
        Me.cmdZielModul.Size = New System.Drawing.Size(178, 25)
        Me.cmdZielModul.Splitter = False
        Me.cmdZielModul.TabIndex = 0
        Me.cmdZielModul.TabStop = False
        Me.cmdZielModul.Values.Text = "Zielmodul"
        '
        'cboSize
        '
        Me.cboSize.AllowedChars = ""
        Me.cboSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize.ButtonTabStop = False
        Me.cboSize.ButtonToolTip = ""
        Me.cboSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSize.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboSize.ContextMenuInt = Nothing
        Me.cboSize.DisplayMember = ""
        Me.cboSize.DisplayText = ""
        Me.cboSize.DropDownWidth = 80
        Me.cboSize.EingabeToolTip = ""
        Me.cboSize.Einheit = "Label1"
        Me.cboSize.EinheitWidth = 30
        Me.cboSize.ForeColor = System.Drawing.Color.Coral
        Me.cboSize.IsButtonEnabled = False
        Me.cboSize.IsButtonVisible = False
        Me.cboSize.IsCheckForDistinctValues = True
        Me.cboSize.IsCheckForListItems = False
        Me.cboSize.IsDisableEvents = False
        Me.cboSize.IsEinheitVisible = False
        Me.cboSize.IsLabelBold = False
        Me.cboSize.IsLabelVisible = False
        Me.cboSize.IsMultiLine = False
        Me.cboSize.IsReadOnly = False
        Me.cboSize.IsShowActiveBackColor = False
        Me.cboSize.IsSorted = True
        Me.cboSize.IsUseAdjustWidthComboBox = True
        Me.cboSize.Label = ""
        Me.cboSize.LabelWidth = 100
        Me.cboSize.Location = New System.Drawing.Point(94, 0)
        Me.cboSize.MaxLength = 0
        Me.cboSize.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize.Name = "cboSize"
        Me.cboSize.OLEDBConnection = Nothing
        Me.cboSize.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize.SelectOnFocus = True
        Me.cboSize.SelectSQL = ""
        Me.cboSize.Size = New System.Drawing.Size(84, 21)
        Me.cboSize.TabIndex = 2
        Me.cboSize.TabStop = False
        Me.cboSize.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize.TextBackColor = System.Drawing.Color.White
        Me.cboSize.TextColor = System.Drawing.Color.Black
        Me.cboSize.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize.Value = ""
        Me.cboSize.ValueMember = ""
        '
        'cboColor
        '
        Me.cboColor.AllowedChars = ""
        Me.cboColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor.ButtonTabStop = False
        Me.cboColor.ButtonToolTip = ""
        Me.cboColor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboColor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboColor.ContextMenuInt = Nothing
        Me.cboColor.DisplayMember = ""
        Me.cboColor.DisplayText = ""
        Me.cboColor.DropDownWidth = 80
        Me.cboColor.EingabeToolTip = ""
        Me.cboColor.Einheit = "Label1"
        Me.cboColor.EinheitWidth = 30
        Me.cboColor.ForeColor = System.Drawing.Color.Coral
        Me.cboColor.IsButtonEnabled = False
        Me.cboColor.IsButtonVisible = False
        Me.cboColor.IsCheckForDistinctValues = True
        Me.cboColor.IsCheckForListItems = False
        Me.cboColor.IsDisableEvents = False
        Me.cboColor.IsEinheitVisible = False
        Me.cboColor.IsLabelBold = False
        Me.cboColor.IsLabelVisible = False
        Me.cboColor.IsMultiLine = False
        Me.cboColor.IsReadOnly = False
        Me.cboColor.IsShowActiveBackColor = False
        Me.cboColor.IsSorted = True
        Me.cboColor.IsUseAdjustWidthComboBox = True
        Me.cboColor.Label = ""
        Me.cboColor.LabelWidth = 100
        Me.cboColor.Location = New System.Drawing.Point(0, 0)
        Me.cboColor.MaxLength = 0
        Me.cboColor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.OLEDBConnection = Nothing
        Me.cboColor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor.SelectOnFocus = True
        Me.cboColor.SelectSQL = ""
        Me.cboColor.Size = New System.Drawing.Size(91, 21)
        Me.cboColor.TabIndex = 1
        Me.cboColor.TabStop = False
        Me.cboColor.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor.TextBackColor = System.Drawing.Color.White
        Me.cboColor.TextColor = System.Drawing.Color.Black
        Me.cboColor.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor.Value = ""
        Me.cboColor.ValueMember = ""
        '
        'panButtons
        '
        Me.panButtons.Controls.Add(Me.cboColorGis)
        Me.panButtons.Controls.Add(Me.cboColor)
        Me.panButtons.Controls.Add(Me.cboSize)
        Me.panButtons.Controls.Add(Me.cboLayerName)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.panButtons.Location = New System.Drawing.Point(5, 36)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panButtons.Size = New System.Drawing.Size(178, 54)
        Me.panButtons.TabIndex = 6
        '
        'panZielModul
        '
        Me.panZielModul.Controls.Add(Me.cmdZielModul)
        Me.panZielModul.Dock = System.Windows.Forms.DockStyle.Top
        Me.panZielModul.Location = New System.Drawing.Point(5, 5)
        Me.panZielModul.Name = "panZielModul"
        Me.panZielModul.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panZielModul.Size = New System.Drawing.Size(178, 31)
        Me.panZielModul.TabIndex = 7
        '
        'ShortcutBarButtons
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelKarte)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ShortcutBarButtons"
        Me.Size = New System.Drawing.Size(188, 233)
        CType(Me.PanelKarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelKarte.ResumeLayout(False)
        CType(Me.panButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panButtons.ResumeLayout(False)
        CType(Me.panZielModul, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panZielModul.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelKarte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdShowInMap As ComponentFactory.Krypton.Toolkit.KryptonDropButton
    Friend WithEvents cboLayerName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdZielModul As ComponentFactory.Krypton.Toolkit.KryptonDropButton
    Friend WithEvents cboSize As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboColor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboColorGis As ComponentFactory.Krypton.Toolkit.KryptonColorButton
    Friend WithEvents panButtons As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panZielModul As ComponentFactory.Krypton.Toolkit.KryptonPanel

End Class
