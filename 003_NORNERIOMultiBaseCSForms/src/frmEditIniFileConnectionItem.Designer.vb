<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditIniFileConnectionItem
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtConnectionString = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCaption = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 95)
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
        Me.FormFooter.Size = New System.Drawing.Size(637, 38)
        Me.FormFooter.TabIndex = 2
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel1.Controls.Add(Me.txtConnectionString)
        Me.KryptonPanel1.Controls.Add(Me.txtCaption)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(637, 133)
        Me.KryptonPanel1.TabIndex = 4
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(637, 31)
        Me.KryptonHeader.TabIndex = 4
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Datenbankverbindung bearbeiten"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtConnectionString
        '
        Me.txtConnectionString.AllowedChars = ""
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtConnectionString.BackGroundColor = System.Drawing.Color.Empty
        Me.txtConnectionString.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtConnectionString.ButtonImageUser = Nothing
        Me.txtConnectionString.ButtonTabStop = False
        Me.txtConnectionString.ButtonToolTip = ""
        Me.txtConnectionString.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtConnectionString.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtConnectionString.ContextMenuInt = Nothing
        Me.txtConnectionString.DisplayMember = ""
        Me.txtConnectionString.DisplayText = ""
        Me.txtConnectionString.DropDownWidth = 80
        Me.txtConnectionString.EingabeToolTip = ""
        Me.txtConnectionString.Einheit = ""
        Me.txtConnectionString.EinheitWidth = 30
        Me.txtConnectionString.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtConnectionString.FileDialog_FilterIndex = 1
        Me.txtConnectionString.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtConnectionString.FileDialog_ShowNewFolderButton = True
        Me.txtConnectionString.ForeColor = System.Drawing.Color.Coral
        Me.txtConnectionString.IsButtonEnabled = True
        Me.txtConnectionString.IsButtonVisible = True
        Me.txtConnectionString.IsCheckForDistinctValues = True
        Me.txtConnectionString.IsCheckForListItems = False
        Me.txtConnectionString.IsDisableEvents = False
        Me.txtConnectionString.IsEinheitVisible = False
        Me.txtConnectionString.IsLabelBold = False
        Me.txtConnectionString.IsLabelVisible = True
        Me.txtConnectionString.IsMultiLine = False
        Me.txtConnectionString.IsReadOnly = False
        Me.txtConnectionString.IsShowActiveBackColor = False
        Me.txtConnectionString.IsShowReadOnlyBackColor = True
        Me.txtConnectionString.IsSorted = False
        Me.txtConnectionString.IsUseAdjustWidthComboBox = False
        Me.txtConnectionString.Label = "Connection-String"
        Me.txtConnectionString.LabelWidth = 120
        Me.txtConnectionString.Location = New System.Drawing.Point(9, 64)
        Me.txtConnectionString.MaxLength = 0
        Me.txtConnectionString.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.OLEDBConnection = Nothing
        Me.txtConnectionString.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtConnectionString.SelectOnFocus = True
        Me.txtConnectionString.SelectSQL = ""
        Me.txtConnectionString.Size = New System.Drawing.Size(619, 21)
        Me.txtConnectionString.TabIndex = 3
        Me.txtConnectionString.TagExt = Nothing
        Me.txtConnectionString.TextActiveBackColor = System.Drawing.Color.White
        Me.txtConnectionString.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtConnectionString.TextBackColor = System.Drawing.Color.White
        Me.txtConnectionString.TextBorderColor = Nothing
        Me.txtConnectionString.TextColor = System.Drawing.Color.Black
        Me.txtConnectionString.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtConnectionString.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtConnectionString.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtConnectionString.Value = ""
        Me.txtConnectionString.ValueMember = ""
        '
        'txtCaption
        '
        Me.txtCaption.AllowedChars = ""
        Me.txtCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCaption.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCaption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCaption.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCaption.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtCaption.ButtonImageUser = Nothing
        Me.txtCaption.ButtonTabStop = False
        Me.txtCaption.ButtonToolTip = ""
        Me.txtCaption.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCaption.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtCaption.ContextMenuInt = Nothing
        Me.txtCaption.DisplayMember = ""
        Me.txtCaption.DisplayText = ""
        Me.txtCaption.DropDownWidth = 80
        Me.txtCaption.EingabeToolTip = ""
        Me.txtCaption.Einheit = "Label1"
        Me.txtCaption.EinheitWidth = 30
        Me.txtCaption.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtCaption.FileDialog_FilterIndex = 1
        Me.txtCaption.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtCaption.FileDialog_ShowNewFolderButton = True
        Me.txtCaption.ForeColor = System.Drawing.Color.Coral
        Me.txtCaption.IsButtonEnabled = True
        Me.txtCaption.IsButtonVisible = False
        Me.txtCaption.IsCheckForDistinctValues = True
        Me.txtCaption.IsCheckForListItems = False
        Me.txtCaption.IsDisableEvents = False
        Me.txtCaption.IsEinheitVisible = False
        Me.txtCaption.IsLabelBold = False
        Me.txtCaption.IsLabelVisible = True
        Me.txtCaption.IsMultiLine = False
        Me.txtCaption.IsReadOnly = False
        Me.txtCaption.IsShowActiveBackColor = False
        Me.txtCaption.IsShowReadOnlyBackColor = True
        Me.txtCaption.IsSorted = True
        Me.txtCaption.IsUseAdjustWidthComboBox = True
        Me.txtCaption.Label = "Bezeichnung"
        Me.txtCaption.LabelWidth = 120
        Me.txtCaption.Location = New System.Drawing.Point(9, 37)
        Me.txtCaption.MaxLength = 0
        Me.txtCaption.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.OLEDBConnection = Nothing
        Me.txtCaption.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCaption.SelectOnFocus = True
        Me.txtCaption.SelectSQL = ""
        Me.txtCaption.Size = New System.Drawing.Size(619, 21)
        Me.txtCaption.TabIndex = 2
        Me.txtCaption.TagExt = Nothing
        Me.txtCaption.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCaption.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCaption.TextBackColor = System.Drawing.Color.White
        Me.txtCaption.TextBorderColor = Nothing
        Me.txtCaption.TextColor = System.Drawing.Color.Black
        Me.txtCaption.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCaption.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtCaption.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCaption.Value = ""
        Me.txtCaption.ValueMember = ""
        '
        'frmEditIniFileConnectionItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 133)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditIniFileConnectionItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtConnectionString As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtCaption As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
