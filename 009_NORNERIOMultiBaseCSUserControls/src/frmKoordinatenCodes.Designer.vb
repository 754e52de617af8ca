<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKoordinatenCodes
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
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdPasteClipboard = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtKoordinaten = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWert = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboSystem = New NORNERIO.Standard.Controls.Eingabe()
        Me.cmdPasteLocation = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdPasteClipboard, Me.cmdPasteLocation})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(454, 31)
        Me.Header.TabIndex = 14
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Koordinate übernehmen"
        Me.Header.Values.Image = Nothing
        '
        'cmdPasteClipboard
        '
        Me.cmdPasteClipboard.ToolTipTitle = "Wert aus Zwischenablage einfügen"
        Me.cmdPasteClipboard.UniqueName = "33446d7fedfb49be92f86b47a3c0652c"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 131)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(454, 38)
        Me.FormFooter.TabIndex = 15
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.txtKoordinaten)
        Me.panMain.Controls.Add(Me.txtWert)
        Me.panMain.Controls.Add(Me.cboSystem)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 31)
        Me.panMain.Name = "panMain"
        Me.panMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panMain.Size = New System.Drawing.Size(454, 100)
        Me.panMain.TabIndex = 16
        '
        'txtKoordinaten
        '
        Me.txtKoordinaten.AllowedChars = ""
        Me.txtKoordinaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKoordinaten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKoordinaten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKoordinaten.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKoordinaten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKoordinaten.ButtonTabStop = False
        Me.txtKoordinaten.ButtonToolTip = ""
        Me.txtKoordinaten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKoordinaten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKoordinaten.ContextMenuInt = Nothing
        Me.txtKoordinaten.DisplayMember = ""
        Me.txtKoordinaten.DisplayText = ""
        Me.txtKoordinaten.DropDownWidth = 80
        Me.txtKoordinaten.EingabeToolTip = ""
        Me.txtKoordinaten.Einheit = "Label1"
        Me.txtKoordinaten.EinheitWidth = 30
        Me.txtKoordinaten.ForeColor = System.Drawing.Color.Coral
        Me.txtKoordinaten.IsButtonEnabled = True
        Me.txtKoordinaten.IsButtonVisible = False
        Me.txtKoordinaten.IsCheckForDistinctValues = True
        Me.txtKoordinaten.IsCheckForListItems = False
        Me.txtKoordinaten.IsDisableEvents = False
        Me.txtKoordinaten.IsEinheitVisible = False
        Me.txtKoordinaten.IsLabelBold = False
        Me.txtKoordinaten.IsLabelVisible = True
        Me.txtKoordinaten.IsMultiLine = False
        Me.txtKoordinaten.IsReadOnly = True
        Me.txtKoordinaten.IsShowActiveBackColor = False
        Me.txtKoordinaten.IsShowReadOnlyBackColor = True
        Me.txtKoordinaten.IsSorted = True
        Me.txtKoordinaten.IsUseAdjustWidthComboBox = True
        Me.txtKoordinaten.Label = "Koordinate"
        Me.txtKoordinaten.LabelWidth = 100
        Me.txtKoordinaten.Location = New System.Drawing.Point(12, 67)
        Me.txtKoordinaten.MaxLength = 0
        Me.txtKoordinaten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKoordinaten.Name = "txtKoordinaten"
        Me.txtKoordinaten.OLEDBConnection = Nothing
        Me.txtKoordinaten.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKoordinaten.SelectOnFocus = True
        Me.txtKoordinaten.SelectSQL = ""
        Me.txtKoordinaten.Size = New System.Drawing.Size(430, 21)
        Me.txtKoordinaten.TabIndex = 7
        Me.txtKoordinaten.TagExt = Nothing
        Me.txtKoordinaten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKoordinaten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKoordinaten.TextBackColor = System.Drawing.Color.White
        Me.txtKoordinaten.TextColor = System.Drawing.Color.Black
        Me.txtKoordinaten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKoordinaten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKoordinaten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKoordinaten.Value = ""
        Me.txtKoordinaten.ValueMember = ""
        '
        'txtWert
        '
        Me.txtWert.AllowedChars = ""
        Me.txtWert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWert.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWert.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWert.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWert.ButtonTabStop = False
        Me.txtWert.ButtonToolTip = ""
        Me.txtWert.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWert.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWert.ContextMenuInt = Nothing
        Me.txtWert.DisplayMember = ""
        Me.txtWert.DisplayText = ""
        Me.txtWert.DropDownWidth = 80
        Me.txtWert.EingabeToolTip = ""
        Me.txtWert.Einheit = "Label1"
        Me.txtWert.EinheitWidth = 30
        Me.txtWert.ForeColor = System.Drawing.Color.Coral
        Me.txtWert.IsButtonEnabled = True
        Me.txtWert.IsButtonVisible = False
        Me.txtWert.IsCheckForDistinctValues = True
        Me.txtWert.IsCheckForListItems = False
        Me.txtWert.IsDisableEvents = False
        Me.txtWert.IsEinheitVisible = False
        Me.txtWert.IsLabelBold = False
        Me.txtWert.IsLabelVisible = True
        Me.txtWert.IsMultiLine = False
        Me.txtWert.IsReadOnly = False
        Me.txtWert.IsShowActiveBackColor = False
        Me.txtWert.IsShowReadOnlyBackColor = True
        Me.txtWert.IsSorted = True
        Me.txtWert.IsUseAdjustWidthComboBox = True
        Me.txtWert.Label = "Wert"
        Me.txtWert.LabelWidth = 100
        Me.txtWert.Location = New System.Drawing.Point(12, 40)
        Me.txtWert.MaxLength = 0
        Me.txtWert.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWert.Name = "txtWert"
        Me.txtWert.OLEDBConnection = Nothing
        Me.txtWert.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWert.SelectOnFocus = True
        Me.txtWert.SelectSQL = ""
        Me.txtWert.Size = New System.Drawing.Size(430, 21)
        Me.txtWert.TabIndex = 6
        Me.txtWert.TagExt = Nothing
        Me.txtWert.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWert.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWert.TextBackColor = System.Drawing.Color.White
        Me.txtWert.TextColor = System.Drawing.Color.Black
        Me.txtWert.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWert.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWert.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWert.Value = ""
        Me.txtWert.ValueMember = ""
        '
        'cboSystem
        '
        Me.cboSystem.AllowedChars = ""
        Me.cboSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSystem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSystem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSystem.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSystem.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSystem.ButtonTabStop = False
        Me.cboSystem.ButtonToolTip = ""
        Me.cboSystem.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSystem.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboSystem.ContextMenuInt = Nothing
        Me.cboSystem.DisplayMember = ""
        Me.cboSystem.DisplayText = ""
        Me.cboSystem.DropDownWidth = 80
        Me.cboSystem.EingabeToolTip = ""
        Me.cboSystem.Einheit = "Label1"
        Me.cboSystem.EinheitWidth = 30
        Me.cboSystem.ForeColor = System.Drawing.Color.Coral
        Me.cboSystem.IsButtonEnabled = True
        Me.cboSystem.IsButtonVisible = False
        Me.cboSystem.IsCheckForDistinctValues = True
        Me.cboSystem.IsCheckForListItems = False
        Me.cboSystem.IsDisableEvents = False
        Me.cboSystem.IsEinheitVisible = False
        Me.cboSystem.IsLabelBold = False
        Me.cboSystem.IsLabelVisible = True
        Me.cboSystem.IsMultiLine = False
        Me.cboSystem.IsReadOnly = False
        Me.cboSystem.IsShowActiveBackColor = False
        Me.cboSystem.IsShowReadOnlyBackColor = True
        Me.cboSystem.IsSorted = True
        Me.cboSystem.IsUseAdjustWidthComboBox = True
        Me.cboSystem.Label = "System"
        Me.cboSystem.LabelWidth = 100
        Me.cboSystem.Location = New System.Drawing.Point(12, 13)
        Me.cboSystem.MaxLength = 0
        Me.cboSystem.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.OLEDBConnection = Nothing
        Me.cboSystem.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSystem.SelectOnFocus = True
        Me.cboSystem.SelectSQL = ""
        Me.cboSystem.Size = New System.Drawing.Size(430, 21)
        Me.cboSystem.TabIndex = 5
        Me.cboSystem.TagExt = Nothing
        Me.cboSystem.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSystem.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSystem.TextBackColor = System.Drawing.Color.White
        Me.cboSystem.TextColor = System.Drawing.Color.Black
        Me.cboSystem.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboSystem.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboSystem.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboSystem.Value = ""
        Me.cboSystem.ValueMember = ""
        '
        'cmdPasteLocation
        '
        Me.cmdPasteLocation.ToolTipTitle = "Aktuellen Standort übernehmen"
        Me.cmdPasteLocation.UniqueName = "e4cba07f4a1a43ed81cb9f8b721a7795"
        '
        'frmKoordinatenCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 169)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKoordinatenCodes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents panMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdPasteClipboard As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtWert As Standard.Controls.Eingabe
    Friend WithEvents cboSystem As Standard.Controls.Eingabe
    Friend WithEvents txtKoordinaten As Standard.Controls.Eingabe
    Friend WithEvents cmdPasteLocation As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
