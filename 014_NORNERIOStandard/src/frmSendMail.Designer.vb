<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendMail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtEmpfaengerAdress = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtContent = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txtAttachment = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtSubject = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtEmpfaengerName = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cmdSendMail = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.txtEmpfaengerAdress)
        Me.KryptonPanel.Controls.Add(Me.txtContent)
        Me.KryptonPanel.Controls.Add(Me.txtAttachment)
        Me.KryptonPanel.Controls.Add(Me.txtSubject)
        Me.KryptonPanel.Controls.Add(Me.txtEmpfaengerName)
        Me.KryptonPanel.Controls.Add(Me.cmdSendMail)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(671, 523)
        Me.KryptonPanel.TabIndex = 1
        '
        'txtEmpfaengerAdress
        '
        Me.txtEmpfaengerAdress.AllowedChars = ""
        Me.txtEmpfaengerAdress.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmpfaengerAdress.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEmpfaengerAdress.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtEmpfaengerAdress.ButtonTabStop = False
        Me.txtEmpfaengerAdress.ButtonToolTip = ""
        Me.txtEmpfaengerAdress.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Suggest
        Me.txtEmpfaengerAdress.Datasource = Nothing
        Me.txtEmpfaengerAdress.DisplayMember = ""
        Me.txtEmpfaengerAdress.DisplayText = ""
        Me.txtEmpfaengerAdress.EingabeToolTip = ""
        Me.txtEmpfaengerAdress.IsButtonEnabled = False
        Me.txtEmpfaengerAdress.IsButtonVisible = False
        Me.txtEmpfaengerAdress.IsCheckForDistinctValues = True
        Me.txtEmpfaengerAdress.IsCheckForListItems = False
        Me.txtEmpfaengerAdress.IsLabelBold = False
        Me.txtEmpfaengerAdress.IsLabelVisible = True
        Me.txtEmpfaengerAdress.IsMultiLine = False
        Me.txtEmpfaengerAdress.IsReadOnly = False
        Me.txtEmpfaengerAdress.IsShowActiveBackColor = False
        Me.txtEmpfaengerAdress.IsSorted = True
        Me.txtEmpfaengerAdress.Label = "E-Mail Adresse"
        Me.txtEmpfaengerAdress.LabelWidth = 100
        Me.txtEmpfaengerAdress.Location = New System.Drawing.Point(113, 39)
        Me.txtEmpfaengerAdress.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEmpfaengerAdress.MaxLength = 32767
        Me.txtEmpfaengerAdress.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEmpfaengerAdress.Name = "txtEmpfaengerAdress"
        Me.txtEmpfaengerAdress.OLEDBConnection = Nothing
        Me.txtEmpfaengerAdress.SelectOnFocus = True
        Me.txtEmpfaengerAdress.SelectSQL = ""
        Me.txtEmpfaengerAdress.Size = New System.Drawing.Size(548, 21)
        Me.txtEmpfaengerAdress.TabIndex = 1
        Me.txtEmpfaengerAdress.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEmpfaengerAdress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmpfaengerAdress.TextBackColor = System.Drawing.Color.White
        Me.txtEmpfaengerAdress.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.EMail
        Me.txtEmpfaengerAdress.UseSystemPasswortChar = False
        Me.txtEmpfaengerAdress.Value = ""
        Me.txtEmpfaengerAdress.ValueMember = ""
        '
        'txtContent
        '
        Me.txtContent.Location = New System.Drawing.Point(12, 126)
        Me.txtContent.Multiline = True
        Me.txtContent.Name = "txtContent"
        Me.txtContent.Size = New System.Drawing.Size(649, 385)
        Me.txtContent.TabIndex = 4
        '
        'txtAttachment
        '
        Me.txtAttachment.AllowedChars = ""
        Me.txtAttachment.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAttachment.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAttachment.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtAttachment.ButtonTabStop = False
        Me.txtAttachment.ButtonToolTip = ""
        Me.txtAttachment.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Suggest
        Me.txtAttachment.Datasource = Nothing
        Me.txtAttachment.DisplayMember = ""
        Me.txtAttachment.DisplayText = ""
        Me.txtAttachment.EingabeToolTip = ""
        Me.txtAttachment.IsButtonEnabled = False
        Me.txtAttachment.IsButtonVisible = False
        Me.txtAttachment.IsCheckForDistinctValues = True
        Me.txtAttachment.IsCheckForListItems = False
        Me.txtAttachment.IsLabelBold = False
        Me.txtAttachment.IsLabelVisible = True
        Me.txtAttachment.IsMultiLine = False
        Me.txtAttachment.IsReadOnly = True
        Me.txtAttachment.IsShowActiveBackColor = False
        Me.txtAttachment.IsSorted = True
        Me.txtAttachment.Label = "Anhang"
        Me.txtAttachment.LabelWidth = 100
        Me.txtAttachment.Location = New System.Drawing.Point(113, 93)
        Me.txtAttachment.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAttachment.MaxLength = 32767
        Me.txtAttachment.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAttachment.Name = "txtAttachment"
        Me.txtAttachment.OLEDBConnection = Nothing
        Me.txtAttachment.SelectOnFocus = True
        Me.txtAttachment.SelectSQL = ""
        Me.txtAttachment.Size = New System.Drawing.Size(548, 21)
        Me.txtAttachment.TabIndex = 3
        Me.txtAttachment.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAttachment.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAttachment.TextBackColor = System.Drawing.Color.White
        Me.txtAttachment.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.EMail
        Me.txtAttachment.UseSystemPasswortChar = False
        Me.txtAttachment.Value = ""
        Me.txtAttachment.ValueMember = ""
        '
        'txtSubject
        '
        Me.txtSubject.AllowedChars = ""
        Me.txtSubject.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubject.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSubject.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtSubject.ButtonTabStop = False
        Me.txtSubject.ButtonToolTip = ""
        Me.txtSubject.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Suggest
        Me.txtSubject.Datasource = Nothing
        Me.txtSubject.DisplayMember = ""
        Me.txtSubject.DisplayText = ""
        Me.txtSubject.EingabeToolTip = ""
        Me.txtSubject.IsButtonEnabled = False
        Me.txtSubject.IsButtonVisible = False
        Me.txtSubject.IsCheckForDistinctValues = True
        Me.txtSubject.IsCheckForListItems = False
        Me.txtSubject.IsLabelBold = False
        Me.txtSubject.IsLabelVisible = True
        Me.txtSubject.IsMultiLine = False
        Me.txtSubject.IsReadOnly = False
        Me.txtSubject.IsShowActiveBackColor = False
        Me.txtSubject.IsSorted = True
        Me.txtSubject.Label = "Betreff"
        Me.txtSubject.LabelWidth = 100
        Me.txtSubject.Location = New System.Drawing.Point(113, 66)
        Me.txtSubject.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSubject.MaxLength = 32767
        Me.txtSubject.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.OLEDBConnection = Nothing
        Me.txtSubject.SelectOnFocus = True
        Me.txtSubject.SelectSQL = ""
        Me.txtSubject.Size = New System.Drawing.Size(548, 21)
        Me.txtSubject.TabIndex = 2
        Me.txtSubject.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubject.TextBackColor = System.Drawing.Color.White
        Me.txtSubject.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.EMail
        Me.txtSubject.UseSystemPasswortChar = False
        Me.txtSubject.Value = ""
        Me.txtSubject.ValueMember = ""
        '
        'txtEmpfaengerName
        '
        Me.txtEmpfaengerName.AllowedChars = ""
        Me.txtEmpfaengerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmpfaengerName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEmpfaengerName.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtEmpfaengerName.ButtonTabStop = False
        Me.txtEmpfaengerName.ButtonToolTip = ""
        Me.txtEmpfaengerName.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Suggest
        Me.txtEmpfaengerName.Datasource = Nothing
        Me.txtEmpfaengerName.DisplayMember = ""
        Me.txtEmpfaengerName.DisplayText = ""
        Me.txtEmpfaengerName.EingabeToolTip = ""
        Me.txtEmpfaengerName.IsButtonEnabled = False
        Me.txtEmpfaengerName.IsButtonVisible = False
        Me.txtEmpfaengerName.IsCheckForDistinctValues = True
        Me.txtEmpfaengerName.IsCheckForListItems = False
        Me.txtEmpfaengerName.IsLabelBold = False
        Me.txtEmpfaengerName.IsLabelVisible = True
        Me.txtEmpfaengerName.IsMultiLine = False
        Me.txtEmpfaengerName.IsReadOnly = False
        Me.txtEmpfaengerName.IsShowActiveBackColor = False
        Me.txtEmpfaengerName.IsSorted = True
        Me.txtEmpfaengerName.Label = "Empfänger"
        Me.txtEmpfaengerName.LabelWidth = 100
        Me.txtEmpfaengerName.Location = New System.Drawing.Point(113, 12)
        Me.txtEmpfaengerName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEmpfaengerName.MaxLength = 32767
        Me.txtEmpfaengerName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEmpfaengerName.Name = "txtEmpfaengerName"
        Me.txtEmpfaengerName.OLEDBConnection = Nothing
        Me.txtEmpfaengerName.SelectOnFocus = True
        Me.txtEmpfaengerName.SelectSQL = ""
        Me.txtEmpfaengerName.Size = New System.Drawing.Size(548, 21)
        Me.txtEmpfaengerName.TabIndex = 0
        Me.txtEmpfaengerName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEmpfaengerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmpfaengerName.TextBackColor = System.Drawing.Color.White
        Me.txtEmpfaengerName.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.EMail
        Me.txtEmpfaengerName.UseSystemPasswortChar = False
        Me.txtEmpfaengerName.Value = ""
        Me.txtEmpfaengerName.ValueMember = ""
        '
        'cmdSendMail
        '
        Me.cmdSendMail.Location = New System.Drawing.Point(12, 12)
        Me.cmdSendMail.Name = "cmdSendMail"
        Me.cmdSendMail.Size = New System.Drawing.Size(97, 102)
        Me.cmdSendMail.TabIndex = 5
        Me.cmdSendMail.Values.Image = Global.NORNERIO.Standard.My.Resources.Resources.mail2
        Me.cmdSendMail.Values.Text = "Senden"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmSendMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 523)
        Me.Controls.Add(Me.KryptonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendMail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E-Mail versenden"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents txtContent As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtAttachment As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtSubject As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtEmpfaengerName As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cmdSendMail As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtEmpfaengerAdress As NORNERIO.Standard.Controls.EingabeStyle
End Class
