Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginBenutzerkonto
    Inherits KryptonForm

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
        Me.HeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lblCaption = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtUserName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPassword = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.Panel.SuspendLayout()
        Me.HeaderGroup.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 130)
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
        Me.FormFooter.Size = New System.Drawing.Size(451, 38)
        Me.FormFooter.TabIndex = 1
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
        Me.HeaderGroup.Panel.Controls.Add(Me.lblCaption)
        Me.HeaderGroup.Panel.Controls.Add(Me.txtUserName)
        Me.HeaderGroup.Panel.Controls.Add(Me.txtPassword)
        Me.HeaderGroup.Size = New System.Drawing.Size(451, 130)
        Me.HeaderGroup.TabIndex = 2
        Me.HeaderGroup.ValuesPrimary.Heading = "Zugangsdaten"
        Me.HeaderGroup.ValuesPrimary.Image = Nothing
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(11, 12)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(413, 20)
        Me.lblCaption.TabIndex = 4
        Me.lblCaption.Values.Text = "Bitte geben Sie Ihre Zugangsdaten für das MultiBaseCS Benutzerkonto an."
        '
        'txtUserName
        '
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtUserName.ButtonTabStop = False
        Me.txtUserName.ButtonToolTip = ""
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtUserName.ContextMenuInt = Nothing
        Me.txtUserName.DisplayMember = ""
        Me.txtUserName.DisplayText = ""
        Me.txtUserName.DropDownWidth = CType(80, Long)
        Me.txtUserName.EingabeToolTip = ""
        Me.txtUserName.Einheit = "Label1"
        Me.txtUserName.EinheitWidth = CType(30, Long)
        Me.txtUserName.ForeColor = System.Drawing.Color.Coral
        Me.txtUserName.IsButtonEnabled = True
        Me.txtUserName.IsButtonVisible = False
        Me.txtUserName.IsCheckForDistinctValues = True
        Me.txtUserName.IsCheckForListItems = False
        Me.txtUserName.IsDisableEvents = False
        Me.txtUserName.IsEinheitVisible = False
        Me.txtUserName.IsLabelBold = False
        Me.txtUserName.IsLabelVisible = True
        Me.txtUserName.IsMultiLine = False
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.IsShowActiveBackColor = False
        Me.txtUserName.IsShowReadOnlyBackColor = True
        Me.txtUserName.IsSorted = True
        Me.txtUserName.IsUseAdjustWidthComboBox = True
        Me.txtUserName.Label = "Benutzername"
        Me.txtUserName.LabelWidth = CType(100.0!, Single)
        Me.txtUserName.Location = New System.Drawing.Point(11, 42)
        Me.txtUserName.MaxLength = CType(0, Long)
        Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.OLEDBConnection = Nothing
        Me.txtUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.SelectSQL = ""
        Me.txtUserName.Size = New System.Drawing.Size(427, 21)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.TagExt = Nothing
        Me.txtUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.TextBackColor = System.Drawing.Color.White
        Me.txtUserName.TextColor = System.Drawing.Color.Black
        Me.txtUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserName.Value = ""
        Me.txtUserName.ValueMember = ""
        '
        'txtPassword
        '
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPassword.ButtonTabStop = False
        Me.txtPassword.ButtonToolTip = ""
        Me.txtPassword.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPassword.ContextMenuInt = Nothing
        Me.txtPassword.DisplayMember = ""
        Me.txtPassword.DisplayText = ""
        Me.txtPassword.DropDownWidth = CType(80, Long)
        Me.txtPassword.EingabeToolTip = ""
        Me.txtPassword.Einheit = "Label1"
        Me.txtPassword.EinheitWidth = CType(30, Long)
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
        Me.txtPassword.IsShowReadOnlyBackColor = True
        Me.txtPassword.IsSorted = True
        Me.txtPassword.IsUseAdjustWidthComboBox = True
        Me.txtPassword.Label = "Kennwort"
        Me.txtPassword.LabelWidth = CType(100.0!, Single)
        Me.txtPassword.Location = New System.Drawing.Point(11, 69)
        Me.txtPassword.MaxLength = CType(0, Long)
        Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.OLEDBConnection = Nothing
        Me.txtPassword.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.SelectSQL = ""
        Me.txtPassword.Size = New System.Drawing.Size(427, 21)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.TagExt = Nothing
        Me.txtPassword.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.TextBackColor = System.Drawing.Color.White
        Me.txtPassword.TextColor = System.Drawing.Color.Black
        Me.txtPassword.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPassword.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtPassword.Value = ""
        Me.txtPassword.ValueMember = ""
        '
        'frmLoginBenutzerkonto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 168)
        Me.Controls.Add(Me.HeaderGroup)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoginBenutzerkonto"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS Benutzerkonto"
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.Panel.ResumeLayout(False)
        Me.HeaderGroup.Panel.PerformLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderGroup As KryptonHeaderGroup
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblCaption As KryptonLabel
End Class
