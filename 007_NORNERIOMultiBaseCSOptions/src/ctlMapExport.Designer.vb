<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlMapExport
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
        Me.components = New System.ComponentModel.Container
        Me.txtTextFont = New NORNERIO.Standard.Controls.EingabeStyle
        Me.lblTextFont = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.HeaderText = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtTextPosition = New NORNERIO.Standard.Controls.EingabeStyle
        Me.lblTextPosition = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtLegendePosition = New NORNERIO.Standard.Controls.EingabeStyle
        Me.lblLegendePosition = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtLegendeFile = New NORNERIO.Standard.Controls.EingabeStyle
        Me.lblLegendFile = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.HeaderLegende = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtLogoPosition = New NORNERIO.Standard.Controls.EingabeStyle
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtLogoFile = New NORNERIO.Standard.Controls.EingabeStyle
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.HeaderLogo = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtMapFile = New NORNERIO.Standard.Controls.EingabeStyle
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.HeaderGrundkarte = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.FontDialog = New System.Windows.Forms.FontDialog
        Me.txtLegendeFont = New NORNERIO.Standard.Controls.EingabeStyle
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtTextText = New NORNERIO.Standard.Controls.EingabeStyle
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkUseText = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkUseLegende = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkUseLogo = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'txtTextFont
        '
        Me.txtTextFont.AllowedChars = ""
        Me.txtTextFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTextFont.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTextFont.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTextFont.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtTextFont.ButtonTabStop = False
        Me.txtTextFont.ButtonToolTip = ""
        Me.txtTextFont.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtTextFont.ContextMenuInt = Nothing
        Me.txtTextFont.Datasource = Nothing
        Me.txtTextFont.DisplayMember = ""
        Me.txtTextFont.DisplayText = ""
        Me.txtTextFont.EingabeToolTip = ""
        Me.txtTextFont.IsButtonEnabled = True
        Me.txtTextFont.IsButtonVisible = True
        Me.txtTextFont.IsCheckForDistinctValues = True
        Me.txtTextFont.IsCheckForListItems = False
        Me.txtTextFont.IsLabelBold = False
        Me.txtTextFont.IsLabelVisible = False
        Me.txtTextFont.IsMultiLine = False
        Me.txtTextFont.IsReadOnly = True
        Me.txtTextFont.IsShowActiveBackColor = False
        Me.txtTextFont.IsSorted = True
        Me.txtTextFont.Label = "Label1"
        Me.txtTextFont.LabelWidth = 120
        Me.txtTextFont.Location = New System.Drawing.Point(285, 163)
        Me.txtTextFont.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTextFont.MaxLength = 32767
        Me.txtTextFont.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTextFont.Name = "txtTextFont"
        Me.txtTextFont.OLEDBConnection = Nothing
        Me.txtTextFont.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTextFont.SelectOnFocus = True
        Me.txtTextFont.SelectSQL = ""
        Me.txtTextFont.Size = New System.Drawing.Size(343, 21)
        Me.txtTextFont.TabIndex = 1
        Me.txtTextFont.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTextFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTextFont.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTextFont.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtTextFont.UseSystemPasswortChar = False
        Me.txtTextFont.Value = ""
        Me.txtTextFont.ValueMember = ""
        '
        'lblTextFont
        '
        Me.lblTextFont.Location = New System.Drawing.Point(20, 164)
        Me.lblTextFont.Name = "lblTextFont"
        Me.lblTextFont.Size = New System.Drawing.Size(60, 20)
        Me.lblTextFont.TabIndex = 15
        Me.lblTextFont.Values.Text = "Schriftart"
        '
        'HeaderText
        '
        Me.HeaderText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderText.AutoSize = False
        Me.HeaderText.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderText.Location = New System.Drawing.Point(0, 76)
        Me.HeaderText.Name = "HeaderText"
        Me.HeaderText.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.HeaderText.Size = New System.Drawing.Size(662, 30)
        Me.HeaderText.TabIndex = 14
        Me.HeaderText.Values.Description = ""
        Me.HeaderText.Values.Heading = "Beschriftung"
        Me.HeaderText.Values.Image = Nothing
        '
        'txtTextPosition
        '
        Me.txtTextPosition.AllowedChars = "0123456789; "
        Me.txtTextPosition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTextPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTextPosition.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTextPosition.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtTextPosition.ButtonTabStop = False
        Me.txtTextPosition.ButtonToolTip = ""
        Me.txtTextPosition.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtTextPosition.ContextMenuInt = Nothing
        Me.txtTextPosition.Datasource = Nothing
        Me.txtTextPosition.DisplayMember = ""
        Me.txtTextPosition.DisplayText = ""
        Me.txtTextPosition.EingabeToolTip = ""
        Me.txtTextPosition.IsButtonEnabled = True
        Me.txtTextPosition.IsButtonVisible = False
        Me.txtTextPosition.IsCheckForDistinctValues = True
        Me.txtTextPosition.IsCheckForListItems = False
        Me.txtTextPosition.IsLabelBold = False
        Me.txtTextPosition.IsLabelVisible = False
        Me.txtTextPosition.IsMultiLine = False
        Me.txtTextPosition.IsReadOnly = False
        Me.txtTextPosition.IsShowActiveBackColor = False
        Me.txtTextPosition.IsSorted = True
        Me.txtTextPosition.Label = "Label1"
        Me.txtTextPosition.LabelWidth = 120
        Me.txtTextPosition.Location = New System.Drawing.Point(285, 190)
        Me.txtTextPosition.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTextPosition.MaxLength = 32767
        Me.txtTextPosition.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTextPosition.Name = "txtTextPosition"
        Me.txtTextPosition.OLEDBConnection = Nothing
        Me.txtTextPosition.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTextPosition.SelectOnFocus = True
        Me.txtTextPosition.SelectSQL = ""
        Me.txtTextPosition.Size = New System.Drawing.Size(343, 21)
        Me.txtTextPosition.TabIndex = 2
        Me.txtTextPosition.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTextPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTextPosition.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTextPosition.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtTextPosition.UseSystemPasswortChar = False
        Me.txtTextPosition.Value = ""
        Me.txtTextPosition.ValueMember = ""
        '
        'lblTextPosition
        '
        Me.lblTextPosition.Location = New System.Drawing.Point(20, 191)
        Me.lblTextPosition.Name = "lblTextPosition"
        Me.lblTextPosition.Size = New System.Drawing.Size(54, 20)
        Me.lblTextPosition.TabIndex = 17
        Me.lblTextPosition.Values.Text = "Position"
        '
        'txtLegendePosition
        '
        Me.txtLegendePosition.AllowedChars = "0123456789; "
        Me.txtLegendePosition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLegendePosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLegendePosition.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLegendePosition.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLegendePosition.ButtonTabStop = False
        Me.txtLegendePosition.ButtonToolTip = ""
        Me.txtLegendePosition.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtLegendePosition.ContextMenuInt = Nothing
        Me.txtLegendePosition.Datasource = Nothing
        Me.txtLegendePosition.DisplayMember = ""
        Me.txtLegendePosition.DisplayText = ""
        Me.txtLegendePosition.EingabeToolTip = ""
        Me.txtLegendePosition.IsButtonEnabled = True
        Me.txtLegendePosition.IsButtonVisible = False
        Me.txtLegendePosition.IsCheckForDistinctValues = True
        Me.txtLegendePosition.IsCheckForListItems = False
        Me.txtLegendePosition.IsLabelBold = False
        Me.txtLegendePosition.IsLabelVisible = False
        Me.txtLegendePosition.IsMultiLine = False
        Me.txtLegendePosition.IsReadOnly = False
        Me.txtLegendePosition.IsShowActiveBackColor = False
        Me.txtLegendePosition.IsSorted = True
        Me.txtLegendePosition.Label = "Label1"
        Me.txtLegendePosition.LabelWidth = 120
        Me.txtLegendePosition.Location = New System.Drawing.Point(285, 341)
        Me.txtLegendePosition.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLegendePosition.MaxLength = 32767
        Me.txtLegendePosition.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLegendePosition.Name = "txtLegendePosition"
        Me.txtLegendePosition.OLEDBConnection = Nothing
        Me.txtLegendePosition.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLegendePosition.SelectOnFocus = True
        Me.txtLegendePosition.SelectSQL = ""
        Me.txtLegendePosition.Size = New System.Drawing.Size(343, 21)
        Me.txtLegendePosition.TabIndex = 5
        Me.txtLegendePosition.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLegendePosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLegendePosition.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLegendePosition.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLegendePosition.UseSystemPasswortChar = False
        Me.txtLegendePosition.Value = ""
        Me.txtLegendePosition.ValueMember = ""
        '
        'lblLegendePosition
        '
        Me.lblLegendePosition.Location = New System.Drawing.Point(20, 342)
        Me.lblLegendePosition.Name = "lblLegendePosition"
        Me.lblLegendePosition.Size = New System.Drawing.Size(54, 20)
        Me.lblLegendePosition.TabIndex = 22
        Me.lblLegendePosition.Values.Text = "Position"
        '
        'txtLegendeFile
        '
        Me.txtLegendeFile.AllowedChars = ""
        Me.txtLegendeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLegendeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLegendeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLegendeFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLegendeFile.ButtonTabStop = False
        Me.txtLegendeFile.ButtonToolTip = ""
        Me.txtLegendeFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtLegendeFile.ContextMenuInt = Nothing
        Me.txtLegendeFile.Datasource = Nothing
        Me.txtLegendeFile.DisplayMember = ""
        Me.txtLegendeFile.DisplayText = ""
        Me.txtLegendeFile.EingabeToolTip = ""
        Me.txtLegendeFile.IsButtonEnabled = True
        Me.txtLegendeFile.IsButtonVisible = True
        Me.txtLegendeFile.IsCheckForDistinctValues = True
        Me.txtLegendeFile.IsCheckForListItems = False
        Me.txtLegendeFile.IsLabelBold = False
        Me.txtLegendeFile.IsLabelVisible = False
        Me.txtLegendeFile.IsMultiLine = False
        Me.txtLegendeFile.IsReadOnly = True
        Me.txtLegendeFile.IsShowActiveBackColor = False
        Me.txtLegendeFile.IsSorted = True
        Me.txtLegendeFile.Label = "Label1"
        Me.txtLegendeFile.LabelWidth = 120
        Me.txtLegendeFile.Location = New System.Drawing.Point(285, 314)
        Me.txtLegendeFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLegendeFile.MaxLength = 32767
        Me.txtLegendeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLegendeFile.Name = "txtLegendeFile"
        Me.txtLegendeFile.OLEDBConnection = Nothing
        Me.txtLegendeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLegendeFile.SelectOnFocus = True
        Me.txtLegendeFile.SelectSQL = ""
        Me.txtLegendeFile.Size = New System.Drawing.Size(343, 21)
        Me.txtLegendeFile.TabIndex = 4
        Me.txtLegendeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLegendeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLegendeFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLegendeFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLegendeFile.UseSystemPasswortChar = False
        Me.txtLegendeFile.Value = ""
        Me.txtLegendeFile.ValueMember = ""
        '
        'lblLegendFile
        '
        Me.lblLegendFile.Location = New System.Drawing.Point(20, 315)
        Me.lblLegendFile.Name = "lblLegendFile"
        Me.lblLegendFile.Size = New System.Drawing.Size(58, 20)
        Me.lblLegendFile.TabIndex = 20
        Me.lblLegendFile.Values.Text = "Bilddatei"
        '
        'HeaderLegende
        '
        Me.HeaderLegende.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderLegende.AutoSize = False
        Me.HeaderLegende.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderLegende.Location = New System.Drawing.Point(0, 226)
        Me.HeaderLegende.Name = "HeaderLegende"
        Me.HeaderLegende.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.HeaderLegende.Size = New System.Drawing.Size(662, 30)
        Me.HeaderLegende.TabIndex = 19
        Me.HeaderLegende.Values.Description = ""
        Me.HeaderLegende.Values.Heading = "Legende"
        Me.HeaderLegende.Values.Image = Nothing
        '
        'txtLogoPosition
        '
        Me.txtLogoPosition.AllowedChars = "0123456789; "
        Me.txtLogoPosition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLogoPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLogoPosition.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLogoPosition.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLogoPosition.ButtonTabStop = False
        Me.txtLogoPosition.ButtonToolTip = ""
        Me.txtLogoPosition.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtLogoPosition.ContextMenuInt = Nothing
        Me.txtLogoPosition.Datasource = Nothing
        Me.txtLogoPosition.DisplayMember = ""
        Me.txtLogoPosition.DisplayText = ""
        Me.txtLogoPosition.EingabeToolTip = ""
        Me.txtLogoPosition.IsButtonEnabled = True
        Me.txtLogoPosition.IsButtonVisible = False
        Me.txtLogoPosition.IsCheckForDistinctValues = True
        Me.txtLogoPosition.IsCheckForListItems = False
        Me.txtLogoPosition.IsLabelBold = False
        Me.txtLogoPosition.IsLabelVisible = False
        Me.txtLogoPosition.IsMultiLine = False
        Me.txtLogoPosition.IsReadOnly = False
        Me.txtLogoPosition.IsShowActiveBackColor = False
        Me.txtLogoPosition.IsSorted = True
        Me.txtLogoPosition.Label = "Label1"
        Me.txtLogoPosition.LabelWidth = 120
        Me.txtLogoPosition.Location = New System.Drawing.Point(285, 465)
        Me.txtLogoPosition.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLogoPosition.MaxLength = 32767
        Me.txtLogoPosition.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLogoPosition.Name = "txtLogoPosition"
        Me.txtLogoPosition.OLEDBConnection = Nothing
        Me.txtLogoPosition.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLogoPosition.SelectOnFocus = True
        Me.txtLogoPosition.SelectSQL = ""
        Me.txtLogoPosition.Size = New System.Drawing.Size(343, 21)
        Me.txtLogoPosition.TabIndex = 7
        Me.txtLogoPosition.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLogoPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLogoPosition.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLogoPosition.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLogoPosition.UseSystemPasswortChar = False
        Me.txtLogoPosition.Value = ""
        Me.txtLogoPosition.ValueMember = ""
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(20, 466)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(54, 20)
        Me.KryptonLabel1.TabIndex = 27
        Me.KryptonLabel1.Values.Text = "Position"
        '
        'txtLogoFile
        '
        Me.txtLogoFile.AllowedChars = ""
        Me.txtLogoFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLogoFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLogoFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLogoFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLogoFile.ButtonTabStop = False
        Me.txtLogoFile.ButtonToolTip = ""
        Me.txtLogoFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtLogoFile.ContextMenuInt = Nothing
        Me.txtLogoFile.Datasource = Nothing
        Me.txtLogoFile.DisplayMember = ""
        Me.txtLogoFile.DisplayText = ""
        Me.txtLogoFile.EingabeToolTip = ""
        Me.txtLogoFile.IsButtonEnabled = True
        Me.txtLogoFile.IsButtonVisible = True
        Me.txtLogoFile.IsCheckForDistinctValues = True
        Me.txtLogoFile.IsCheckForListItems = False
        Me.txtLogoFile.IsLabelBold = False
        Me.txtLogoFile.IsLabelVisible = False
        Me.txtLogoFile.IsMultiLine = False
        Me.txtLogoFile.IsReadOnly = True
        Me.txtLogoFile.IsShowActiveBackColor = False
        Me.txtLogoFile.IsSorted = True
        Me.txtLogoFile.Label = "Label1"
        Me.txtLogoFile.LabelWidth = 120
        Me.txtLogoFile.Location = New System.Drawing.Point(285, 438)
        Me.txtLogoFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLogoFile.MaxLength = 32767
        Me.txtLogoFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLogoFile.Name = "txtLogoFile"
        Me.txtLogoFile.OLEDBConnection = Nothing
        Me.txtLogoFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLogoFile.SelectOnFocus = True
        Me.txtLogoFile.SelectSQL = ""
        Me.txtLogoFile.Size = New System.Drawing.Size(343, 21)
        Me.txtLogoFile.TabIndex = 6
        Me.txtLogoFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLogoFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLogoFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLogoFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLogoFile.UseSystemPasswortChar = False
        Me.txtLogoFile.Value = ""
        Me.txtLogoFile.ValueMember = ""
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(20, 439)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(58, 20)
        Me.KryptonLabel2.TabIndex = 25
        Me.KryptonLabel2.Values.Text = "Bilddatei"
        '
        'HeaderLogo
        '
        Me.HeaderLogo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderLogo.AutoSize = False
        Me.HeaderLogo.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderLogo.Location = New System.Drawing.Point(0, 377)
        Me.HeaderLogo.Name = "HeaderLogo"
        Me.HeaderLogo.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.HeaderLogo.Size = New System.Drawing.Size(662, 30)
        Me.HeaderLogo.TabIndex = 24
        Me.HeaderLogo.Values.Description = ""
        Me.HeaderLogo.Values.Heading = "Logo"
        Me.HeaderLogo.Values.Image = Nothing
        '
        'txtMapFile
        '
        Me.txtMapFile.AllowedChars = ""
        Me.txtMapFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMapFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMapFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMapFile.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtMapFile.ButtonTabStop = False
        Me.txtMapFile.ButtonToolTip = ""
        Me.txtMapFile.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtMapFile.ContextMenuInt = Nothing
        Me.txtMapFile.Datasource = Nothing
        Me.txtMapFile.DisplayMember = ""
        Me.txtMapFile.DisplayText = ""
        Me.txtMapFile.EingabeToolTip = ""
        Me.txtMapFile.IsButtonEnabled = True
        Me.txtMapFile.IsButtonVisible = True
        Me.txtMapFile.IsCheckForDistinctValues = True
        Me.txtMapFile.IsCheckForListItems = False
        Me.txtMapFile.IsLabelBold = False
        Me.txtMapFile.IsLabelVisible = False
        Me.txtMapFile.IsMultiLine = False
        Me.txtMapFile.IsReadOnly = True
        Me.txtMapFile.IsShowActiveBackColor = False
        Me.txtMapFile.IsSorted = True
        Me.txtMapFile.Label = "Label1"
        Me.txtMapFile.LabelWidth = 120
        Me.txtMapFile.Location = New System.Drawing.Point(285, 39)
        Me.txtMapFile.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMapFile.MaxLength = 32767
        Me.txtMapFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMapFile.Name = "txtMapFile"
        Me.txtMapFile.OLEDBConnection = Nothing
        Me.txtMapFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMapFile.SelectOnFocus = True
        Me.txtMapFile.SelectSQL = ""
        Me.txtMapFile.Size = New System.Drawing.Size(343, 21)
        Me.txtMapFile.TabIndex = 0
        Me.txtMapFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMapFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMapFile.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMapFile.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtMapFile.UseSystemPasswortChar = False
        Me.txtMapFile.Value = ""
        Me.txtMapFile.ValueMember = ""
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(20, 40)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(58, 20)
        Me.KryptonLabel3.TabIndex = 30
        Me.KryptonLabel3.Values.Text = "Bilddatei"
        '
        'HeaderGrundkarte
        '
        Me.HeaderGrundkarte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderGrundkarte.AutoSize = False
        Me.HeaderGrundkarte.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderGrundkarte.Location = New System.Drawing.Point(0, 3)
        Me.HeaderGrundkarte.Name = "HeaderGrundkarte"
        Me.HeaderGrundkarte.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.HeaderGrundkarte.Size = New System.Drawing.Size(662, 30)
        Me.HeaderGrundkarte.TabIndex = 29
        Me.HeaderGrundkarte.Values.Description = ""
        Me.HeaderGrundkarte.Values.Heading = "Grundkarte"
        Me.HeaderGrundkarte.Values.Image = Nothing
        '
        'txtLegendeFont
        '
        Me.txtLegendeFont.AllowedChars = ""
        Me.txtLegendeFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLegendeFont.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLegendeFont.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLegendeFont.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtLegendeFont.ButtonTabStop = False
        Me.txtLegendeFont.ButtonToolTip = ""
        Me.txtLegendeFont.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtLegendeFont.ContextMenuInt = Nothing
        Me.txtLegendeFont.Datasource = Nothing
        Me.txtLegendeFont.DisplayMember = ""
        Me.txtLegendeFont.DisplayText = ""
        Me.txtLegendeFont.EingabeToolTip = ""
        Me.txtLegendeFont.IsButtonEnabled = True
        Me.txtLegendeFont.IsButtonVisible = True
        Me.txtLegendeFont.IsCheckForDistinctValues = True
        Me.txtLegendeFont.IsCheckForListItems = False
        Me.txtLegendeFont.IsLabelBold = False
        Me.txtLegendeFont.IsLabelVisible = False
        Me.txtLegendeFont.IsMultiLine = False
        Me.txtLegendeFont.IsReadOnly = True
        Me.txtLegendeFont.IsShowActiveBackColor = False
        Me.txtLegendeFont.IsSorted = True
        Me.txtLegendeFont.Label = "Label1"
        Me.txtLegendeFont.LabelWidth = 120
        Me.txtLegendeFont.Location = New System.Drawing.Point(285, 287)
        Me.txtLegendeFont.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLegendeFont.MaxLength = 32767
        Me.txtLegendeFont.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLegendeFont.Name = "txtLegendeFont"
        Me.txtLegendeFont.OLEDBConnection = Nothing
        Me.txtLegendeFont.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLegendeFont.SelectOnFocus = True
        Me.txtLegendeFont.SelectSQL = ""
        Me.txtLegendeFont.Size = New System.Drawing.Size(343, 21)
        Me.txtLegendeFont.TabIndex = 3
        Me.txtLegendeFont.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLegendeFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLegendeFont.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLegendeFont.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtLegendeFont.UseSystemPasswortChar = False
        Me.txtLegendeFont.Value = ""
        Me.txtLegendeFont.ValueMember = ""
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(18, 288)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(60, 20)
        Me.KryptonLabel4.TabIndex = 35
        Me.KryptonLabel4.Values.Text = "Schriftart"
        '
        'txtTextText
        '
        Me.txtTextText.AllowedChars = ""
        Me.txtTextText.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTextText.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTextText.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTextText.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Points
        Me.txtTextText.ButtonTabStop = False
        Me.txtTextText.ButtonToolTip = ""
        Me.txtTextText.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CancelEvent
        Me.txtTextText.ContextMenuInt = Nothing
        Me.txtTextText.Datasource = Nothing
        Me.txtTextText.DisplayMember = ""
        Me.txtTextText.DisplayText = ""
        Me.txtTextText.EingabeToolTip = ""
        Me.txtTextText.IsButtonEnabled = True
        Me.txtTextText.IsButtonVisible = False
        Me.txtTextText.IsCheckForDistinctValues = True
        Me.txtTextText.IsCheckForListItems = False
        Me.txtTextText.IsLabelBold = False
        Me.txtTextText.IsLabelVisible = False
        Me.txtTextText.IsMultiLine = False
        Me.txtTextText.IsReadOnly = False
        Me.txtTextText.IsShowActiveBackColor = False
        Me.txtTextText.IsSorted = True
        Me.txtTextText.Label = "Label1"
        Me.txtTextText.LabelWidth = 120
        Me.txtTextText.Location = New System.Drawing.Point(285, 136)
        Me.txtTextText.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTextText.MaxLength = 32767
        Me.txtTextText.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTextText.Name = "txtTextText"
        Me.txtTextText.OLEDBConnection = Nothing
        Me.txtTextText.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTextText.SelectOnFocus = True
        Me.txtTextText.SelectSQL = ""
        Me.txtTextText.Size = New System.Drawing.Size(343, 21)
        Me.txtTextText.TabIndex = 36
        Me.txtTextText.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTextText.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTextText.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTextText.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtTextText.UseSystemPasswortChar = False
        Me.txtTextText.Value = ""
        Me.txtTextText.ValueMember = ""
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(20, 137)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(69, 20)
        Me.KryptonLabel5.TabIndex = 37
        Me.KryptonLabel5.Values.Text = "Fester Text"
        '
        'chkUseText
        '
        Me.chkUseText.Location = New System.Drawing.Point(20, 112)
        Me.chkUseText.Name = "chkUseText"
        Me.chkUseText.Size = New System.Drawing.Size(155, 20)
        Me.chkUseText.TabIndex = 38
        Me.chkUseText.Values.Text = "Beschriftung verwenden"
        '
        'chkUseLegende
        '
        Me.chkUseLegende.Location = New System.Drawing.Point(20, 262)
        Me.chkUseLegende.Name = "chkUseLegende"
        Me.chkUseLegende.Size = New System.Drawing.Size(133, 20)
        Me.chkUseLegende.TabIndex = 39
        Me.chkUseLegende.Values.Text = "Legende verwenden"
        '
        'chkUseLogo
        '
        Me.chkUseLogo.Location = New System.Drawing.Point(20, 413)
        Me.chkUseLogo.Name = "chkUseLogo"
        Me.chkUseLogo.Size = New System.Drawing.Size(114, 20)
        Me.chkUseLogo.TabIndex = 40
        Me.chkUseLogo.Values.Text = "Logo verwenden"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ctlMapExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.chkUseLogo)
        Me.Controls.Add(Me.chkUseLegende)
        Me.Controls.Add(Me.chkUseText)
        Me.Controls.Add(Me.txtTextText)
        Me.Controls.Add(Me.KryptonLabel5)
        Me.Controls.Add(Me.txtLegendeFont)
        Me.Controls.Add(Me.KryptonLabel4)
        Me.Controls.Add(Me.txtMapFile)
        Me.Controls.Add(Me.KryptonLabel3)
        Me.Controls.Add(Me.HeaderGrundkarte)
        Me.Controls.Add(Me.txtLogoPosition)
        Me.Controls.Add(Me.KryptonLabel1)
        Me.Controls.Add(Me.txtLogoFile)
        Me.Controls.Add(Me.KryptonLabel2)
        Me.Controls.Add(Me.HeaderLogo)
        Me.Controls.Add(Me.txtLegendePosition)
        Me.Controls.Add(Me.lblLegendePosition)
        Me.Controls.Add(Me.txtLegendeFile)
        Me.Controls.Add(Me.lblLegendFile)
        Me.Controls.Add(Me.HeaderLegende)
        Me.Controls.Add(Me.txtTextPosition)
        Me.Controls.Add(Me.lblTextPosition)
        Me.Controls.Add(Me.txtTextFont)
        Me.Controls.Add(Me.lblTextFont)
        Me.Controls.Add(Me.HeaderText)
        Me.Name = "ctlMapExport"
        Me.Size = New System.Drawing.Size(662, 502)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTextFont As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblTextFont As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents HeaderText As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtTextPosition As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblTextPosition As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtLegendePosition As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblLegendePosition As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtLegendeFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblLegendFile As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents HeaderLegende As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtLogoPosition As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtLogoFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents HeaderLogo As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtMapFile As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents HeaderGrundkarte As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents txtLegendeFont As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtTextText As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkUseText As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseLegende As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseLogo As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
