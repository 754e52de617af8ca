<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.optWindows = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.cboUserName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPassword = New NORNERIO.Standard.Controls.Eingabe()
        Me.optDataBase = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.Panel.SuspendLayout()
        Me.HeaderGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.HeaderGroup)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(405, 153)
        Me.KryptonPanel1.TabIndex = 12
        '
        'HeaderGroup
        '
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroup.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGroup.HeaderVisibleSecondary = False
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroup.Name = "HeaderGroup"
        '
        'HeaderGroup.Panel
        '
        Me.HeaderGroup.Panel.Controls.Add(Me.optWindows)
        Me.HeaderGroup.Panel.Controls.Add(Me.cboUserName)
        Me.HeaderGroup.Panel.Controls.Add(Me.txtPassword)
        Me.HeaderGroup.Panel.Controls.Add(Me.optDataBase)
        Me.HeaderGroup.Size = New System.Drawing.Size(405, 153)
        Me.HeaderGroup.TabIndex = 0
        Me.HeaderGroup.ValuesPrimary.Heading = "Anmeldeinformationen"
        Me.HeaderGroup.ValuesPrimary.Image = Nothing
        '
        'optWindows
        '
        Me.optWindows.Location = New System.Drawing.Point(11, 13)
        Me.optWindows.Name = "optWindows"
        Me.optWindows.Size = New System.Drawing.Size(172, 20)
        Me.optWindows.TabIndex = 0
        Me.optWindows.Values.Text = "Windows-Authentifizierung"
        '
        'cboUserName
        '
        Me.cboUserName.AllowedChars = ""
        Me.cboUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.cboUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboUserName.ButtonTabStop = False
        Me.cboUserName.ButtonToolTip = ""
        Me.cboUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboUserName.ContextMenuInt = Nothing
        Me.cboUserName.DisplayMember = ""
        Me.cboUserName.DisplayText = ""
        Me.cboUserName.EingabeToolTip = ""
        Me.cboUserName.Einheit = "Label1"
        Me.cboUserName.EinheitWidth = 30
        Me.cboUserName.ForeColor = System.Drawing.Color.Coral
        Me.cboUserName.IsButtonEnabled = True
        Me.cboUserName.IsButtonVisible = False
        Me.cboUserName.IsCheckForDistinctValues = True
        Me.cboUserName.IsCheckForListItems = False
        Me.cboUserName.IsDisableEvents = False
        Me.cboUserName.IsEinheitVisible = False
        Me.cboUserName.IsLabelBold = False
        Me.cboUserName.IsLabelVisible = True
        Me.cboUserName.IsMultiLine = False
        Me.cboUserName.IsReadOnly = False
        Me.cboUserName.IsShowActiveBackColor = False
        Me.cboUserName.IsSorted = True
        Me.cboUserName.Label = "Benutzername"
        Me.cboUserName.LabelWidth = 100
        Me.cboUserName.Location = New System.Drawing.Point(39, 68)
        Me.cboUserName.Margin = New System.Windows.Forms.Padding(1)
        Me.cboUserName.MaxLength = 0
        Me.cboUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.OLEDBConnection = Nothing
        Me.cboUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboUserName.SelectOnFocus = True
        Me.cboUserName.SelectSQL = ""
        Me.cboUserName.Size = New System.Drawing.Size(353, 21)
        Me.cboUserName.TabIndex = 2
        Me.cboUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.cboUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboUserName.TextBackColor = System.Drawing.Color.White
        Me.cboUserName.TextColor = System.Drawing.Color.Black
        Me.cboUserName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboUserName.Value = ""
        Me.cboUserName.ValueMember = ""
        '
        'txtPassword
        '
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPassword.ButtonTabStop = False
        Me.txtPassword.ButtonToolTip = ""
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPassword.ContextMenuInt = Nothing
        Me.txtPassword.DisplayMember = ""
        Me.txtPassword.DisplayText = ""
        Me.txtPassword.EingabeToolTip = ""
        Me.txtPassword.Einheit = "Label1"
        Me.txtPassword.EinheitWidth = 30
        Me.txtPassword.ForeColor = System.Drawing.Color.Coral
        Me.txtPassword.IsButtonEnabled = True
        Me.txtPassword.IsButtonVisible = False
        Me.txtPassword.IsCheckForDistinctValues = True
        Me.txtPassword.IsCheckForListItems = False
        Me.txtPassword.IsDisableEvents = False
        Me.txtPassword.IsEinheitVisible = False
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = True
        Me.txtPassword.IsMultiLine = False
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.IsShowActiveBackColor = False
        Me.txtPassword.IsSorted = True
        Me.txtPassword.Label = "Kennwort"
        Me.txtPassword.LabelWidth = 100
        Me.txtPassword.Location = New System.Drawing.Point(39, 95)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.OLEDBConnection = Nothing
        Me.txtPassword.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.SelectSQL = ""
        Me.txtPassword.Size = New System.Drawing.Size(353, 21)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.TextBackColor = System.Drawing.Color.White
        Me.txtPassword.TextColor = System.Drawing.Color.Black
        Me.txtPassword.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtPassword.Value = ""
        Me.txtPassword.ValueMember = ""
        '
        'optDataBase
        '
        Me.optDataBase.Location = New System.Drawing.Point(11, 39)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Size = New System.Drawing.Size(181, 20)
        Me.optDataBase.TabIndex = 1
        Me.optDataBase.Values.Text = "Datenbank-Authentifizierung"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 153)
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
        Me.FormFooter.Size = New System.Drawing.Size(405, 38)
        Me.FormFooter.TabIndex = 0
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 191)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzeranmeldung"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.Panel.ResumeLayout(False)
        Me.HeaderGroup.Panel.PerformLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtPassword As Standard.Controls.Eingabe
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents HeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents optWindows As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents cboUserName As Standard.Controls.Eingabe
    Friend WithEvents optDataBase As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
End Class
