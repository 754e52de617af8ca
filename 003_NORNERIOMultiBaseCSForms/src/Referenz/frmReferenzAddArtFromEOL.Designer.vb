Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzAddArtFromEOL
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtArtentyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKategorie = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Schließen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 357)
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
        Me.FormFooter.Size = New System.Drawing.Size(514, 38)
        Me.FormFooter.TabIndex = 0
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtArtentyp)
        Me.PanelMain.Controls.Add(Me.txtKategorie)
        Me.PanelMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.PanelMain.Controls.Add(Me.HeaderAllgemein)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelMain.Size = New System.Drawing.Size(514, 357)
        Me.PanelMain.TabIndex = 0
        '
        'txtArtentyp
        '
        Me.txtArtentyp.AllowedChars = ""
        Me.txtArtentyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtentyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtentyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtentyp.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtentyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtentyp.ButtonImageUser = Nothing
        Me.txtArtentyp.ButtonTabStop = False
        Me.txtArtentyp.ButtonToolTip = ""
        Me.txtArtentyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtentyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtentyp.ContextMenuInt = Nothing
        Me.txtArtentyp.DisplayMember = ""
        Me.txtArtentyp.DisplayText = ""
        Me.txtArtentyp.DropDownWidth = 80
        Me.txtArtentyp.EingabeToolTip = ""
        Me.txtArtentyp.Einheit = "Label1"
        Me.txtArtentyp.EinheitWidth = 30
        Me.txtArtentyp.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtentyp.FileDialog_FilterIndex = 1
        Me.txtArtentyp.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtentyp.FileDialog_ShowNewFolderButton = True
        Me.txtArtentyp.ForeColor = System.Drawing.Color.Coral
        Me.txtArtentyp.IsButtonEnabled = True
        Me.txtArtentyp.IsButtonVisible = False
        Me.txtArtentyp.IsCheckForDistinctValues = True
        Me.txtArtentyp.IsCheckForListItems = False
        Me.txtArtentyp.IsDisableEvents = False
        Me.txtArtentyp.IsEinheitVisible = False
        Me.txtArtentyp.IsLabelBold = False
        Me.txtArtentyp.IsLabelVisible = True
        Me.txtArtentyp.IsMultiLine = False
        Me.txtArtentyp.IsReadOnly = False
        Me.txtArtentyp.IsShowActiveBackColor = False
        Me.txtArtentyp.IsShowReadOnlyBackColor = True
        Me.txtArtentyp.IsSorted = True
        Me.txtArtentyp.IsUseAdjustWidthComboBox = True
        Me.txtArtentyp.Label = "Taxon-Typ"
        Me.txtArtentyp.LabelWidth = 160
        Me.txtArtentyp.Location = New System.Drawing.Point(12, 59)
        Me.txtArtentyp.MaxLength = 0
        Me.txtArtentyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtentyp.Name = "txtArtentyp"
        Me.txtArtentyp.OLEDBConnection = Nothing
        Me.txtArtentyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtentyp.SelectOnFocus = True
        Me.txtArtentyp.SelectSQL = ""
        Me.txtArtentyp.Size = New System.Drawing.Size(490, 21)
        Me.txtArtentyp.TabIndex = 1
        Me.txtArtentyp.TagExt = Nothing
        Me.txtArtentyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtentyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtentyp.TextBackColor = System.Drawing.Color.White
        Me.txtArtentyp.TextBorderColor = Nothing
        Me.txtArtentyp.TextColor = System.Drawing.Color.Black
        Me.txtArtentyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtentyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtentyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtentyp.Value = ""
        Me.txtArtentyp.ValueMember = ""
        '
        'txtKategorie
        '
        Me.txtKategorie.AllowedChars = ""
        Me.txtKategorie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKategorie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKategorie.ButtonImageUser = Nothing
        Me.txtKategorie.ButtonTabStop = False
        Me.txtKategorie.ButtonToolTip = ""
        Me.txtKategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKategorie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKategorie.ContextMenuInt = Nothing
        Me.txtKategorie.DisplayMember = ""
        Me.txtKategorie.DisplayText = ""
        Me.txtKategorie.DropDownWidth = 80
        Me.txtKategorie.EingabeToolTip = ""
        Me.txtKategorie.Einheit = "Label1"
        Me.txtKategorie.EinheitWidth = 30
        Me.txtKategorie.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtKategorie.FileDialog_FilterIndex = 1
        Me.txtKategorie.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtKategorie.FileDialog_ShowNewFolderButton = True
        Me.txtKategorie.ForeColor = System.Drawing.Color.Coral
        Me.txtKategorie.IsButtonEnabled = True
        Me.txtKategorie.IsButtonVisible = False
        Me.txtKategorie.IsCheckForDistinctValues = True
        Me.txtKategorie.IsCheckForListItems = False
        Me.txtKategorie.IsDisableEvents = False
        Me.txtKategorie.IsEinheitVisible = False
        Me.txtKategorie.IsLabelBold = False
        Me.txtKategorie.IsLabelVisible = True
        Me.txtKategorie.IsMultiLine = False
        Me.txtKategorie.IsReadOnly = False
        Me.txtKategorie.IsShowActiveBackColor = False
        Me.txtKategorie.IsShowReadOnlyBackColor = True
        Me.txtKategorie.IsSorted = True
        Me.txtKategorie.IsUseAdjustWidthComboBox = True
        Me.txtKategorie.Label = "Kategorie"
        Me.txtKategorie.LabelWidth = 160
        Me.txtKategorie.Location = New System.Drawing.Point(12, 32)
        Me.txtKategorie.MaxLength = 0
        Me.txtKategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKategorie.Name = "txtKategorie"
        Me.txtKategorie.OLEDBConnection = Nothing
        Me.txtKategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKategorie.SelectOnFocus = True
        Me.txtKategorie.SelectSQL = ""
        Me.txtKategorie.Size = New System.Drawing.Size(490, 21)
        Me.txtKategorie.TabIndex = 0
        Me.txtKategorie.TagExt = Nothing
        Me.txtKategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKategorie.TextBackColor = System.Drawing.Color.White
        Me.txtKategorie.TextBorderColor = Nothing
        Me.txtKategorie.TextColor = System.Drawing.Color.Black
        Me.txtKategorie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKategorie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKategorie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKategorie.Value = ""
        Me.txtKategorie.ValueMember = ""
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AllowedChars = ""
        Me.txtArtWissenschaftlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtWissenschaftlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtWissenschaftlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtWissenschaftlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtWissenschaftlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtWissenschaftlich.ButtonImageUser = Nothing
        Me.txtArtWissenschaftlich.ButtonTabStop = False
        Me.txtArtWissenschaftlich.ButtonToolTip = ""
        Me.txtArtWissenschaftlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtWissenschaftlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtWissenschaftlich.ContextMenuInt = Nothing
        Me.txtArtWissenschaftlich.DisplayMember = ""
        Me.txtArtWissenschaftlich.DisplayText = ""
        Me.txtArtWissenschaftlich.DropDownWidth = 80
        Me.txtArtWissenschaftlich.EingabeToolTip = ""
        Me.txtArtWissenschaftlich.Einheit = "Label1"
        Me.txtArtWissenschaftlich.EinheitWidth = 30
        Me.txtArtWissenschaftlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtWissenschaftlich.FileDialog_FilterIndex = 1
        Me.txtArtWissenschaftlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtWissenschaftlich.FileDialog_ShowNewFolderButton = True
        Me.txtArtWissenschaftlich.ForeColor = System.Drawing.Color.Coral
        Me.txtArtWissenschaftlich.IsButtonEnabled = True
        Me.txtArtWissenschaftlich.IsButtonVisible = False
        Me.txtArtWissenschaftlich.IsCheckForDistinctValues = True
        Me.txtArtWissenschaftlich.IsCheckForListItems = False
        Me.txtArtWissenschaftlich.IsDisableEvents = False
        Me.txtArtWissenschaftlich.IsEinheitVisible = False
        Me.txtArtWissenschaftlich.IsLabelBold = False
        Me.txtArtWissenschaftlich.IsLabelVisible = True
        Me.txtArtWissenschaftlich.IsMultiLine = True
        Me.txtArtWissenschaftlich.IsReadOnly = False
        Me.txtArtWissenschaftlich.IsShowActiveBackColor = False
        Me.txtArtWissenschaftlich.IsShowReadOnlyBackColor = True
        Me.txtArtWissenschaftlich.IsSorted = True
        Me.txtArtWissenschaftlich.IsUseAdjustWidthComboBox = True
        Me.txtArtWissenschaftlich.Label = "Art Wissenschaftlich"
        Me.txtArtWissenschaftlich.LabelWidth = 160
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(12, 86)
        Me.txtArtWissenschaftlich.MaxLength = 32767
        Me.txtArtWissenschaftlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.OLEDBConnection = Nothing
        Me.txtArtWissenschaftlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.SelectSQL = ""
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(490, 265)
        Me.txtArtWissenschaftlich.TabIndex = 2
        Me.txtArtWissenschaftlich.TagExt = Nothing
        Me.txtArtWissenschaftlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtWissenschaftlich.TextBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextBorderColor = Nothing
        Me.txtArtWissenschaftlich.TextColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtWissenschaftlich.Value = ""
        Me.txtArtWissenschaftlich.ValueMember = ""
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        Me.HeaderAllgemein.Size = New System.Drawing.Size(514, 26)
        Me.HeaderAllgemein.TabIndex = 24
        Me.HeaderAllgemein.Values.Description = ""
        Me.HeaderAllgemein.Values.Heading = "Neue Arten aus EOL.org hinzufügen"
        Me.HeaderAllgemein.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.Container
        Me.ButtonSpecAny1.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.Empty
        Me.ButtonSpecAny1.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'frmReferenzAddArtFromEOL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 395)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzAddArtFromEOL"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Taxa hinzufügen"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel

    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtentyp As NORNERIO.Standard.Controls.Eingabe
End Class
End Namespace
