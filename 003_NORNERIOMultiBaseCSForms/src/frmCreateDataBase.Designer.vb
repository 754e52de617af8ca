<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateDataBase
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtProjektName = New NORNERIO.Standard.Controls.Eingabe
        Me.txtDataBaseName = New NORNERIO.Standard.Controls.Eingabe
        Me.txtDataBasePath = New NORNERIO.Standard.Controls.Eingabe
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.ButtonSpecAny = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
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
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 124)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Datenbank anlegen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(584, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(584, 31)
        Me.KryptonHeader.TabIndex = 0
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Neue MultiBaseCS Datenbank anlegen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtProjektName
        '
        Me.txtProjektName.AllowedChars = ""
        Me.txtProjektName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProjektName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProjektName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProjektName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProjektName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtProjektName.ButtonTabStop = False
        Me.txtProjektName.ButtonToolTip = ""
        Me.txtProjektName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtProjektName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtProjektName.ContextMenuInt = Nothing
        Me.txtProjektName.DisplayMember = ""
        Me.txtProjektName.DisplayText = ""
        Me.txtProjektName.DropDownWidth = 80
        Me.txtProjektName.EingabeToolTip = ""
        Me.txtProjektName.Einheit = "Label1"
        Me.txtProjektName.EinheitWidth = 30
        Me.txtProjektName.ForeColor = System.Drawing.Color.Coral
        Me.txtProjektName.IsButtonEnabled = True
        Me.txtProjektName.IsButtonVisible = False
        Me.txtProjektName.IsCheckForDistinctValues = True
        Me.txtProjektName.IsCheckForListItems = False
        Me.txtProjektName.IsDisableEvents = False
        Me.txtProjektName.IsEinheitVisible = False
        Me.txtProjektName.IsLabelBold = False
        Me.txtProjektName.IsLabelVisible = True
        Me.txtProjektName.IsMultiLine = False
        Me.txtProjektName.IsReadOnly = False
        Me.txtProjektName.IsShowActiveBackColor = False
        Me.txtProjektName.IsShowReadOnlyBackColor = True
        Me.txtProjektName.IsSorted = True
        Me.txtProjektName.IsUseAdjustWidthComboBox = True
        Me.txtProjektName.Label = "Projektname"
        Me.txtProjektName.LabelWidth = 120
        Me.txtProjektName.Location = New System.Drawing.Point(12, 37)
        Me.txtProjektName.MaxLength = 32767
        Me.txtProjektName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProjektName.Name = "txtProjektName"
        Me.txtProjektName.OLEDBConnection = Nothing
        Me.txtProjektName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProjektName.SelectOnFocus = True
        Me.txtProjektName.SelectSQL = ""
        Me.txtProjektName.Size = New System.Drawing.Size(560, 21)
        Me.txtProjektName.TabIndex = 1
        Me.txtProjektName.TagExt = Nothing
        Me.txtProjektName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProjektName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProjektName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtProjektName.TextColor = System.Drawing.Color.Black
        Me.txtProjektName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtProjektName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtProjektName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtProjektName.Value = ""
        Me.txtProjektName.ValueMember = ""
        '
        'txtDataBaseName
        '
        Me.txtDataBaseName.AllowedChars = ""
        Me.txtDataBaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataBaseName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDataBaseName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDataBaseName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDataBaseName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDataBaseName.ButtonTabStop = False
        Me.txtDataBaseName.ButtonToolTip = ""
        Me.txtDataBaseName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDataBaseName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDataBaseName.ContextMenuInt = Nothing
        Me.txtDataBaseName.DisplayMember = ""
        Me.txtDataBaseName.DisplayText = ""
        Me.txtDataBaseName.DropDownWidth = 80
        Me.txtDataBaseName.EingabeToolTip = ""
        Me.txtDataBaseName.Einheit = "Label1"
        Me.txtDataBaseName.EinheitWidth = 30
        Me.txtDataBaseName.ForeColor = System.Drawing.Color.Coral
        Me.txtDataBaseName.IsButtonEnabled = True
        Me.txtDataBaseName.IsButtonVisible = False
        Me.txtDataBaseName.IsCheckForDistinctValues = True
        Me.txtDataBaseName.IsCheckForListItems = False
        Me.txtDataBaseName.IsDisableEvents = False
        Me.txtDataBaseName.IsEinheitVisible = False
        Me.txtDataBaseName.IsLabelBold = False
        Me.txtDataBaseName.IsLabelVisible = True
        Me.txtDataBaseName.IsMultiLine = False
        Me.txtDataBaseName.IsReadOnly = True
        Me.txtDataBaseName.IsShowActiveBackColor = False
        Me.txtDataBaseName.IsShowReadOnlyBackColor = True
        Me.txtDataBaseName.IsSorted = True
        Me.txtDataBaseName.IsUseAdjustWidthComboBox = True
        Me.txtDataBaseName.Label = "Datenbankname"
        Me.txtDataBaseName.LabelWidth = 120
        Me.txtDataBaseName.Location = New System.Drawing.Point(12, 64)
        Me.txtDataBaseName.MaxLength = 32767
        Me.txtDataBaseName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDataBaseName.Name = "txtDataBaseName"
        Me.txtDataBaseName.OLEDBConnection = Nothing
        Me.txtDataBaseName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDataBaseName.SelectOnFocus = True
        Me.txtDataBaseName.SelectSQL = ""
        Me.txtDataBaseName.Size = New System.Drawing.Size(560, 21)
        Me.txtDataBaseName.TabIndex = 2
        Me.txtDataBaseName.TagExt = Nothing
        Me.txtDataBaseName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDataBaseName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDataBaseName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDataBaseName.TextColor = System.Drawing.Color.Black
        Me.txtDataBaseName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDataBaseName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDataBaseName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDataBaseName.Value = ""
        Me.txtDataBaseName.ValueMember = ""
        '
        'txtDataBasePath
        '
        Me.txtDataBasePath.AllowedChars = ""
        Me.txtDataBasePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataBasePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDataBasePath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDataBasePath.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDataBasePath.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDataBasePath.ButtonTabStop = False
        Me.txtDataBasePath.ButtonToolTip = ""
        Me.txtDataBasePath.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDataBasePath.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDataBasePath.ContextMenuInt = Nothing
        Me.txtDataBasePath.DisplayMember = ""
        Me.txtDataBasePath.DisplayText = ""
        Me.txtDataBasePath.DropDownWidth = 80
        Me.txtDataBasePath.EingabeToolTip = ""
        Me.txtDataBasePath.Einheit = "Label1"
        Me.txtDataBasePath.EinheitWidth = 30
        Me.txtDataBasePath.ForeColor = System.Drawing.Color.Coral
        Me.txtDataBasePath.IsButtonEnabled = True
        Me.txtDataBasePath.IsButtonVisible = False
        Me.txtDataBasePath.IsCheckForDistinctValues = True
        Me.txtDataBasePath.IsCheckForListItems = False
        Me.txtDataBasePath.IsDisableEvents = False
        Me.txtDataBasePath.IsEinheitVisible = False
        Me.txtDataBasePath.IsLabelBold = False
        Me.txtDataBasePath.IsLabelVisible = True
        Me.txtDataBasePath.IsMultiLine = False
        Me.txtDataBasePath.IsReadOnly = True
        Me.txtDataBasePath.IsShowActiveBackColor = False
        Me.txtDataBasePath.IsShowReadOnlyBackColor = True
        Me.txtDataBasePath.IsSorted = True
        Me.txtDataBasePath.IsUseAdjustWidthComboBox = True
        Me.txtDataBasePath.Label = "Datenbankdatei"
        Me.txtDataBasePath.LabelWidth = 120
        Me.txtDataBasePath.Location = New System.Drawing.Point(12, 91)
        Me.txtDataBasePath.MaxLength = 32767
        Me.txtDataBasePath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDataBasePath.Name = "txtDataBasePath"
        Me.txtDataBasePath.OLEDBConnection = Nothing
        Me.txtDataBasePath.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDataBasePath.SelectOnFocus = True
        Me.txtDataBasePath.SelectSQL = ""
        Me.txtDataBasePath.Size = New System.Drawing.Size(560, 21)
        Me.txtDataBasePath.TabIndex = 3
        Me.txtDataBasePath.TagExt = Nothing
        Me.txtDataBasePath.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDataBasePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDataBasePath.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDataBasePath.TextColor = System.Drawing.Color.Black
        Me.txtDataBasePath.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDataBasePath.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDataBasePath.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDataBasePath.Value = ""
        Me.txtDataBasePath.ValueMember = ""
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtDataBasePath)
        Me.PanelMain.Controls.Add(Me.txtDataBaseName)
        Me.PanelMain.Controls.Add(Me.txtProjektName)
        Me.PanelMain.Controls.Add(Me.KryptonHeader)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(584, 162)
        Me.PanelMain.TabIndex = 27
        '
        'ButtonSpecAny
        '
        Me.ButtonSpecAny.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'frmCreateDataBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 162)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.PanelMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateDataBase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtProjektName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDataBaseName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDataBasePath As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
