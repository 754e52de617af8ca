<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProxySettingsStyle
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
        Me.components = New System.ComponentModel.Container()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.txtPasswort = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtBenutzer = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtPort = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtAdresse = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboModus = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'txtPasswort
        '
        Me.txtPasswort.AllowedChars = ""
        Me.txtPasswort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPasswort.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtPasswort.ButtonTabStop = False
        Me.txtPasswort.ButtonToolTip = ""
        Me.txtPasswort.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtPasswort.Datasource = Nothing
        Me.txtPasswort.DisplayMember = ""
        Me.txtPasswort.DisplayText = ""
        Me.txtPasswort.EingabeToolTip = ""
        Me.txtPasswort.IsButtonEnabled = True
        Me.txtPasswort.IsButtonVisible = False
        Me.txtPasswort.IsCheckForDistinctValues = True
        Me.txtPasswort.IsCheckForListItems = False
        Me.txtPasswort.IsLabelBold = False
        Me.txtPasswort.IsLabelVisible = True
        Me.txtPasswort.IsMultiLine = False
        Me.txtPasswort.IsReadOnly = False
        Me.txtPasswort.IsShowActiveBackColor = False
        Me.txtPasswort.IsSorted = True
        Me.txtPasswort.Label = "Passwort"
        Me.txtPasswort.LabelWidth = 80
        Me.txtPasswort.Location = New System.Drawing.Point(10, 105)
        Me.txtPasswort.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPasswort.MaxLength = 0
        Me.txtPasswort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.OLEDBConnection = Nothing
        Me.txtPasswort.SelectOnFocus = True
        Me.txtPasswort.SelectSQL = ""
        Me.txtPasswort.Size = New System.Drawing.Size(410, 21)
        Me.txtPasswort.TabIndex = 4
        Me.txtPasswort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPasswort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPasswort.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtPasswort.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtPasswort.UseSystemPasswortChar = False
        Me.txtPasswort.Value = ""
        Me.txtPasswort.ValueMember = ""
        '
        'txtBenutzer
        '
        Me.txtBenutzer.AllowedChars = ""
        Me.txtBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBenutzer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBenutzer.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtBenutzer.ButtonTabStop = False
        Me.txtBenutzer.ButtonToolTip = ""
        Me.txtBenutzer.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtBenutzer.Datasource = Nothing
        Me.txtBenutzer.DisplayMember = ""
        Me.txtBenutzer.DisplayText = ""
        Me.txtBenutzer.EingabeToolTip = ""
        Me.txtBenutzer.IsButtonEnabled = True
        Me.txtBenutzer.IsButtonVisible = False
        Me.txtBenutzer.IsCheckForDistinctValues = True
        Me.txtBenutzer.IsCheckForListItems = False
        Me.txtBenutzer.IsLabelBold = False
        Me.txtBenutzer.IsLabelVisible = True
        Me.txtBenutzer.IsMultiLine = False
        Me.txtBenutzer.IsReadOnly = False
        Me.txtBenutzer.IsShowActiveBackColor = False
        Me.txtBenutzer.IsSorted = True
        Me.txtBenutzer.Label = "Benutzer"
        Me.txtBenutzer.LabelWidth = 80
        Me.txtBenutzer.Location = New System.Drawing.Point(10, 82)
        Me.txtBenutzer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBenutzer.MaxLength = 0
        Me.txtBenutzer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.OLEDBConnection = Nothing
        Me.txtBenutzer.SelectOnFocus = True
        Me.txtBenutzer.SelectSQL = ""
        Me.txtBenutzer.Size = New System.Drawing.Size(410, 21)
        Me.txtBenutzer.TabIndex = 3
        Me.txtBenutzer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBenutzer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBenutzer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBenutzer.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtBenutzer.UseSystemPasswortChar = False
        Me.txtBenutzer.Value = ""
        Me.txtBenutzer.ValueMember = ""
        '
        'txtPort
        '
        Me.txtPort.AllowedChars = "0123456789"
        Me.txtPort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPort.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtPort.ButtonTabStop = False
        Me.txtPort.ButtonToolTip = ""
        Me.txtPort.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtPort.Datasource = Nothing
        Me.txtPort.DisplayMember = ""
        Me.txtPort.DisplayText = ""
        Me.txtPort.EingabeToolTip = ""
        Me.txtPort.IsButtonEnabled = True
        Me.txtPort.IsButtonVisible = False
        Me.txtPort.IsCheckForDistinctValues = True
        Me.txtPort.IsCheckForListItems = False
        Me.txtPort.IsLabelBold = False
        Me.txtPort.IsLabelVisible = True
        Me.txtPort.IsMultiLine = False
        Me.txtPort.IsReadOnly = False
        Me.txtPort.IsShowActiveBackColor = False
        Me.txtPort.IsSorted = True
        Me.txtPort.Label = "Port"
        Me.txtPort.LabelWidth = 80
        Me.txtPort.Location = New System.Drawing.Point(10, 59)
        Me.txtPort.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPort.MaxLength = 0
        Me.txtPort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.OLEDBConnection = Nothing
        Me.txtPort.SelectOnFocus = True
        Me.txtPort.SelectSQL = ""
        Me.txtPort.Size = New System.Drawing.Size(153, 21)
        Me.txtPort.TabIndex = 2
        Me.txtPort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPort.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtPort.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtPort.UseSystemPasswortChar = False
        Me.txtPort.Value = ""
        Me.txtPort.ValueMember = ""
        '
        'txtAdresse
        '
        Me.txtAdresse.AllowedChars = ""
        Me.txtAdresse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdresse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdresse.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtAdresse.ButtonTabStop = False
        Me.txtAdresse.ButtonToolTip = ""
        Me.txtAdresse.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtAdresse.Datasource = Nothing
        Me.txtAdresse.DisplayMember = ""
        Me.txtAdresse.DisplayText = ""
        Me.txtAdresse.EingabeToolTip = ""
        Me.txtAdresse.IsButtonEnabled = True
        Me.txtAdresse.IsButtonVisible = False
        Me.txtAdresse.IsCheckForDistinctValues = True
        Me.txtAdresse.IsCheckForListItems = False
        Me.txtAdresse.IsLabelBold = False
        Me.txtAdresse.IsLabelVisible = True
        Me.txtAdresse.IsMultiLine = False
        Me.txtAdresse.IsReadOnly = False
        Me.txtAdresse.IsShowActiveBackColor = False
        Me.txtAdresse.IsSorted = True
        Me.txtAdresse.Label = "Adresse"
        Me.txtAdresse.LabelWidth = 80
        Me.txtAdresse.Location = New System.Drawing.Point(10, 37)
        Me.txtAdresse.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAdresse.MaxLength = 0
        Me.txtAdresse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdresse.Name = "txtAdresse"
        Me.txtAdresse.OLEDBConnection = Nothing
        Me.txtAdresse.SelectOnFocus = True
        Me.txtAdresse.SelectSQL = ""
        Me.txtAdresse.Size = New System.Drawing.Size(410, 21)
        Me.txtAdresse.TabIndex = 1
        Me.txtAdresse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdresse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdresse.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAdresse.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtAdresse.UseSystemPasswortChar = False
        Me.txtAdresse.Value = ""
        Me.txtAdresse.ValueMember = ""
        '
        'cboModus
        '
        Me.cboModus.AllowedChars = ""
        Me.cboModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboModus.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.cboModus.ButtonTabStop = False
        Me.cboModus.ButtonToolTip = ""
        Me.cboModus.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.cboModus.Datasource = Nothing
        Me.cboModus.DisplayMember = ""
        Me.cboModus.DisplayText = ""
        Me.cboModus.EingabeToolTip = ""
        Me.cboModus.IsButtonEnabled = True
        Me.cboModus.IsButtonVisible = False
        Me.cboModus.IsCheckForDistinctValues = True
        Me.cboModus.IsCheckForListItems = False
        Me.cboModus.IsLabelBold = False
        Me.cboModus.IsLabelVisible = True
        Me.cboModus.IsMultiLine = False
        Me.cboModus.IsReadOnly = False
        Me.cboModus.IsShowActiveBackColor = False
        Me.cboModus.IsSorted = True
        Me.cboModus.Label = "Modus"
        Me.cboModus.LabelWidth = 80
        Me.cboModus.Location = New System.Drawing.Point(10, 12)
        Me.cboModus.Margin = New System.Windows.Forms.Padding(1)
        Me.cboModus.MaxLength = 0
        Me.cboModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.OLEDBConnection = Nothing
        Me.cboModus.SelectOnFocus = True
        Me.cboModus.SelectSQL = ""
        Me.cboModus.Size = New System.Drawing.Size(410, 21)
        Me.cboModus.TabIndex = 0
        Me.cboModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboModus.TextBackColor = System.Drawing.Color.White
        Me.cboModus.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDownList
        Me.cboModus.UseSystemPasswortChar = False
        Me.cboModus.Value = ""
        Me.cboModus.ValueMember = ""
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.cboModus)
        Me.KryptonPanel.Controls.Add(Me.txtAdresse)
        Me.KryptonPanel.Controls.Add(Me.txtPort)
        Me.KryptonPanel.Controls.Add(Me.txtBenutzer)
        Me.KryptonPanel.Controls.Add(Me.txtPasswort)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(428, 134)
        Me.KryptonPanel.TabIndex = 5
        '
        'ProxySettingsStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ProxySettingsStyle"
        Me.Size = New System.Drawing.Size(428, 134)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboModus As EingabeStyle
    Friend WithEvents txtAdresse As EingabeStyle
    Friend WithEvents txtPort As EingabeStyle
    Friend WithEvents txtBenutzer As EingabeStyle
    Friend WithEvents txtPasswort As EingabeStyle
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
End Class
