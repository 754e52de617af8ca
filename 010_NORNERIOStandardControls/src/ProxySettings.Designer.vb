<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProxySettings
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdTestProxy = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cboModus = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdresse = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPort = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBenutzer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPasswort = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.cmdTestProxy)
        Me.KryptonPanel.Controls.Add(Me.cboModus)
        Me.KryptonPanel.Controls.Add(Me.txtAdresse)
        Me.KryptonPanel.Controls.Add(Me.txtPort)
        Me.KryptonPanel.Controls.Add(Me.txtBenutzer)
        Me.KryptonPanel.Controls.Add(Me.txtPasswort)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(428, 184)
        Me.KryptonPanel.TabIndex = 5
        '
        'cmdTestProxy
        '
        Me.cmdTestProxy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTestProxy.Location = New System.Drawing.Point(270, 147)
        Me.cmdTestProxy.Name = "cmdTestProxy"
        Me.cmdTestProxy.Size = New System.Drawing.Size(150, 25)
        Me.cmdTestProxy.TabIndex = 5
        Me.cmdTestProxy.Values.Text = "Einstellungen testen"
        '
        'cboModus
        '
        Me.cboModus.AccessibleName = "Modus"
        Me.cboModus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboModus.AllowedChars = ""
        Me.cboModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboModus.ButtonImageUser = Nothing
        Me.cboModus.ButtonTabStop = False
        Me.cboModus.ButtonToolTip = ""
        Me.cboModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboModus.ContextMenuInt = Nothing
        Me.cboModus.DisplayMember = ""
        Me.cboModus.DisplayText = ""
        Me.cboModus.DropDownWidth = 80
        Me.cboModus.EingabeToolTip = ""
        Me.cboModus.Einheit = "Label1"
        Me.cboModus.EinheitWidth = 30
        Me.cboModus.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboModus.FileDialog_FilterIndex = 1
        Me.cboModus.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboModus.FileDialog_ShowNewFolderButton = True
        Me.cboModus.ForeColor = System.Drawing.Color.Coral
        Me.cboModus.IsButtonEnabled = True
        Me.cboModus.IsButtonVisible = False
        Me.cboModus.IsCheckForDistinctValues = True
        Me.cboModus.IsCheckForListItems = False
        Me.cboModus.IsDisableEvents = False
        Me.cboModus.IsEinheitVisible = False
        Me.cboModus.IsLabelBold = False
        Me.cboModus.IsLabelVisible = True
        Me.cboModus.IsMultiLine = False
        Me.cboModus.IsReadOnly = False
        Me.cboModus.IsShowActiveBackColor = False
        Me.cboModus.IsShowReadOnlyBackColor = True
        Me.cboModus.IsSorted = True
        Me.cboModus.IsUseAdjustWidthComboBox = True
        Me.cboModus.Label = "Modus"
        Me.cboModus.LabelWidth = 80
        Me.cboModus.Location = New System.Drawing.Point(10, 12)
        Me.cboModus.MaxLength = 0
        Me.cboModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.OLEDBConnection = Nothing
        Me.cboModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboModus.SelectOnFocus = True
        Me.cboModus.SelectSQL = ""
        Me.cboModus.Size = New System.Drawing.Size(410, 21)
        Me.cboModus.TabIndex = 0
        Me.cboModus.TagExt = Nothing
        Me.cboModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboModus.TextBackColor = System.Drawing.Color.White
        Me.cboModus.TextBorderColor = Nothing
        Me.cboModus.TextColor = System.Drawing.Color.Black
        Me.cboModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboModus.Value = ""
        Me.cboModus.ValueMember = ""
        '
        'txtAdresse
        '
        Me.txtAdresse.AccessibleName = "Adresse"
        Me.txtAdresse.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAdresse.AllowedChars = ""
        Me.txtAdresse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdresse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdresse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdresse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdresse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdresse.ButtonImageUser = Nothing
        Me.txtAdresse.ButtonTabStop = False
        Me.txtAdresse.ButtonToolTip = ""
        Me.txtAdresse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdresse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAdresse.ContextMenuInt = Nothing
        Me.txtAdresse.DisplayMember = ""
        Me.txtAdresse.DisplayText = ""
        Me.txtAdresse.DropDownWidth = 80
        Me.txtAdresse.EingabeToolTip = ""
        Me.txtAdresse.Einheit = "Label1"
        Me.txtAdresse.EinheitWidth = 30
        Me.txtAdresse.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAdresse.FileDialog_FilterIndex = 1
        Me.txtAdresse.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAdresse.FileDialog_ShowNewFolderButton = True
        Me.txtAdresse.ForeColor = System.Drawing.Color.Coral
        Me.txtAdresse.IsButtonEnabled = True
        Me.txtAdresse.IsButtonVisible = False
        Me.txtAdresse.IsCheckForDistinctValues = True
        Me.txtAdresse.IsCheckForListItems = False
        Me.txtAdresse.IsDisableEvents = False
        Me.txtAdresse.IsEinheitVisible = False
        Me.txtAdresse.IsLabelBold = False
        Me.txtAdresse.IsLabelVisible = True
        Me.txtAdresse.IsMultiLine = False
        Me.txtAdresse.IsReadOnly = False
        Me.txtAdresse.IsShowActiveBackColor = False
        Me.txtAdresse.IsShowReadOnlyBackColor = True
        Me.txtAdresse.IsSorted = True
        Me.txtAdresse.IsUseAdjustWidthComboBox = True
        Me.txtAdresse.Label = "Adresse"
        Me.txtAdresse.LabelWidth = 80
        Me.txtAdresse.Location = New System.Drawing.Point(10, 39)
        Me.txtAdresse.MaxLength = 0
        Me.txtAdresse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdresse.Name = "txtAdresse"
        Me.txtAdresse.OLEDBConnection = Nothing
        Me.txtAdresse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdresse.SelectOnFocus = True
        Me.txtAdresse.SelectSQL = ""
        Me.txtAdresse.Size = New System.Drawing.Size(410, 21)
        Me.txtAdresse.TabIndex = 1
        Me.txtAdresse.TagExt = Nothing
        Me.txtAdresse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdresse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdresse.TextBackColor = System.Drawing.Color.White
        Me.txtAdresse.TextBorderColor = Nothing
        Me.txtAdresse.TextColor = System.Drawing.Color.Black
        Me.txtAdresse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdresse.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdresse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdresse.Value = ""
        Me.txtAdresse.ValueMember = ""
        '
        'txtPort
        '
        Me.txtPort.AccessibleName = "Port"
        Me.txtPort.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPort.AllowedChars = "0123456789"
        Me.txtPort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPort.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPort.ButtonImageUser = Nothing
        Me.txtPort.ButtonTabStop = False
        Me.txtPort.ButtonToolTip = ""
        Me.txtPort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPort.ContextMenuInt = Nothing
        Me.txtPort.DisplayMember = ""
        Me.txtPort.DisplayText = ""
        Me.txtPort.DropDownWidth = 80
        Me.txtPort.EingabeToolTip = ""
        Me.txtPort.Einheit = "Label1"
        Me.txtPort.EinheitWidth = 30
        Me.txtPort.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPort.FileDialog_FilterIndex = 1
        Me.txtPort.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPort.FileDialog_ShowNewFolderButton = True
        Me.txtPort.ForeColor = System.Drawing.Color.Coral
        Me.txtPort.IsButtonEnabled = True
        Me.txtPort.IsButtonVisible = False
        Me.txtPort.IsCheckForDistinctValues = True
        Me.txtPort.IsCheckForListItems = False
        Me.txtPort.IsDisableEvents = False
        Me.txtPort.IsEinheitVisible = False
        Me.txtPort.IsLabelBold = False
        Me.txtPort.IsLabelVisible = True
        Me.txtPort.IsMultiLine = False
        Me.txtPort.IsReadOnly = False
        Me.txtPort.IsShowActiveBackColor = False
        Me.txtPort.IsShowReadOnlyBackColor = True
        Me.txtPort.IsSorted = True
        Me.txtPort.IsUseAdjustWidthComboBox = True
        Me.txtPort.Label = "Port"
        Me.txtPort.LabelWidth = 80
        Me.txtPort.Location = New System.Drawing.Point(10, 66)
        Me.txtPort.MaxLength = 0
        Me.txtPort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.OLEDBConnection = Nothing
        Me.txtPort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPort.SelectOnFocus = True
        Me.txtPort.SelectSQL = ""
        Me.txtPort.Size = New System.Drawing.Size(153, 21)
        Me.txtPort.TabIndex = 2
        Me.txtPort.TagExt = Nothing
        Me.txtPort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPort.TextBackColor = System.Drawing.Color.White
        Me.txtPort.TextBorderColor = Nothing
        Me.txtPort.TextColor = System.Drawing.Color.Black
        Me.txtPort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPort.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPort.Value = ""
        Me.txtPort.ValueMember = ""
        '
        'txtBenutzer
        '
        Me.txtBenutzer.AccessibleName = "Benutzer"
        Me.txtBenutzer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzer.AllowedChars = ""
        Me.txtBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBenutzer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBenutzer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBenutzer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBenutzer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBenutzer.ButtonImageUser = Nothing
        Me.txtBenutzer.ButtonTabStop = False
        Me.txtBenutzer.ButtonToolTip = ""
        Me.txtBenutzer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBenutzer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBenutzer.ContextMenuInt = Nothing
        Me.txtBenutzer.DisplayMember = ""
        Me.txtBenutzer.DisplayText = ""
        Me.txtBenutzer.DropDownWidth = 80
        Me.txtBenutzer.EingabeToolTip = ""
        Me.txtBenutzer.Einheit = "Label1"
        Me.txtBenutzer.EinheitWidth = 30
        Me.txtBenutzer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBenutzer.FileDialog_FilterIndex = 1
        Me.txtBenutzer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBenutzer.FileDialog_ShowNewFolderButton = True
        Me.txtBenutzer.ForeColor = System.Drawing.Color.Coral
        Me.txtBenutzer.IsButtonEnabled = True
        Me.txtBenutzer.IsButtonVisible = False
        Me.txtBenutzer.IsCheckForDistinctValues = True
        Me.txtBenutzer.IsCheckForListItems = False
        Me.txtBenutzer.IsDisableEvents = False
        Me.txtBenutzer.IsEinheitVisible = False
        Me.txtBenutzer.IsLabelBold = False
        Me.txtBenutzer.IsLabelVisible = True
        Me.txtBenutzer.IsMultiLine = False
        Me.txtBenutzer.IsReadOnly = False
        Me.txtBenutzer.IsShowActiveBackColor = False
        Me.txtBenutzer.IsShowReadOnlyBackColor = True
        Me.txtBenutzer.IsSorted = True
        Me.txtBenutzer.IsUseAdjustWidthComboBox = True
        Me.txtBenutzer.Label = "Benutzer"
        Me.txtBenutzer.LabelWidth = 80
        Me.txtBenutzer.Location = New System.Drawing.Point(10, 93)
        Me.txtBenutzer.MaxLength = 0
        Me.txtBenutzer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.OLEDBConnection = Nothing
        Me.txtBenutzer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBenutzer.SelectOnFocus = True
        Me.txtBenutzer.SelectSQL = ""
        Me.txtBenutzer.Size = New System.Drawing.Size(410, 21)
        Me.txtBenutzer.TabIndex = 3
        Me.txtBenutzer.TagExt = Nothing
        Me.txtBenutzer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBenutzer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBenutzer.TextBackColor = System.Drawing.Color.White
        Me.txtBenutzer.TextBorderColor = Nothing
        Me.txtBenutzer.TextColor = System.Drawing.Color.Black
        Me.txtBenutzer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBenutzer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBenutzer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBenutzer.Value = ""
        Me.txtBenutzer.ValueMember = ""
        '
        'txtPasswort
        '
        Me.txtPasswort.AccessibleName = "Passwort"
        Me.txtPasswort.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPasswort.AllowedChars = ""
        Me.txtPasswort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPasswort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPasswort.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPasswort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPasswort.ButtonImageUser = Nothing
        Me.txtPasswort.ButtonTabStop = False
        Me.txtPasswort.ButtonToolTip = "Kennwort anzeigen"
        Me.txtPasswort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPasswort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPasswort.ContextMenuInt = Nothing
        Me.txtPasswort.DisplayMember = ""
        Me.txtPasswort.DisplayText = ""
        Me.txtPasswort.DropDownWidth = 80
        Me.txtPasswort.EingabeToolTip = ""
        Me.txtPasswort.Einheit = "Label1"
        Me.txtPasswort.EinheitWidth = 30
        Me.txtPasswort.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPasswort.FileDialog_FilterIndex = 1
        Me.txtPasswort.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPasswort.FileDialog_ShowNewFolderButton = True
        Me.txtPasswort.ForeColor = System.Drawing.Color.Coral
        Me.txtPasswort.IsButtonEnabled = True
        Me.txtPasswort.IsButtonVisible = True
        Me.txtPasswort.IsCheckForDistinctValues = True
        Me.txtPasswort.IsCheckForListItems = False
        Me.txtPasswort.IsDisableEvents = False
        Me.txtPasswort.IsEinheitVisible = False
        Me.txtPasswort.IsLabelBold = False
        Me.txtPasswort.IsLabelVisible = True
        Me.txtPasswort.IsMultiLine = False
        Me.txtPasswort.IsReadOnly = False
        Me.txtPasswort.IsShowActiveBackColor = False
        Me.txtPasswort.IsShowReadOnlyBackColor = True
        Me.txtPasswort.IsSorted = True
        Me.txtPasswort.IsUseAdjustWidthComboBox = True
        Me.txtPasswort.Label = "Passwort"
        Me.txtPasswort.LabelWidth = 80
        Me.txtPasswort.Location = New System.Drawing.Point(10, 120)
        Me.txtPasswort.MaxLength = 0
        Me.txtPasswort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.OLEDBConnection = Nothing
        Me.txtPasswort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPasswort.SelectOnFocus = True
        Me.txtPasswort.SelectSQL = ""
        Me.txtPasswort.Size = New System.Drawing.Size(410, 21)
        Me.txtPasswort.TabIndex = 4
        Me.txtPasswort.TagExt = Nothing
        Me.txtPasswort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPasswort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPasswort.TextBackColor = System.Drawing.Color.White
        Me.txtPasswort.TextBorderColor = Nothing
        Me.txtPasswort.TextColor = System.Drawing.Color.Black
        Me.txtPasswort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPasswort.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPasswort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtPasswort.Value = ""
        Me.txtPasswort.ValueMember = ""
        '
        'ProxySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ProxySettings"
        Me.Size = New System.Drawing.Size(428, 184)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboModus As Eingabe
    Friend WithEvents txtAdresse As Eingabe
    Friend WithEvents txtPort As Eingabe
    Friend WithEvents txtBenutzer As Eingabe
    Friend WithEvents txtPasswort As Eingabe
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdTestProxy As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
