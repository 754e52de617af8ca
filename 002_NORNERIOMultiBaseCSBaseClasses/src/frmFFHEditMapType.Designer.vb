<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFFHEditMapType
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
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.ButtonSpecAny = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.HeaderData1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.cboMapType = New NORNERIO.Standard.Controls.Eingabe
        Me.cboMapMode = New NORNERIO.Standard.Controls.Eingabe
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        CType(Me.HeaderData1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderData1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderData1.Panel.SuspendLayout()
        Me.HeaderData1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(412, 31)
        Me.KryptonHeader.TabIndex = 1
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "FFH-Monitoring PDF Erstellung"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'ButtonSpecAny
        '
        Me.ButtonSpecAny.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'HeaderData1
        '
        Me.HeaderData1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup2})
        Me.HeaderData1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderData1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderData1.HeaderVisibleSecondary = False
        Me.HeaderData1.Location = New System.Drawing.Point(0, 31)
        Me.HeaderData1.Name = "HeaderData1"
        '
        'HeaderData1.Panel
        '
        Me.HeaderData1.Panel.Controls.Add(Me.cboMapType)
        Me.HeaderData1.Panel.Controls.Add(Me.cboMapMode)
        Me.HeaderData1.Panel.Margin = New System.Windows.Forms.Padding(3)
        Me.HeaderData1.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.HeaderData1.Size = New System.Drawing.Size(412, 122)
        Me.HeaderData1.TabIndex = 7
        Me.HeaderData1.ValuesPrimary.Heading = "Hintergrundkarte"
        Me.HeaderData1.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup2
        '
        Me.ButtonSpecHeaderGroup2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup2.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        '
        'cboMapType
        '
        Me.cboMapType.AllowedChars = ""
        Me.cboMapType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboMapType.ButtonImageUser = Nothing
        Me.cboMapType.ButtonTabStop = False
        Me.cboMapType.ButtonToolTip = ""
        Me.cboMapType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboMapType.ContextMenuInt = Nothing
        Me.cboMapType.DisplayMember = ""
        Me.cboMapType.DisplayText = ""
        Me.cboMapType.DropDownWidth = 80
        Me.cboMapType.EingabeToolTip = ""
        Me.cboMapType.Einheit = "Label1"
        Me.cboMapType.EinheitWidth = 30
        Me.cboMapType.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboMapType.FileDialog_FilterIndex = 1
        Me.cboMapType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboMapType.FileDialog_ShowNewFolderButton = True
        Me.cboMapType.ForeColor = System.Drawing.Color.Coral
        Me.cboMapType.IsButtonEnabled = True
        Me.cboMapType.IsButtonVisible = False
        Me.cboMapType.IsCheckForDistinctValues = True
        Me.cboMapType.IsCheckForListItems = False
        Me.cboMapType.IsDisableEvents = False
        Me.cboMapType.IsEinheitVisible = False
        Me.cboMapType.IsLabelBold = False
        Me.cboMapType.IsLabelVisible = True
        Me.cboMapType.IsMultiLine = False
        Me.cboMapType.IsReadOnly = False
        Me.cboMapType.IsShowActiveBackColor = False
        Me.cboMapType.IsShowReadOnlyBackColor = True
        Me.cboMapType.IsSorted = True
        Me.cboMapType.IsUseAdjustWidthComboBox = True
        Me.cboMapType.Label = "Karte"
        Me.cboMapType.LabelWidth = 80
        Me.cboMapType.Location = New System.Drawing.Point(6, 33)
        Me.cboMapType.MaxLength = 0
        Me.cboMapType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.OLEDBConnection = Nothing
        Me.cboMapType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapType.SelectOnFocus = True
        Me.cboMapType.SelectSQL = ""
        Me.cboMapType.Size = New System.Drawing.Size(398, 21)
        Me.cboMapType.TabIndex = 1
        Me.cboMapType.TagExt = Nothing
        Me.cboMapType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapType.TextBackColor = System.Drawing.Color.White
        Me.cboMapType.TextBorderColor = Nothing
        Me.cboMapType.TextColor = System.Drawing.Color.Black
        Me.cboMapType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMapType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMapType.Value = ""
        Me.cboMapType.ValueMember = ""
        '
        'cboMapMode
        '
        Me.cboMapMode.AllowedChars = ""
        Me.cboMapMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapMode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapMode.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapMode.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboMapMode.ButtonImageUser = Nothing
        Me.cboMapMode.ButtonTabStop = False
        Me.cboMapMode.ButtonToolTip = ""
        Me.cboMapMode.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapMode.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboMapMode.ContextMenuInt = Nothing
        Me.cboMapMode.DisplayMember = ""
        Me.cboMapMode.DisplayText = ""
        Me.cboMapMode.DropDownWidth = 80
        Me.cboMapMode.EingabeToolTip = ""
        Me.cboMapMode.Einheit = "Label1"
        Me.cboMapMode.EinheitWidth = 30
        Me.cboMapMode.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboMapMode.FileDialog_FilterIndex = 1
        Me.cboMapMode.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboMapMode.FileDialog_ShowNewFolderButton = True
        Me.cboMapMode.ForeColor = System.Drawing.Color.Coral
        Me.cboMapMode.IsButtonEnabled = True
        Me.cboMapMode.IsButtonVisible = False
        Me.cboMapMode.IsCheckForDistinctValues = True
        Me.cboMapMode.IsCheckForListItems = False
        Me.cboMapMode.IsDisableEvents = False
        Me.cboMapMode.IsEinheitVisible = False
        Me.cboMapMode.IsLabelBold = False
        Me.cboMapMode.IsLabelVisible = True
        Me.cboMapMode.IsMultiLine = False
        Me.cboMapMode.IsReadOnly = False
        Me.cboMapMode.IsShowActiveBackColor = False
        Me.cboMapMode.IsShowReadOnlyBackColor = True
        Me.cboMapMode.IsSorted = True
        Me.cboMapMode.IsUseAdjustWidthComboBox = True
        Me.cboMapMode.Label = "Typ"
        Me.cboMapMode.LabelWidth = 80
        Me.cboMapMode.Location = New System.Drawing.Point(6, 6)
        Me.cboMapMode.MaxLength = 0
        Me.cboMapMode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapMode.Name = "cboMapMode"
        Me.cboMapMode.OLEDBConnection = Nothing
        Me.cboMapMode.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapMode.SelectOnFocus = True
        Me.cboMapMode.SelectSQL = ""
        Me.cboMapMode.Size = New System.Drawing.Size(398, 21)
        Me.cboMapMode.TabIndex = 0
        Me.cboMapMode.TagExt = Nothing
        Me.cboMapMode.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapMode.TextBackColor = System.Drawing.Color.White
        Me.cboMapMode.TextBorderColor = Nothing
        Me.cboMapMode.TextColor = System.Drawing.Color.Black
        Me.cboMapMode.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapMode.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMapMode.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMapMode.Value = ""
        Me.cboMapMode.ValueMember = ""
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 115)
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
        Me.FormFooter.Size = New System.Drawing.Size(412, 38)
        Me.FormFooter.TabIndex = 2
        '
        'frmFFHEditMapType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 153)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.HeaderData1)
        Me.Controls.Add(Me.KryptonHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFFHEditMapType"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.HeaderData1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData1.Panel.ResumeLayout(False)
        CType(Me.HeaderData1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderData1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents HeaderData1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cboMapType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboMapMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
End Class
