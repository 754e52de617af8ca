<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBatBase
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
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkSMTPSendCopyToSender = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseSMTP = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtSMTPPassword = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSMTPUsername = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSMTPServer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSMTPSenderAdress = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSMTPSenderName = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkBZustand = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBQuartiertyp = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBBiotop = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBHabitat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBGeschlecht = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtEMailBody = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEMailBetreff = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnschrift = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkBQuartier = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWQuartier = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWOrt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWDatum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkWFinder = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkCountRingnummer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBAlter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBArt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBOrt = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkBDatum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.ButtonSpecAny2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkBBeringer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.PanelMain.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(767, 1222)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkSMTPSendCopyToSender)
        Me.GroupPanel.Controls.Add(Me.chkUseSMTP)
        Me.GroupPanel.Controls.Add(Me.txtSMTPPassword)
        Me.GroupPanel.Controls.Add(Me.txtSMTPUsername)
        Me.GroupPanel.Controls.Add(Me.txtSMTPServer)
        Me.GroupPanel.Controls.Add(Me.txtSMTPSenderAdress)
        Me.GroupPanel.Controls.Add(Me.txtSMTPSenderName)
        Me.GroupPanel.Controls.Add(Me.chkBZustand)
        Me.GroupPanel.Controls.Add(Me.chkBQuartiertyp)
        Me.GroupPanel.Controls.Add(Me.chkBBiotop)
        Me.GroupPanel.Controls.Add(Me.chkBReproduktion)
        Me.GroupPanel.Controls.Add(Me.chkBHabitat)
        Me.GroupPanel.Controls.Add(Me.chkBGeschlecht)
        Me.GroupPanel.Controls.Add(Me.txtEMailBody)
        Me.GroupPanel.Controls.Add(Me.txtEMailBetreff)
        Me.GroupPanel.Controls.Add(Me.txtAnschrift)
        Me.GroupPanel.Controls.Add(Me.chkBQuartier)
        Me.GroupPanel.Controls.Add(Me.chkWQuartier)
        Me.GroupPanel.Controls.Add(Me.chkWOrt)
        Me.GroupPanel.Controls.Add(Me.chkWDatum)
        Me.GroupPanel.Controls.Add(Me.chkWFinder)
        Me.GroupPanel.Controls.Add(Me.chkCountRingnummer)
        Me.GroupPanel.Controls.Add(Me.chkBAlter)
        Me.GroupPanel.Controls.Add(Me.chkBArt)
        Me.GroupPanel.Controls.Add(Me.chkBOrt)
        Me.GroupPanel.Controls.Add(Me.chkBDatum)
        Me.GroupPanel.Controls.Add(Me.Header5)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.chkBBeringer)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(767, 1217)
        Me.GroupPanel.TabIndex = 1
        '
        'chkSMTPSendCopyToSender
        '
        Me.chkSMTPSendCopyToSender.Location = New System.Drawing.Point(20, 1040)
        Me.chkSMTPSendCopyToSender.Name = "chkSMTPSendCopyToSender"
        Me.chkSMTPSendCopyToSender.Size = New System.Drawing.Size(253, 20)
        Me.chkSMTPSendCopyToSender.TabIndex = 26
        Me.chkSMTPSendCopyToSender.Tag = "NoHome"
        Me.chkSMTPSendCopyToSender.Values.Text = "Kopie der E-Mail an den Absender senden"
        '
        'chkUseSMTP
        '
        Me.chkUseSMTP.Location = New System.Drawing.Point(20, 1015)
        Me.chkUseSMTP.Name = "chkUseSMTP"
        Me.chkUseSMTP.Size = New System.Drawing.Size(173, 20)
        Me.chkUseSMTP.TabIndex = 25
        Me.chkUseSMTP.Tag = "NoHome"
        Me.chkUseSMTP.Values.Text = "E-Mail per SMTP versenden"
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.AllowedChars = ""
        Me.txtSMTPPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTPPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSMTPPassword.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSMTPPassword.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSMTPPassword.ButtonTabStop = False
        Me.txtSMTPPassword.ButtonToolTip = ""
        Me.txtSMTPPassword.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSMTPPassword.ContextMenuInt = Nothing
        Me.txtSMTPPassword.DisplayText = ""
        Me.txtSMTPPassword.EingabeToolTip = ""
        Me.txtSMTPPassword.ForeColor = System.Drawing.Color.Coral
        Me.txtSMTPPassword.IsButtonEnabled = True
        Me.txtSMTPPassword.IsButtonVisible = False
        Me.txtSMTPPassword.IsCheckForDistinctValues = False
        Me.txtSMTPPassword.IsCheckForListItems = False
        Me.txtSMTPPassword.IsDisableEvents = False
        Me.txtSMTPPassword.IsLabelBold = False
        Me.txtSMTPPassword.IsLabelVisible = True
        Me.txtSMTPPassword.IsMultiLine = False
        Me.txtSMTPPassword.IsReadOnly = False
        Me.txtSMTPPassword.IsShowActiveBackColor = False
        Me.txtSMTPPassword.IsSorted = False
        Me.txtSMTPPassword.Label = "Kennwort"
        Me.txtSMTPPassword.LabelWidth = 120
        Me.txtSMTPPassword.Location = New System.Drawing.Point(20, 1181)
        Me.txtSMTPPassword.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSMTPPassword.MaxLength = 32767
        Me.txtSMTPPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.OLEDBConnection = Nothing
        Me.txtSMTPPassword.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSMTPPassword.SelectOnFocus = True
        Me.txtSMTPPassword.SelectSQL = ""
        Me.txtSMTPPassword.Size = New System.Drawing.Size(727, 21)
        Me.txtSMTPPassword.TabIndex = 31
        Me.txtSMTPPassword.Tag = "NoHome"
        Me.txtSMTPPassword.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSMTPPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPPassword.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSMTPPassword.TextColor = System.Drawing.Color.Black
        Me.txtSMTPPassword.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSMTPPassword.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtSMTPPassword.Value = ""
        '
        'txtSMTPUsername
        '
        Me.txtSMTPUsername.AllowedChars = ""
        Me.txtSMTPUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTPUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPUsername.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSMTPUsername.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSMTPUsername.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSMTPUsername.ButtonTabStop = False
        Me.txtSMTPUsername.ButtonToolTip = ""
        Me.txtSMTPUsername.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSMTPUsername.ContextMenuInt = Nothing
        Me.txtSMTPUsername.DisplayText = ""
        Me.txtSMTPUsername.EingabeToolTip = ""
        Me.txtSMTPUsername.ForeColor = System.Drawing.Color.Coral
        Me.txtSMTPUsername.IsButtonEnabled = True
        Me.txtSMTPUsername.IsButtonVisible = False
        Me.txtSMTPUsername.IsCheckForDistinctValues = False
        Me.txtSMTPUsername.IsCheckForListItems = False
        Me.txtSMTPUsername.IsDisableEvents = False
        Me.txtSMTPUsername.IsLabelBold = False
        Me.txtSMTPUsername.IsLabelVisible = True
        Me.txtSMTPUsername.IsMultiLine = False
        Me.txtSMTPUsername.IsReadOnly = False
        Me.txtSMTPUsername.IsShowActiveBackColor = False
        Me.txtSMTPUsername.IsSorted = False
        Me.txtSMTPUsername.Label = "Benutzername"
        Me.txtSMTPUsername.LabelWidth = 120
        Me.txtSMTPUsername.Location = New System.Drawing.Point(20, 1154)
        Me.txtSMTPUsername.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSMTPUsername.MaxLength = 32767
        Me.txtSMTPUsername.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSMTPUsername.Name = "txtSMTPUsername"
        Me.txtSMTPUsername.OLEDBConnection = Nothing
        Me.txtSMTPUsername.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSMTPUsername.SelectOnFocus = True
        Me.txtSMTPUsername.SelectSQL = ""
        Me.txtSMTPUsername.Size = New System.Drawing.Size(727, 21)
        Me.txtSMTPUsername.TabIndex = 30
        Me.txtSMTPUsername.Tag = "NoHome"
        Me.txtSMTPUsername.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSMTPUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPUsername.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSMTPUsername.TextColor = System.Drawing.Color.Black
        Me.txtSMTPUsername.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSMTPUsername.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSMTPUsername.Value = ""
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.AllowedChars = ""
        Me.txtSMTPServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTPServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPServer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSMTPServer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSMTPServer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSMTPServer.ButtonTabStop = False
        Me.txtSMTPServer.ButtonToolTip = ""
        Me.txtSMTPServer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSMTPServer.ContextMenuInt = Nothing
        Me.txtSMTPServer.DisplayText = ""
        Me.txtSMTPServer.EingabeToolTip = ""
        Me.txtSMTPServer.ForeColor = System.Drawing.Color.Coral
        Me.txtSMTPServer.IsButtonEnabled = True
        Me.txtSMTPServer.IsButtonVisible = False
        Me.txtSMTPServer.IsCheckForDistinctValues = False
        Me.txtSMTPServer.IsCheckForListItems = False
        Me.txtSMTPServer.IsDisableEvents = False
        Me.txtSMTPServer.IsLabelBold = False
        Me.txtSMTPServer.IsLabelVisible = True
        Me.txtSMTPServer.IsMultiLine = False
        Me.txtSMTPServer.IsReadOnly = False
        Me.txtSMTPServer.IsShowActiveBackColor = False
        Me.txtSMTPServer.IsSorted = False
        Me.txtSMTPServer.Label = "SMTP-Server"
        Me.txtSMTPServer.LabelWidth = 120
        Me.txtSMTPServer.Location = New System.Drawing.Point(20, 1127)
        Me.txtSMTPServer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSMTPServer.MaxLength = 32767
        Me.txtSMTPServer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.OLEDBConnection = Nothing
        Me.txtSMTPServer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSMTPServer.SelectOnFocus = True
        Me.txtSMTPServer.SelectSQL = ""
        Me.txtSMTPServer.Size = New System.Drawing.Size(727, 21)
        Me.txtSMTPServer.TabIndex = 29
        Me.txtSMTPServer.Tag = "NoHome"
        Me.txtSMTPServer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSMTPServer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPServer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSMTPServer.TextColor = System.Drawing.Color.Black
        Me.txtSMTPServer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSMTPServer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSMTPServer.Value = ""
        '
        'txtSMTPSenderAdress
        '
        Me.txtSMTPSenderAdress.AllowedChars = ""
        Me.txtSMTPSenderAdress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTPSenderAdress.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPSenderAdress.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSMTPSenderAdress.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSMTPSenderAdress.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSMTPSenderAdress.ButtonTabStop = False
        Me.txtSMTPSenderAdress.ButtonToolTip = ""
        Me.txtSMTPSenderAdress.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSMTPSenderAdress.ContextMenuInt = Nothing
        Me.txtSMTPSenderAdress.DisplayText = ""
        Me.txtSMTPSenderAdress.EingabeToolTip = ""
        Me.txtSMTPSenderAdress.ForeColor = System.Drawing.Color.Coral
        Me.txtSMTPSenderAdress.IsButtonEnabled = True
        Me.txtSMTPSenderAdress.IsButtonVisible = False
        Me.txtSMTPSenderAdress.IsCheckForDistinctValues = False
        Me.txtSMTPSenderAdress.IsCheckForListItems = False
        Me.txtSMTPSenderAdress.IsDisableEvents = False
        Me.txtSMTPSenderAdress.IsLabelBold = False
        Me.txtSMTPSenderAdress.IsLabelVisible = True
        Me.txtSMTPSenderAdress.IsMultiLine = False
        Me.txtSMTPSenderAdress.IsReadOnly = False
        Me.txtSMTPSenderAdress.IsShowActiveBackColor = False
        Me.txtSMTPSenderAdress.IsSorted = False
        Me.txtSMTPSenderAdress.Label = "Absender-Adresse"
        Me.txtSMTPSenderAdress.LabelWidth = 120
        Me.txtSMTPSenderAdress.Location = New System.Drawing.Point(20, 1100)
        Me.txtSMTPSenderAdress.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSMTPSenderAdress.MaxLength = 32767
        Me.txtSMTPSenderAdress.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSMTPSenderAdress.Name = "txtSMTPSenderAdress"
        Me.txtSMTPSenderAdress.OLEDBConnection = Nothing
        Me.txtSMTPSenderAdress.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSMTPSenderAdress.SelectOnFocus = True
        Me.txtSMTPSenderAdress.SelectSQL = ""
        Me.txtSMTPSenderAdress.Size = New System.Drawing.Size(727, 21)
        Me.txtSMTPSenderAdress.TabIndex = 28
        Me.txtSMTPSenderAdress.Tag = "NoHome"
        Me.txtSMTPSenderAdress.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSMTPSenderAdress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPSenderAdress.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSMTPSenderAdress.TextColor = System.Drawing.Color.Black
        Me.txtSMTPSenderAdress.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSMTPSenderAdress.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSMTPSenderAdress.Value = ""
        '
        'txtSMTPSenderName
        '
        Me.txtSMTPSenderName.AllowedChars = ""
        Me.txtSMTPSenderName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTPSenderName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSMTPSenderName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSMTPSenderName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSMTPSenderName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSMTPSenderName.ButtonTabStop = False
        Me.txtSMTPSenderName.ButtonToolTip = ""
        Me.txtSMTPSenderName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSMTPSenderName.ContextMenuInt = Nothing
        Me.txtSMTPSenderName.DisplayText = ""
        Me.txtSMTPSenderName.EingabeToolTip = ""
        Me.txtSMTPSenderName.ForeColor = System.Drawing.Color.Coral
        Me.txtSMTPSenderName.IsButtonEnabled = True
        Me.txtSMTPSenderName.IsButtonVisible = False
        Me.txtSMTPSenderName.IsCheckForDistinctValues = False
        Me.txtSMTPSenderName.IsCheckForListItems = False
        Me.txtSMTPSenderName.IsDisableEvents = False
        Me.txtSMTPSenderName.IsLabelBold = False
        Me.txtSMTPSenderName.IsLabelVisible = True
        Me.txtSMTPSenderName.IsMultiLine = False
        Me.txtSMTPSenderName.IsReadOnly = False
        Me.txtSMTPSenderName.IsShowActiveBackColor = False
        Me.txtSMTPSenderName.IsSorted = False
        Me.txtSMTPSenderName.Label = "Absender"
        Me.txtSMTPSenderName.LabelWidth = 120
        Me.txtSMTPSenderName.Location = New System.Drawing.Point(20, 1073)
        Me.txtSMTPSenderName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSMTPSenderName.MaxLength = 32767
        Me.txtSMTPSenderName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSMTPSenderName.Name = "txtSMTPSenderName"
        Me.txtSMTPSenderName.OLEDBConnection = Nothing
        Me.txtSMTPSenderName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSMTPSenderName.SelectOnFocus = True
        Me.txtSMTPSenderName.SelectSQL = ""
        Me.txtSMTPSenderName.Size = New System.Drawing.Size(727, 21)
        Me.txtSMTPSenderName.TabIndex = 27
        Me.txtSMTPSenderName.Tag = "NoHome"
        Me.txtSMTPSenderName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSMTPSenderName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSMTPSenderName.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSMTPSenderName.TextColor = System.Drawing.Color.Black
        Me.txtSMTPSenderName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSMTPSenderName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSMTPSenderName.Value = ""
        '
        'chkBZustand
        '
        Me.chkBZustand.Location = New System.Drawing.Point(20, 351)
        Me.chkBZustand.Name = "chkBZustand"
        Me.chkBZustand.Size = New System.Drawing.Size(112, 20)
        Me.chkBZustand.TabIndex = 13
        Me.chkBZustand.Values.Text = "Zustand merken"
        '
        'chkBQuartiertyp
        '
        Me.chkBQuartiertyp.Location = New System.Drawing.Point(20, 325)
        Me.chkBQuartiertyp.Name = "chkBQuartiertyp"
        Me.chkBQuartiertyp.Size = New System.Drawing.Size(130, 20)
        Me.chkBQuartiertyp.TabIndex = 12
        Me.chkBQuartiertyp.Values.Text = "Quartiertyp merken"
        '
        'chkBBiotop
        '
        Me.chkBBiotop.Location = New System.Drawing.Point(20, 299)
        Me.chkBBiotop.Name = "chkBBiotop"
        Me.chkBBiotop.Size = New System.Drawing.Size(104, 20)
        Me.chkBBiotop.TabIndex = 11
        Me.chkBBiotop.Values.Text = "Biotop merken"
        '
        'chkBReproduktion
        '
        Me.chkBReproduktion.Location = New System.Drawing.Point(20, 273)
        Me.chkBReproduktion.Name = "chkBReproduktion"
        Me.chkBReproduktion.Size = New System.Drawing.Size(142, 20)
        Me.chkBReproduktion.TabIndex = 10
        Me.chkBReproduktion.Values.Text = "Reproduktion merken"
        '
        'chkBHabitat
        '
        Me.chkBHabitat.Location = New System.Drawing.Point(20, 247)
        Me.chkBHabitat.Name = "chkBHabitat"
        Me.chkBHabitat.Size = New System.Drawing.Size(108, 20)
        Me.chkBHabitat.TabIndex = 9
        Me.chkBHabitat.Values.Text = "Habitat merken"
        '
        'chkBGeschlecht
        '
        Me.chkBGeschlecht.Location = New System.Drawing.Point(20, 221)
        Me.chkBGeschlecht.Name = "chkBGeschlecht"
        Me.chkBGeschlecht.Size = New System.Drawing.Size(127, 20)
        Me.chkBGeschlecht.TabIndex = 8
        Me.chkBGeschlecht.Values.Text = "Geschlecht merken"
        '
        'txtEMailBody
        '
        Me.txtEMailBody.AllowedChars = ""
        Me.txtEMailBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMailBody.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEMailBody.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEMailBody.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEMailBody.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEMailBody.ButtonTabStop = False
        Me.txtEMailBody.ButtonToolTip = ""
        Me.txtEMailBody.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEMailBody.ContextMenuInt = Nothing
        Me.txtEMailBody.DisplayText = ""
        Me.txtEMailBody.EingabeToolTip = ""
        Me.txtEMailBody.ForeColor = System.Drawing.Color.Coral
        Me.txtEMailBody.IsButtonEnabled = True
        Me.txtEMailBody.IsButtonVisible = False
        Me.txtEMailBody.IsCheckForDistinctValues = False
        Me.txtEMailBody.IsCheckForListItems = False
        Me.txtEMailBody.IsDisableEvents = False
        Me.txtEMailBody.IsLabelBold = False
        Me.txtEMailBody.IsLabelVisible = True
        Me.txtEMailBody.IsMultiLine = True
        Me.txtEMailBody.IsReadOnly = False
        Me.txtEMailBody.IsShowActiveBackColor = False
        Me.txtEMailBody.IsSorted = False
        Me.txtEMailBody.Label = "Nachrichtentext"
        Me.txtEMailBody.LabelWidth = 120
        Me.txtEMailBody.Location = New System.Drawing.Point(20, 799)
        Me.txtEMailBody.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEMailBody.MaxLength = 32767
        Me.txtEMailBody.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEMailBody.Name = "txtEMailBody"
        Me.txtEMailBody.OLEDBConnection = Nothing
        Me.txtEMailBody.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEMailBody.SelectOnFocus = True
        Me.txtEMailBody.SelectSQL = ""
        Me.txtEMailBody.Size = New System.Drawing.Size(727, 150)
        Me.txtEMailBody.TabIndex = 23
        Me.txtEMailBody.Tag = "NoHome"
        Me.txtEMailBody.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEMailBody.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEMailBody.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtEMailBody.TextColor = System.Drawing.Color.Black
        Me.txtEMailBody.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEMailBody.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEMailBody.Value = ""
        '
        'txtEMailBetreff
        '
        Me.txtEMailBetreff.AllowedChars = ""
        Me.txtEMailBetreff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMailBetreff.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEMailBetreff.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEMailBetreff.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEMailBetreff.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEMailBetreff.ButtonTabStop = False
        Me.txtEMailBetreff.ButtonToolTip = ""
        Me.txtEMailBetreff.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEMailBetreff.ContextMenuInt = Nothing
        Me.txtEMailBetreff.DisplayText = ""
        Me.txtEMailBetreff.EingabeToolTip = ""
        Me.txtEMailBetreff.ForeColor = System.Drawing.Color.Coral
        Me.txtEMailBetreff.IsButtonEnabled = True
        Me.txtEMailBetreff.IsButtonVisible = False
        Me.txtEMailBetreff.IsCheckForDistinctValues = False
        Me.txtEMailBetreff.IsCheckForListItems = False
        Me.txtEMailBetreff.IsDisableEvents = False
        Me.txtEMailBetreff.IsLabelBold = False
        Me.txtEMailBetreff.IsLabelVisible = True
        Me.txtEMailBetreff.IsMultiLine = False
        Me.txtEMailBetreff.IsReadOnly = False
        Me.txtEMailBetreff.IsShowActiveBackColor = False
        Me.txtEMailBetreff.IsSorted = False
        Me.txtEMailBetreff.Label = "Betreff"
        Me.txtEMailBetreff.LabelWidth = 120
        Me.txtEMailBetreff.Location = New System.Drawing.Point(20, 773)
        Me.txtEMailBetreff.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEMailBetreff.MaxLength = 32767
        Me.txtEMailBetreff.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEMailBetreff.Name = "txtEMailBetreff"
        Me.txtEMailBetreff.OLEDBConnection = Nothing
        Me.txtEMailBetreff.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEMailBetreff.SelectOnFocus = True
        Me.txtEMailBetreff.SelectSQL = ""
        Me.txtEMailBetreff.Size = New System.Drawing.Size(727, 21)
        Me.txtEMailBetreff.TabIndex = 22
        Me.txtEMailBetreff.Tag = "NoHome"
        Me.txtEMailBetreff.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEMailBetreff.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEMailBetreff.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtEMailBetreff.TextColor = System.Drawing.Color.Black
        Me.txtEMailBetreff.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEMailBetreff.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEMailBetreff.Value = ""
        '
        'txtAnschrift
        '
        Me.txtAnschrift.AllowedChars = ""
        Me.txtAnschrift.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnschrift.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnschrift.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnschrift.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnschrift.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnschrift.ButtonTabStop = False
        Me.txtAnschrift.ButtonToolTip = ""
        Me.txtAnschrift.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnschrift.ContextMenuInt = Nothing
        Me.txtAnschrift.DisplayText = ""
        Me.txtAnschrift.EingabeToolTip = ""
        Me.txtAnschrift.ForeColor = System.Drawing.Color.Coral
        Me.txtAnschrift.IsButtonEnabled = True
        Me.txtAnschrift.IsButtonVisible = False
        Me.txtAnschrift.IsCheckForDistinctValues = False
        Me.txtAnschrift.IsCheckForListItems = False
        Me.txtAnschrift.IsDisableEvents = False
        Me.txtAnschrift.IsLabelBold = False
        Me.txtAnschrift.IsLabelVisible = False
        Me.txtAnschrift.IsMultiLine = True
        Me.txtAnschrift.IsReadOnly = False
        Me.txtAnschrift.IsShowActiveBackColor = False
        Me.txtAnschrift.IsSorted = False
        Me.txtAnschrift.Label = ""
        Me.txtAnschrift.LabelWidth = 120
        Me.txtAnschrift.Location = New System.Drawing.Point(20, 606)
        Me.txtAnschrift.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAnschrift.MaxLength = 32767
        Me.txtAnschrift.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnschrift.Name = "txtAnschrift"
        Me.txtAnschrift.OLEDBConnection = Nothing
        Me.txtAnschrift.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnschrift.SelectOnFocus = True
        Me.txtAnschrift.SelectSQL = ""
        Me.txtAnschrift.Size = New System.Drawing.Size(727, 100)
        Me.txtAnschrift.TabIndex = 20
        Me.txtAnschrift.Tag = "NoHome"
        Me.txtAnschrift.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnschrift.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnschrift.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAnschrift.TextColor = System.Drawing.Color.Black
        Me.txtAnschrift.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnschrift.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnschrift.Value = ""
        '
        'chkBQuartier
        '
        Me.chkBQuartier.Location = New System.Drawing.Point(20, 195)
        Me.chkBQuartier.Name = "chkBQuartier"
        Me.chkBQuartier.Size = New System.Drawing.Size(113, 20)
        Me.chkBQuartier.TabIndex = 7
        Me.chkBQuartier.Values.Text = "Quartier merken"
        '
        'chkWQuartier
        '
        Me.chkWQuartier.Location = New System.Drawing.Point(20, 517)
        Me.chkWQuartier.Name = "chkWQuartier"
        Me.chkWQuartier.Size = New System.Drawing.Size(113, 20)
        Me.chkWQuartier.TabIndex = 18
        Me.chkWQuartier.Values.Text = "Quartier merken"
        '
        'chkWOrt
        '
        Me.chkWOrt.Location = New System.Drawing.Point(20, 491)
        Me.chkWOrt.Name = "chkWOrt"
        Me.chkWOrt.Size = New System.Drawing.Size(111, 20)
        Me.chkWOrt.TabIndex = 17
        Me.chkWOrt.Values.Text = "Fundort merken"
        '
        'chkWDatum
        '
        Me.chkWDatum.Location = New System.Drawing.Point(20, 465)
        Me.chkWDatum.Name = "chkWDatum"
        Me.chkWDatum.Size = New System.Drawing.Size(167, 20)
        Me.chkWDatum.TabIndex = 16
        Me.chkWDatum.Values.Text = "Wiederfunddatum merken"
        '
        'chkWFinder
        '
        Me.chkWFinder.Location = New System.Drawing.Point(20, 439)
        Me.chkWFinder.Name = "chkWFinder"
        Me.chkWFinder.Size = New System.Drawing.Size(102, 20)
        Me.chkWFinder.TabIndex = 15
        Me.chkWFinder.Values.Text = "Finder merken"
        '
        'chkCountRingnummer
        '
        Me.chkCountRingnummer.Location = New System.Drawing.Point(20, 39)
        Me.chkCountRingnummer.Name = "chkCountRingnummer"
        Me.chkCountRingnummer.Size = New System.Drawing.Size(160, 20)
        Me.chkCountRingnummer.TabIndex = 1
        Me.chkCountRingnummer.Values.Text = "Ringnummer hochzählen"
        '
        'chkBAlter
        '
        Me.chkBAlter.Location = New System.Drawing.Point(20, 169)
        Me.chkBAlter.Name = "chkBAlter"
        Me.chkBAlter.Size = New System.Drawing.Size(94, 20)
        Me.chkBAlter.TabIndex = 6
        Me.chkBAlter.Values.Text = "Alter merken"
        '
        'chkBArt
        '
        Me.chkBArt.Location = New System.Drawing.Point(20, 143)
        Me.chkBArt.Name = "chkBArt"
        Me.chkBArt.Size = New System.Drawing.Size(84, 20)
        Me.chkBArt.TabIndex = 5
        Me.chkBArt.Values.Text = "Art merken"
        '
        'chkBOrt
        '
        Me.chkBOrt.Location = New System.Drawing.Point(20, 117)
        Me.chkBOrt.Name = "chkBOrt"
        Me.chkBOrt.Size = New System.Drawing.Size(145, 20)
        Me.chkBOrt.TabIndex = 4
        Me.chkBOrt.Values.Text = "Beringungsort merken"
        '
        'chkBDatum
        '
        Me.chkBDatum.Location = New System.Drawing.Point(20, 91)
        Me.chkBDatum.Name = "chkBDatum"
        Me.chkBDatum.Size = New System.Drawing.Size(165, 20)
        Me.chkBDatum.TabIndex = 3
        Me.chkBDatum.Values.Text = "Beringungsdatum merken"
        '
        'Header5
        '
        Me.Header5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header5.AutoSize = False
        Me.Header5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header5.Location = New System.Drawing.Point(0, 977)
        Me.Header5.Name = "Header5"
        Me.Header5.Size = New System.Drawing.Size(767, 30)
        Me.Header5.TabIndex = 24
        Me.Header5.Tag = "NoHome"
        Me.Header5.Values.Description = ""
        Me.Header5.Values.Heading = "E-Mail-Versand per SMTP"
        Me.Header5.Values.Image = Nothing
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1, Me.ButtonSpecAny2})
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 736)
        Me.Header4.Name = "Header4"
        Me.Header4.Size = New System.Drawing.Size(767, 30)
        Me.Header4.TabIndex = 21
        Me.Header4.Tag = "NoHome"
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "E-Mail-Versand für Wiederfundkarten"
        Me.Header4.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Text = "?"
        Me.ButtonSpecAny1.UniqueName = "7CBC4D508DAA42230386EB5C63411022"
        '
        'ButtonSpecAny2
        '
        Me.ButtonSpecAny2.Text = "Testen"
        Me.ButtonSpecAny2.UniqueName = "3E5618115E614141F58D5EA453D82925"
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 569)
        Me.Header3.Name = "Header3"
        Me.Header3.Size = New System.Drawing.Size(767, 30)
        Me.Header3.TabIndex = 19
        Me.Header3.Tag = "NoHome"
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Anschrift der Beringungszentrale"
        Me.Header3.Values.Image = Nothing
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 403)
        Me.Header2.Name = "Header2"
        Me.Header2.Size = New System.Drawing.Size(767, 30)
        Me.Header2.TabIndex = 14
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Eingabehilfen für Wiederfunde"
        Me.Header2.Values.Image = Nothing
        '
        'chkBBeringer
        '
        Me.chkBBeringer.Location = New System.Drawing.Point(20, 65)
        Me.chkBBeringer.Name = "chkBBeringer"
        Me.chkBBeringer.Size = New System.Drawing.Size(114, 20)
        Me.chkBBeringer.TabIndex = 2
        Me.chkBBeringer.Values.Text = "Beringer merken"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(767, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Eingabehilfen für Beringungen"
        Me.Header1.Values.Image = Nothing
        '
        'ctlBatBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlBatBase"
        Me.Size = New System.Drawing.Size(767, 1222)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkBBeringer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtAnschrift As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkBQuartier As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWQuartier As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWOrt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWDatum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkWFinder As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkCountRingnummer As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBAlter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBArt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBOrt As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBDatum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtEMailBody As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEMailBetreff As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents ButtonSpecAny2 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents chkBGeschlecht As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBZustand As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBQuartiertyp As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBBiotop As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBReproduktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkBHabitat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtSMTPUsername As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSMTPServer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSMTPSenderAdress As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSMTPSenderName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkUseSMTP As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtSMTPPassword As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkSMTPSendCopyToSender As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
