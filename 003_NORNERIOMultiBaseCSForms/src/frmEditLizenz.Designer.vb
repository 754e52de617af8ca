<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLizenz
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
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDLizenz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBundesland = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
        Me.txtBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkung.IsButtonEnabled = True
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsCheckForDistinctValues = True
        Me.txtBemerkung.IsCheckForListItems = False
        Me.txtBemerkung.IsDisableEvents = False
        Me.txtBemerkung.IsEinheitVisible = False
        Me.txtBemerkung.IsLabelBold = False
        Me.txtBemerkung.IsLabelVisible = True
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(9, 117)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(547, 128)
        Me.txtBemerkung.TabIndex = 9
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AllowedChars = "0123456789."
        Me.txtDatumStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtDatumStart.ButtonTabStop = False
        Me.txtDatumStart.ButtonToolTip = ""
        Me.txtDatumStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDatumStart.ContextMenuInt = Nothing
        Me.txtDatumStart.DisplayMember = ""
        Me.txtDatumStart.DisplayText = ""
        Me.txtDatumStart.EingabeToolTip = ""
        Me.txtDatumStart.Einheit = "Label1"
        Me.txtDatumStart.EinheitWidth = 30
        Me.txtDatumStart.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumStart.IsButtonEnabled = True
        Me.txtDatumStart.IsButtonVisible = True
        Me.txtDatumStart.IsCheckForDistinctValues = True
        Me.txtDatumStart.IsCheckForListItems = False
        Me.txtDatumStart.IsDisableEvents = False
        Me.txtDatumStart.IsEinheitVisible = False
        Me.txtDatumStart.IsLabelBold = False
        Me.txtDatumStart.IsLabelVisible = True
        Me.txtDatumStart.IsMultiLine = False
        Me.txtDatumStart.IsReadOnly = False
        Me.txtDatumStart.IsShowActiveBackColor = False
        Me.txtDatumStart.IsSorted = True
        Me.txtDatumStart.Label = "Gültig ab"
        Me.txtDatumStart.LabelWidth = 150
        Me.txtDatumStart.Location = New System.Drawing.Point(9, 36)
        Me.txtDatumStart.MaxLength = 10
        Me.txtDatumStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.OLEDBConnection = Nothing
        Me.txtDatumStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumStart.SelectOnFocus = True
        Me.txtDatumStart.SelectSQL = ""
        Me.txtDatumStart.Size = New System.Drawing.Size(547, 21)
        Me.txtDatumStart.TabIndex = 2
        Me.txtDatumStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumStart.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDatumStart.TextColor = System.Drawing.Color.Black
        Me.txtDatumStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDatumStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumStart.Value = ""
        Me.txtDatumStart.ValueMember = ""
        '
        'txtGUIDLizenz
        '
        Me.txtGUIDLizenz.AllowedChars = ""
        Me.txtGUIDLizenz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDLizenz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDLizenz.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDLizenz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtGUIDLizenz.ButtonTabStop = False
        Me.txtGUIDLizenz.ButtonToolTip = ""
        Me.txtGUIDLizenz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDLizenz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGUIDLizenz.ContextMenuInt = Nothing
        Me.txtGUIDLizenz.DisplayMember = ""
        Me.txtGUIDLizenz.DisplayText = ""
        Me.txtGUIDLizenz.EingabeToolTip = ""
        Me.txtGUIDLizenz.Einheit = "Label1"
        Me.txtGUIDLizenz.EinheitWidth = 30
        Me.txtGUIDLizenz.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDLizenz.IsButtonEnabled = True
        Me.txtGUIDLizenz.IsButtonVisible = False
        Me.txtGUIDLizenz.IsCheckForDistinctValues = True
        Me.txtGUIDLizenz.IsCheckForListItems = False
        Me.txtGUIDLizenz.IsDisableEvents = False
        Me.txtGUIDLizenz.IsEinheitVisible = False
        Me.txtGUIDLizenz.IsLabelBold = False
        Me.txtGUIDLizenz.IsLabelVisible = True
        Me.txtGUIDLizenz.IsMultiLine = False
        Me.txtGUIDLizenz.IsReadOnly = True
        Me.txtGUIDLizenz.IsShowActiveBackColor = False
        Me.txtGUIDLizenz.IsSorted = True
        Me.txtGUIDLizenz.Label = "GUID-Lizenz"
        Me.txtGUIDLizenz.LabelWidth = 150
        Me.txtGUIDLizenz.Location = New System.Drawing.Point(9, 9)
        Me.txtGUIDLizenz.MaxLength = 32767
        Me.txtGUIDLizenz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDLizenz.Name = "txtGUIDLizenz"
        Me.txtGUIDLizenz.OLEDBConnection = Nothing
        Me.txtGUIDLizenz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDLizenz.SelectOnFocus = True
        Me.txtGUIDLizenz.SelectSQL = ""
        Me.txtGUIDLizenz.Size = New System.Drawing.Size(547, 21)
        Me.txtGUIDLizenz.TabIndex = 0
        Me.txtGUIDLizenz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDLizenz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDLizenz.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtGUIDLizenz.TextColor = System.Drawing.Color.Black
        Me.txtGUIDLizenz.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGUIDLizenz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDLizenz.Value = ""
        Me.txtGUIDLizenz.ValueMember = ""
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AllowedChars = "0123456789."
        Me.txtDatumEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtDatumEnde.ButtonTabStop = False
        Me.txtDatumEnde.ButtonToolTip = ""
        Me.txtDatumEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDatumEnde.ContextMenuInt = Nothing
        Me.txtDatumEnde.DisplayMember = ""
        Me.txtDatumEnde.DisplayText = ""
        Me.txtDatumEnde.EingabeToolTip = ""
        Me.txtDatumEnde.Einheit = "Label1"
        Me.txtDatumEnde.EinheitWidth = 30
        Me.txtDatumEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumEnde.IsButtonEnabled = True
        Me.txtDatumEnde.IsButtonVisible = True
        Me.txtDatumEnde.IsCheckForDistinctValues = True
        Me.txtDatumEnde.IsCheckForListItems = False
        Me.txtDatumEnde.IsDisableEvents = False
        Me.txtDatumEnde.IsEinheitVisible = False
        Me.txtDatumEnde.IsLabelBold = False
        Me.txtDatumEnde.IsLabelVisible = True
        Me.txtDatumEnde.IsMultiLine = False
        Me.txtDatumEnde.IsReadOnly = False
        Me.txtDatumEnde.IsShowActiveBackColor = False
        Me.txtDatumEnde.IsSorted = True
        Me.txtDatumEnde.Label = "Gültig bis"
        Me.txtDatumEnde.LabelWidth = 150
        Me.txtDatumEnde.Location = New System.Drawing.Point(9, 63)
        Me.txtDatumEnde.MaxLength = 10
        Me.txtDatumEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.OLEDBConnection = Nothing
        Me.txtDatumEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumEnde.SelectOnFocus = True
        Me.txtDatumEnde.SelectSQL = ""
        Me.txtDatumEnde.Size = New System.Drawing.Size(547, 21)
        Me.txtDatumEnde.TabIndex = 3
        Me.txtDatumEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumEnde.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDatumEnde.TextColor = System.Drawing.Color.Black
        Me.txtDatumEnde.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDatumEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumEnde.Value = ""
        Me.txtDatumEnde.ValueMember = ""
        '
        'txtBundesland
        '
        Me.txtBundesland.AllowedChars = ""
        Me.txtBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBundesland.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBundesland.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBundesland.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBundesland.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtBundesland.ButtonTabStop = False
        Me.txtBundesland.ButtonToolTip = ""
        Me.txtBundesland.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBundesland.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBundesland.ContextMenuInt = Nothing
        Me.txtBundesland.DisplayMember = ""
        Me.txtBundesland.DisplayText = ""
        Me.txtBundesland.EingabeToolTip = ""
        Me.txtBundesland.Einheit = "Label1"
        Me.txtBundesland.EinheitWidth = 30
        Me.txtBundesland.ForeColor = System.Drawing.Color.Coral
        Me.txtBundesland.IsButtonEnabled = True
        Me.txtBundesland.IsButtonVisible = False
        Me.txtBundesland.IsCheckForDistinctValues = True
        Me.txtBundesland.IsCheckForListItems = False
        Me.txtBundesland.IsDisableEvents = False
        Me.txtBundesland.IsEinheitVisible = False
        Me.txtBundesland.IsLabelBold = False
        Me.txtBundesland.IsLabelVisible = True
        Me.txtBundesland.IsMultiLine = False
        Me.txtBundesland.IsReadOnly = False
        Me.txtBundesland.IsShowActiveBackColor = False
        Me.txtBundesland.IsSorted = True
        Me.txtBundesland.Label = "Bundesland"
        Me.txtBundesland.LabelWidth = 150
        Me.txtBundesland.Location = New System.Drawing.Point(9, 90)
        Me.txtBundesland.MaxLength = 0
        Me.txtBundesland.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBundesland.Name = "txtBundesland"
        Me.txtBundesland.OLEDBConnection = Nothing
        Me.txtBundesland.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBundesland.SelectOnFocus = True
        Me.txtBundesland.SelectSQL = ""
        Me.txtBundesland.Size = New System.Drawing.Size(547, 21)
        Me.txtBundesland.TabIndex = 4
        Me.txtBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBundesland.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBundesland.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBundesland.TextColor = System.Drawing.Color.Black
        Me.txtBundesland.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBundesland.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtBundesland.Value = ""
        Me.txtBundesland.ValueMember = ""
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 251)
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
        Me.FormFooter.Size = New System.Drawing.Size(565, 38)
        Me.FormFooter.TabIndex = 10
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtGUIDLizenz)
        Me.KryptonPanel1.Controls.Add(Me.txtDatumStart)
        Me.KryptonPanel1.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel1.Controls.Add(Me.txtDatumEnde)
        Me.KryptonPanel1.Controls.Add(Me.txtBundesland)
        Me.KryptonPanel1.Controls.Add(Me.FormFooter)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(565, 289)
        Me.KryptonPanel1.TabIndex = 12
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(565, 31)
        Me.Header.TabIndex = 16
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Lizenz bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'frmEditLizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 320)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditLizenz"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatumStart As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGUIDLizenz As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatumEnde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBundesland As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader

End Class
