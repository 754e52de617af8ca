<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetExtent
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtyMaxWGS84 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtxMaxWGS84 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtyMinWGS84 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtxMinWGS84 = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderMap = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtyMaxWGS84)
        Me.KryptonPanel1.Controls.Add(Me.txtxMaxWGS84)
        Me.KryptonPanel1.Controls.Add(Me.txtyMinWGS84)
        Me.KryptonPanel1.Controls.Add(Me.txtxMinWGS84)
        Me.KryptonPanel1.Controls.Add(Me.HeaderMap)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(438, 146)
        Me.KryptonPanel1.TabIndex = 3
        '
        'txtyMaxWGS84
        '
        Me.txtyMaxWGS84.AllowedChars = "0123456789.,-"
        Me.txtyMaxWGS84.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtyMaxWGS84.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtyMaxWGS84.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtyMaxWGS84.BackGroundColor = System.Drawing.Color.Empty
        Me.txtyMaxWGS84.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtyMaxWGS84.ButtonImageUser = Nothing
        Me.txtyMaxWGS84.ButtonTabStop = False
        Me.txtyMaxWGS84.ButtonToolTip = ""
        Me.txtyMaxWGS84.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtyMaxWGS84.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtyMaxWGS84.ContextMenuInt = Nothing
        Me.txtyMaxWGS84.DisplayMember = ""
        Me.txtyMaxWGS84.DisplayText = ""
        Me.txtyMaxWGS84.DropDownWidth = 80
        Me.txtyMaxWGS84.EingabeToolTip = ""
        Me.txtyMaxWGS84.Einheit = "Label1"
        Me.txtyMaxWGS84.EinheitWidth = 30
        Me.txtyMaxWGS84.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtyMaxWGS84.FileDialog_FilterIndex = 1
        Me.txtyMaxWGS84.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtyMaxWGS84.FileDialog_ShowNewFolderButton = True
        Me.txtyMaxWGS84.ForeColor = System.Drawing.Color.Coral
        Me.txtyMaxWGS84.IsButtonEnabled = True
        Me.txtyMaxWGS84.IsButtonVisible = False
        Me.txtyMaxWGS84.IsCheckForDistinctValues = True
        Me.txtyMaxWGS84.IsCheckForListItems = False
        Me.txtyMaxWGS84.IsDisableEvents = False
        Me.txtyMaxWGS84.IsEinheitVisible = False
        Me.txtyMaxWGS84.IsLabelBold = False
        Me.txtyMaxWGS84.IsLabelVisible = True
        Me.txtyMaxWGS84.IsMultiLine = False
        Me.txtyMaxWGS84.IsReadOnly = False
        Me.txtyMaxWGS84.IsShowActiveBackColor = False
        Me.txtyMaxWGS84.IsShowReadOnlyBackColor = True
        Me.txtyMaxWGS84.IsSorted = True
        Me.txtyMaxWGS84.IsUseAdjustWidthComboBox = True
        Me.txtyMaxWGS84.Label = "yMax (WGS84)"
        Me.txtyMaxWGS84.LabelWidth = 120
        Me.txtyMaxWGS84.Location = New System.Drawing.Point(12, 118)
        Me.txtyMaxWGS84.MaxLength = 11
        Me.txtyMaxWGS84.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtyMaxWGS84.Name = "txtyMaxWGS84"
        Me.txtyMaxWGS84.OLEDBConnection = Nothing
        Me.txtyMaxWGS84.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtyMaxWGS84.SelectOnFocus = True
        Me.txtyMaxWGS84.SelectSQL = ""
        Me.txtyMaxWGS84.Size = New System.Drawing.Size(414, 21)
        Me.txtyMaxWGS84.TabIndex = 3
        Me.txtyMaxWGS84.TagExt = Nothing
        Me.txtyMaxWGS84.TextActiveBackColor = System.Drawing.Color.White
        Me.txtyMaxWGS84.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtyMaxWGS84.TextBackColor = System.Drawing.Color.White
        Me.txtyMaxWGS84.TextBorderColor = Nothing
        Me.txtyMaxWGS84.TextColor = System.Drawing.Color.Black
        Me.txtyMaxWGS84.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtyMaxWGS84.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtyMaxWGS84.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtyMaxWGS84.Value = ""
        Me.txtyMaxWGS84.ValueMember = ""
        '
        'txtxMaxWGS84
        '
        Me.txtxMaxWGS84.AllowedChars = "0123456789.,-"
        Me.txtxMaxWGS84.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtxMaxWGS84.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtxMaxWGS84.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtxMaxWGS84.BackGroundColor = System.Drawing.Color.Empty
        Me.txtxMaxWGS84.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtxMaxWGS84.ButtonImageUser = Nothing
        Me.txtxMaxWGS84.ButtonTabStop = False
        Me.txtxMaxWGS84.ButtonToolTip = ""
        Me.txtxMaxWGS84.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtxMaxWGS84.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtxMaxWGS84.ContextMenuInt = Nothing
        Me.txtxMaxWGS84.DisplayMember = ""
        Me.txtxMaxWGS84.DisplayText = ""
        Me.txtxMaxWGS84.DropDownWidth = 80
        Me.txtxMaxWGS84.EingabeToolTip = ""
        Me.txtxMaxWGS84.Einheit = "Label1"
        Me.txtxMaxWGS84.EinheitWidth = 30
        Me.txtxMaxWGS84.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtxMaxWGS84.FileDialog_FilterIndex = 1
        Me.txtxMaxWGS84.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtxMaxWGS84.FileDialog_ShowNewFolderButton = True
        Me.txtxMaxWGS84.ForeColor = System.Drawing.Color.Coral
        Me.txtxMaxWGS84.IsButtonEnabled = True
        Me.txtxMaxWGS84.IsButtonVisible = False
        Me.txtxMaxWGS84.IsCheckForDistinctValues = True
        Me.txtxMaxWGS84.IsCheckForListItems = False
        Me.txtxMaxWGS84.IsDisableEvents = False
        Me.txtxMaxWGS84.IsEinheitVisible = False
        Me.txtxMaxWGS84.IsLabelBold = False
        Me.txtxMaxWGS84.IsLabelVisible = True
        Me.txtxMaxWGS84.IsMultiLine = False
        Me.txtxMaxWGS84.IsReadOnly = False
        Me.txtxMaxWGS84.IsShowActiveBackColor = False
        Me.txtxMaxWGS84.IsShowReadOnlyBackColor = True
        Me.txtxMaxWGS84.IsSorted = True
        Me.txtxMaxWGS84.IsUseAdjustWidthComboBox = True
        Me.txtxMaxWGS84.Label = "xMax (WGS84)"
        Me.txtxMaxWGS84.LabelWidth = 120
        Me.txtxMaxWGS84.Location = New System.Drawing.Point(12, 64)
        Me.txtxMaxWGS84.MaxLength = 11
        Me.txtxMaxWGS84.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtxMaxWGS84.Name = "txtxMaxWGS84"
        Me.txtxMaxWGS84.OLEDBConnection = Nothing
        Me.txtxMaxWGS84.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtxMaxWGS84.SelectOnFocus = True
        Me.txtxMaxWGS84.SelectSQL = ""
        Me.txtxMaxWGS84.Size = New System.Drawing.Size(414, 21)
        Me.txtxMaxWGS84.TabIndex = 1
        Me.txtxMaxWGS84.TagExt = Nothing
        Me.txtxMaxWGS84.TextActiveBackColor = System.Drawing.Color.White
        Me.txtxMaxWGS84.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtxMaxWGS84.TextBackColor = System.Drawing.Color.White
        Me.txtxMaxWGS84.TextBorderColor = Nothing
        Me.txtxMaxWGS84.TextColor = System.Drawing.Color.Black
        Me.txtxMaxWGS84.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtxMaxWGS84.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtxMaxWGS84.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtxMaxWGS84.Value = ""
        Me.txtxMaxWGS84.ValueMember = ""
        '
        'txtyMinWGS84
        '
        Me.txtyMinWGS84.AllowedChars = "0123456789.,-"
        Me.txtyMinWGS84.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtyMinWGS84.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtyMinWGS84.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtyMinWGS84.BackGroundColor = System.Drawing.Color.Empty
        Me.txtyMinWGS84.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtyMinWGS84.ButtonImageUser = Nothing
        Me.txtyMinWGS84.ButtonTabStop = False
        Me.txtyMinWGS84.ButtonToolTip = ""
        Me.txtyMinWGS84.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtyMinWGS84.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtyMinWGS84.ContextMenuInt = Nothing
        Me.txtyMinWGS84.DisplayMember = ""
        Me.txtyMinWGS84.DisplayText = ""
        Me.txtyMinWGS84.DropDownWidth = 80
        Me.txtyMinWGS84.EingabeToolTip = ""
        Me.txtyMinWGS84.Einheit = "Label1"
        Me.txtyMinWGS84.EinheitWidth = 30
        Me.txtyMinWGS84.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtyMinWGS84.FileDialog_FilterIndex = 1
        Me.txtyMinWGS84.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtyMinWGS84.FileDialog_ShowNewFolderButton = True
        Me.txtyMinWGS84.ForeColor = System.Drawing.Color.Coral
        Me.txtyMinWGS84.IsButtonEnabled = True
        Me.txtyMinWGS84.IsButtonVisible = False
        Me.txtyMinWGS84.IsCheckForDistinctValues = True
        Me.txtyMinWGS84.IsCheckForListItems = False
        Me.txtyMinWGS84.IsDisableEvents = False
        Me.txtyMinWGS84.IsEinheitVisible = False
        Me.txtyMinWGS84.IsLabelBold = False
        Me.txtyMinWGS84.IsLabelVisible = True
        Me.txtyMinWGS84.IsMultiLine = False
        Me.txtyMinWGS84.IsReadOnly = False
        Me.txtyMinWGS84.IsShowActiveBackColor = False
        Me.txtyMinWGS84.IsShowReadOnlyBackColor = True
        Me.txtyMinWGS84.IsSorted = True
        Me.txtyMinWGS84.IsUseAdjustWidthComboBox = True
        Me.txtyMinWGS84.Label = "yMin (WGS84)"
        Me.txtyMinWGS84.LabelWidth = 120
        Me.txtyMinWGS84.Location = New System.Drawing.Point(12, 91)
        Me.txtyMinWGS84.MaxLength = 11
        Me.txtyMinWGS84.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtyMinWGS84.Name = "txtyMinWGS84"
        Me.txtyMinWGS84.OLEDBConnection = Nothing
        Me.txtyMinWGS84.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtyMinWGS84.SelectOnFocus = True
        Me.txtyMinWGS84.SelectSQL = ""
        Me.txtyMinWGS84.Size = New System.Drawing.Size(414, 21)
        Me.txtyMinWGS84.TabIndex = 2
        Me.txtyMinWGS84.TagExt = Nothing
        Me.txtyMinWGS84.TextActiveBackColor = System.Drawing.Color.White
        Me.txtyMinWGS84.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtyMinWGS84.TextBackColor = System.Drawing.Color.White
        Me.txtyMinWGS84.TextBorderColor = Nothing
        Me.txtyMinWGS84.TextColor = System.Drawing.Color.Black
        Me.txtyMinWGS84.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtyMinWGS84.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtyMinWGS84.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtyMinWGS84.Value = ""
        Me.txtyMinWGS84.ValueMember = ""
        '
        'txtxMinWGS84
        '
        Me.txtxMinWGS84.AllowedChars = "0123456789.,-"
        Me.txtxMinWGS84.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtxMinWGS84.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtxMinWGS84.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtxMinWGS84.BackGroundColor = System.Drawing.Color.Empty
        Me.txtxMinWGS84.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtxMinWGS84.ButtonImageUser = Nothing
        Me.txtxMinWGS84.ButtonTabStop = False
        Me.txtxMinWGS84.ButtonToolTip = ""
        Me.txtxMinWGS84.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtxMinWGS84.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtxMinWGS84.ContextMenuInt = Nothing
        Me.txtxMinWGS84.DisplayMember = ""
        Me.txtxMinWGS84.DisplayText = ""
        Me.txtxMinWGS84.DropDownWidth = 80
        Me.txtxMinWGS84.EingabeToolTip = ""
        Me.txtxMinWGS84.Einheit = "Label1"
        Me.txtxMinWGS84.EinheitWidth = 30
        Me.txtxMinWGS84.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtxMinWGS84.FileDialog_FilterIndex = 1
        Me.txtxMinWGS84.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtxMinWGS84.FileDialog_ShowNewFolderButton = True
        Me.txtxMinWGS84.ForeColor = System.Drawing.Color.Coral
        Me.txtxMinWGS84.IsButtonEnabled = True
        Me.txtxMinWGS84.IsButtonVisible = False
        Me.txtxMinWGS84.IsCheckForDistinctValues = True
        Me.txtxMinWGS84.IsCheckForListItems = False
        Me.txtxMinWGS84.IsDisableEvents = False
        Me.txtxMinWGS84.IsEinheitVisible = False
        Me.txtxMinWGS84.IsLabelBold = False
        Me.txtxMinWGS84.IsLabelVisible = True
        Me.txtxMinWGS84.IsMultiLine = False
        Me.txtxMinWGS84.IsReadOnly = False
        Me.txtxMinWGS84.IsShowActiveBackColor = False
        Me.txtxMinWGS84.IsShowReadOnlyBackColor = True
        Me.txtxMinWGS84.IsSorted = True
        Me.txtxMinWGS84.IsUseAdjustWidthComboBox = True
        Me.txtxMinWGS84.Label = "xMin (WGS84)"
        Me.txtxMinWGS84.LabelWidth = 120
        Me.txtxMinWGS84.Location = New System.Drawing.Point(12, 37)
        Me.txtxMinWGS84.MaxLength = 11
        Me.txtxMinWGS84.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtxMinWGS84.Name = "txtxMinWGS84"
        Me.txtxMinWGS84.OLEDBConnection = Nothing
        Me.txtxMinWGS84.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtxMinWGS84.SelectOnFocus = True
        Me.txtxMinWGS84.SelectSQL = ""
        Me.txtxMinWGS84.Size = New System.Drawing.Size(414, 21)
        Me.txtxMinWGS84.TabIndex = 0
        Me.txtxMinWGS84.TagExt = Nothing
        Me.txtxMinWGS84.TextActiveBackColor = System.Drawing.Color.White
        Me.txtxMinWGS84.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtxMinWGS84.TextBackColor = System.Drawing.Color.White
        Me.txtxMinWGS84.TextBorderColor = Nothing
        Me.txtxMinWGS84.TextColor = System.Drawing.Color.Black
        Me.txtxMinWGS84.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtxMinWGS84.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtxMinWGS84.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtxMinWGS84.Value = ""
        Me.txtxMinWGS84.ValueMember = ""
        '
        'HeaderMap
        '
        Me.HeaderMap.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMap.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMap.Name = "HeaderMap"
        Me.HeaderMap.Size = New System.Drawing.Size(438, 31)
        Me.HeaderMap.TabIndex = 5
        Me.HeaderMap.Values.Description = ""
        Me.HeaderMap.Values.Heading = "Räumlichen Bereich festlegen"
        Me.HeaderMap.Values.Image = Nothing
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 146)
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
        Me.FormFooter.Size = New System.Drawing.Size(438, 38)
        Me.FormFooter.TabIndex = 0
        '
        'frmGetExtent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 184)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGetExtent"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderMap As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtxMinWGS84 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtyMaxWGS84 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtxMaxWGS84 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtyMinWGS84 As NORNERIO.Standard.Controls.Eingabe
End Class
