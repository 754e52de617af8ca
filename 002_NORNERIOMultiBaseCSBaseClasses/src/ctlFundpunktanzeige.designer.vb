Partial Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkLegende = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkVerlaufZeitraum0 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColorZeitraum0 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraumEx5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSizeZeitraum0 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlaufZeitraum4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColorZeitraum4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraumEx4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSizeZeitraum4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlaufZeitraum3 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColorZeitraum3 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraumEx3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSizeZeitraum3 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlaufZeitraum2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColorZeitraum2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraumEx2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSizeZeitraum2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlaufZeitraum1 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblZeitraumVerlauf = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboColorZeitraum1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraumColor = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblZeitraumEx1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSizeZeitraum1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraumSize = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkKartenbeschriftung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lZeitraumEx6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboColorDiagramm = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZeitraum4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZeitraum3 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZeitraum2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZeitraum1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblZeitraum4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblZeitraum3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblZeitraum2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblZeitraum1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkVerlauf1 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColor1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lbl1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlauf2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColor2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lbl2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlauf4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColor4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lbl4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize4 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlauf16 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColor16 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lbl16 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize16 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlauf64 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColor64 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lbl64 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize64 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlauf256 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboColor256 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lbl256 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize256 = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkVerlauf0 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblVerlauf = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboColor0 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblColor = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbl0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSize0 = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblSize = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cboLineSize = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboColorTKGitter = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblLineSize = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblColorTKGitter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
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
        Me.PanelMain.Size = New System.Drawing.Size(583, 860)
        Me.PanelMain.TabIndex = 41
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkLegende)
        Me.GroupPanel.Controls.Add(Me.chkVerlaufZeitraum0)
        Me.GroupPanel.Controls.Add(Me.cboColorZeitraum0)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumEx5)
        Me.GroupPanel.Controls.Add(Me.cboSizeZeitraum0)
        Me.GroupPanel.Controls.Add(Me.chkVerlaufZeitraum4)
        Me.GroupPanel.Controls.Add(Me.cboColorZeitraum4)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumEx4)
        Me.GroupPanel.Controls.Add(Me.cboSizeZeitraum4)
        Me.GroupPanel.Controls.Add(Me.chkVerlaufZeitraum3)
        Me.GroupPanel.Controls.Add(Me.cboColorZeitraum3)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumEx3)
        Me.GroupPanel.Controls.Add(Me.cboSizeZeitraum3)
        Me.GroupPanel.Controls.Add(Me.chkVerlaufZeitraum2)
        Me.GroupPanel.Controls.Add(Me.cboColorZeitraum2)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumEx2)
        Me.GroupPanel.Controls.Add(Me.cboSizeZeitraum2)
        Me.GroupPanel.Controls.Add(Me.chkVerlaufZeitraum1)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumVerlauf)
        Me.GroupPanel.Controls.Add(Me.cboColorZeitraum1)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumColor)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumEx1)
        Me.GroupPanel.Controls.Add(Me.cboSizeZeitraum1)
        Me.GroupPanel.Controls.Add(Me.lblZeitraumSize)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.chkKartenbeschriftung)
        Me.GroupPanel.Controls.Add(Me.lZeitraumEx6)
        Me.GroupPanel.Controls.Add(Me.cboColorDiagramm)
        Me.GroupPanel.Controls.Add(Me.txtZeitraum4)
        Me.GroupPanel.Controls.Add(Me.txtZeitraum3)
        Me.GroupPanel.Controls.Add(Me.txtZeitraum2)
        Me.GroupPanel.Controls.Add(Me.txtZeitraum1)
        Me.GroupPanel.Controls.Add(Me.lblZeitraum4)
        Me.GroupPanel.Controls.Add(Me.lblZeitraum3)
        Me.GroupPanel.Controls.Add(Me.lblZeitraum2)
        Me.GroupPanel.Controls.Add(Me.lblZeitraum1)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf1)
        Me.GroupPanel.Controls.Add(Me.cboColor1)
        Me.GroupPanel.Controls.Add(Me.lbl1)
        Me.GroupPanel.Controls.Add(Me.cboSize1)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf2)
        Me.GroupPanel.Controls.Add(Me.cboColor2)
        Me.GroupPanel.Controls.Add(Me.lbl2)
        Me.GroupPanel.Controls.Add(Me.cboSize2)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf4)
        Me.GroupPanel.Controls.Add(Me.cboColor4)
        Me.GroupPanel.Controls.Add(Me.lbl4)
        Me.GroupPanel.Controls.Add(Me.cboSize4)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf16)
        Me.GroupPanel.Controls.Add(Me.cboColor16)
        Me.GroupPanel.Controls.Add(Me.lbl16)
        Me.GroupPanel.Controls.Add(Me.cboSize16)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf64)
        Me.GroupPanel.Controls.Add(Me.cboColor64)
        Me.GroupPanel.Controls.Add(Me.lbl64)
        Me.GroupPanel.Controls.Add(Me.cboSize64)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf256)
        Me.GroupPanel.Controls.Add(Me.cboColor256)
        Me.GroupPanel.Controls.Add(Me.lbl256)
        Me.GroupPanel.Controls.Add(Me.cboSize256)
        Me.GroupPanel.Controls.Add(Me.chkVerlauf0)
        Me.GroupPanel.Controls.Add(Me.lblVerlauf)
        Me.GroupPanel.Controls.Add(Me.cboColor0)
        Me.GroupPanel.Controls.Add(Me.lblColor)
        Me.GroupPanel.Controls.Add(Me.lbl0)
        Me.GroupPanel.Controls.Add(Me.cboSize0)
        Me.GroupPanel.Controls.Add(Me.lblSize)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.cboLineSize)
        Me.GroupPanel.Controls.Add(Me.cboColorTKGitter)
        Me.GroupPanel.Controls.Add(Me.lblLineSize)
        Me.GroupPanel.Controls.Add(Me.lblColorTKGitter)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(600, 858)
        Me.GroupPanel.TabIndex = 0
        '
        'chkLegende
        '
        Me.chkLegende.Location = New System.Drawing.Point(20, 606)
        Me.chkLegende.Name = "chkLegende"
        Me.chkLegende.Size = New System.Drawing.Size(205, 20)
        Me.chkLegende.TabIndex = 117
        Me.chkLegende.Values.Text = "Legende automatisch hinzufügen"
        '
        'chkVerlaufZeitraum0
        '
        Me.chkVerlaufZeitraum0.Location = New System.Drawing.Point(485, 825)
        Me.chkVerlaufZeitraum0.Name = "chkVerlaufZeitraum0"
        Me.chkVerlaufZeitraum0.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlaufZeitraum0.TabIndex = 116
        Me.chkVerlaufZeitraum0.Tag = "NoHome"
        Me.chkVerlaufZeitraum0.Values.Text = ""
        Me.chkVerlaufZeitraum0.Visible = False
        '
        'cboColorZeitraum0
        '
        Me.cboColorZeitraum0.AllowedChars = ""
        Me.cboColorZeitraum0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorZeitraum0.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorZeitraum0.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorZeitraum0.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorZeitraum0.ButtonTabStop = False
        Me.cboColorZeitraum0.ButtonToolTip = ""
        Me.cboColorZeitraum0.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorZeitraum0.ContextMenuInt = Nothing
        Me.cboColorZeitraum0.DisplayText = ""
        Me.cboColorZeitraum0.EingabeToolTip = ""
        Me.cboColorZeitraum0.ForeColor = System.Drawing.Color.Coral
        Me.cboColorZeitraum0.IsButtonEnabled = True
        Me.cboColorZeitraum0.IsButtonVisible = False
        Me.cboColorZeitraum0.IsCheckForDistinctValues = True
        Me.cboColorZeitraum0.IsCheckForListItems = False
        Me.cboColorZeitraum0.IsDisableEvents = False
        Me.cboColorZeitraum0.IsLabelBold = False
        Me.cboColorZeitraum0.IsLabelVisible = False
        Me.cboColorZeitraum0.IsMultiLine = False
        Me.cboColorZeitraum0.IsReadOnly = False
        Me.cboColorZeitraum0.IsShowActiveBackColor = False
        Me.cboColorZeitraum0.IsSorted = True
        Me.cboColorZeitraum0.Label = "Label1"
        Me.cboColorZeitraum0.LabelWidth = 120
        Me.cboColorZeitraum0.Location = New System.Drawing.Point(331, 821)
        Me.cboColorZeitraum0.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorZeitraum0.MaxLength = 0
        Me.cboColorZeitraum0.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorZeitraum0.Name = "cboColorZeitraum0"
        Me.cboColorZeitraum0.OLEDBConnection = Nothing
        Me.cboColorZeitraum0.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorZeitraum0.SelectOnFocus = True
        Me.cboColorZeitraum0.SelectSQL = ""
        Me.cboColorZeitraum0.Size = New System.Drawing.Size(119, 21)
        Me.cboColorZeitraum0.TabIndex = 115
        Me.cboColorZeitraum0.Tag = "NoHome"
        Me.cboColorZeitraum0.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorZeitraum0.TextBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum0.TextColor = System.Drawing.Color.Black
        Me.cboColorZeitraum0.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorZeitraum0.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorZeitraum0.Value = ""
        Me.cboColorZeitraum0.Visible = False
        '
        'lblZeitraumEx5
        '
        Me.lblZeitraumEx5.Location = New System.Drawing.Point(20, 822)
        Me.lblZeitraumEx5.Name = "lblZeitraumEx5"
        Me.lblZeitraumEx5.Size = New System.Drawing.Size(168, 20)
        Me.lblZeitraumEx5.TabIndex = 113
        Me.lblZeitraumEx5.Tag = "NoHome"
        Me.lblZeitraumEx5.Values.Text = "Beobachtungen ohne Datum"
        Me.lblZeitraumEx5.Visible = False
        '
        'cboSizeZeitraum0
        '
        Me.cboSizeZeitraum0.AllowedChars = ""
        Me.cboSizeZeitraum0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSizeZeitraum0.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSizeZeitraum0.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSizeZeitraum0.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSizeZeitraum0.ButtonTabStop = False
        Me.cboSizeZeitraum0.ButtonToolTip = ""
        Me.cboSizeZeitraum0.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSizeZeitraum0.ContextMenuInt = Nothing
        Me.cboSizeZeitraum0.DisplayText = ""
        Me.cboSizeZeitraum0.EingabeToolTip = ""
        Me.cboSizeZeitraum0.ForeColor = System.Drawing.Color.Coral
        Me.cboSizeZeitraum0.IsButtonEnabled = True
        Me.cboSizeZeitraum0.IsButtonVisible = False
        Me.cboSizeZeitraum0.IsCheckForDistinctValues = True
        Me.cboSizeZeitraum0.IsCheckForListItems = False
        Me.cboSizeZeitraum0.IsDisableEvents = False
        Me.cboSizeZeitraum0.IsLabelBold = False
        Me.cboSizeZeitraum0.IsLabelVisible = False
        Me.cboSizeZeitraum0.IsMultiLine = False
        Me.cboSizeZeitraum0.IsReadOnly = False
        Me.cboSizeZeitraum0.IsShowActiveBackColor = False
        Me.cboSizeZeitraum0.IsSorted = True
        Me.cboSizeZeitraum0.Label = "Label1"
        Me.cboSizeZeitraum0.LabelWidth = 120
        Me.cboSizeZeitraum0.Location = New System.Drawing.Point(250, 821)
        Me.cboSizeZeitraum0.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSizeZeitraum0.MaxLength = 0
        Me.cboSizeZeitraum0.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSizeZeitraum0.Name = "cboSizeZeitraum0"
        Me.cboSizeZeitraum0.OLEDBConnection = Nothing
        Me.cboSizeZeitraum0.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSizeZeitraum0.SelectOnFocus = True
        Me.cboSizeZeitraum0.SelectSQL = ""
        Me.cboSizeZeitraum0.Size = New System.Drawing.Size(75, 21)
        Me.cboSizeZeitraum0.TabIndex = 114
        Me.cboSizeZeitraum0.Tag = "NoHome"
        Me.cboSizeZeitraum0.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSizeZeitraum0.TextBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum0.TextColor = System.Drawing.Color.Black
        Me.cboSizeZeitraum0.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSizeZeitraum0.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSizeZeitraum0.Value = ""
        Me.cboSizeZeitraum0.Visible = False
        '
        'chkVerlaufZeitraum4
        '
        Me.chkVerlaufZeitraum4.Location = New System.Drawing.Point(485, 798)
        Me.chkVerlaufZeitraum4.Name = "chkVerlaufZeitraum4"
        Me.chkVerlaufZeitraum4.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlaufZeitraum4.TabIndex = 112
        Me.chkVerlaufZeitraum4.Tag = "NoHome"
        Me.chkVerlaufZeitraum4.Values.Text = ""
        '
        'cboColorZeitraum4
        '
        Me.cboColorZeitraum4.AllowedChars = ""
        Me.cboColorZeitraum4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorZeitraum4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorZeitraum4.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorZeitraum4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorZeitraum4.ButtonTabStop = False
        Me.cboColorZeitraum4.ButtonToolTip = ""
        Me.cboColorZeitraum4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorZeitraum4.ContextMenuInt = Nothing
        Me.cboColorZeitraum4.DisplayText = ""
        Me.cboColorZeitraum4.EingabeToolTip = ""
        Me.cboColorZeitraum4.ForeColor = System.Drawing.Color.Coral
        Me.cboColorZeitraum4.IsButtonEnabled = True
        Me.cboColorZeitraum4.IsButtonVisible = False
        Me.cboColorZeitraum4.IsCheckForDistinctValues = True
        Me.cboColorZeitraum4.IsCheckForListItems = False
        Me.cboColorZeitraum4.IsDisableEvents = False
        Me.cboColorZeitraum4.IsLabelBold = False
        Me.cboColorZeitraum4.IsLabelVisible = False
        Me.cboColorZeitraum4.IsMultiLine = False
        Me.cboColorZeitraum4.IsReadOnly = False
        Me.cboColorZeitraum4.IsShowActiveBackColor = False
        Me.cboColorZeitraum4.IsSorted = True
        Me.cboColorZeitraum4.Label = "Label1"
        Me.cboColorZeitraum4.LabelWidth = 120
        Me.cboColorZeitraum4.Location = New System.Drawing.Point(331, 794)
        Me.cboColorZeitraum4.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorZeitraum4.MaxLength = 0
        Me.cboColorZeitraum4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorZeitraum4.Name = "cboColorZeitraum4"
        Me.cboColorZeitraum4.OLEDBConnection = Nothing
        Me.cboColorZeitraum4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorZeitraum4.SelectOnFocus = True
        Me.cboColorZeitraum4.SelectSQL = ""
        Me.cboColorZeitraum4.Size = New System.Drawing.Size(119, 21)
        Me.cboColorZeitraum4.TabIndex = 111
        Me.cboColorZeitraum4.Tag = "NoHome"
        Me.cboColorZeitraum4.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorZeitraum4.TextBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum4.TextColor = System.Drawing.Color.Black
        Me.cboColorZeitraum4.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorZeitraum4.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorZeitraum4.Value = ""
        '
        'lblZeitraumEx4
        '
        Me.lblZeitraumEx4.Location = New System.Drawing.Point(20, 795)
        Me.lblZeitraumEx4.Name = "lblZeitraumEx4"
        Me.lblZeitraumEx4.Size = New System.Drawing.Size(72, 20)
        Me.lblZeitraumEx4.TabIndex = 109
        Me.lblZeitraumEx4.Tag = "NoHome"
        Me.lblZeitraumEx4.Values.Text = "4. Zeitraum"
        '
        'cboSizeZeitraum4
        '
        Me.cboSizeZeitraum4.AllowedChars = ""
        Me.cboSizeZeitraum4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSizeZeitraum4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSizeZeitraum4.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSizeZeitraum4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSizeZeitraum4.ButtonTabStop = False
        Me.cboSizeZeitraum4.ButtonToolTip = ""
        Me.cboSizeZeitraum4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSizeZeitraum4.ContextMenuInt = Nothing
        Me.cboSizeZeitraum4.DisplayText = ""
        Me.cboSizeZeitraum4.EingabeToolTip = ""
        Me.cboSizeZeitraum4.ForeColor = System.Drawing.Color.Coral
        Me.cboSizeZeitraum4.IsButtonEnabled = True
        Me.cboSizeZeitraum4.IsButtonVisible = False
        Me.cboSizeZeitraum4.IsCheckForDistinctValues = True
        Me.cboSizeZeitraum4.IsCheckForListItems = False
        Me.cboSizeZeitraum4.IsDisableEvents = False
        Me.cboSizeZeitraum4.IsLabelBold = False
        Me.cboSizeZeitraum4.IsLabelVisible = False
        Me.cboSizeZeitraum4.IsMultiLine = False
        Me.cboSizeZeitraum4.IsReadOnly = False
        Me.cboSizeZeitraum4.IsShowActiveBackColor = False
        Me.cboSizeZeitraum4.IsSorted = True
        Me.cboSizeZeitraum4.Label = "Label1"
        Me.cboSizeZeitraum4.LabelWidth = 120
        Me.cboSizeZeitraum4.Location = New System.Drawing.Point(250, 794)
        Me.cboSizeZeitraum4.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSizeZeitraum4.MaxLength = 0
        Me.cboSizeZeitraum4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSizeZeitraum4.Name = "cboSizeZeitraum4"
        Me.cboSizeZeitraum4.OLEDBConnection = Nothing
        Me.cboSizeZeitraum4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSizeZeitraum4.SelectOnFocus = True
        Me.cboSizeZeitraum4.SelectSQL = ""
        Me.cboSizeZeitraum4.Size = New System.Drawing.Size(75, 21)
        Me.cboSizeZeitraum4.TabIndex = 110
        Me.cboSizeZeitraum4.Tag = "NoHome"
        Me.cboSizeZeitraum4.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSizeZeitraum4.TextBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum4.TextColor = System.Drawing.Color.Black
        Me.cboSizeZeitraum4.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSizeZeitraum4.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSizeZeitraum4.Value = ""
        '
        'chkVerlaufZeitraum3
        '
        Me.chkVerlaufZeitraum3.Location = New System.Drawing.Point(485, 771)
        Me.chkVerlaufZeitraum3.Name = "chkVerlaufZeitraum3"
        Me.chkVerlaufZeitraum3.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlaufZeitraum3.TabIndex = 108
        Me.chkVerlaufZeitraum3.Tag = "NoHome"
        Me.chkVerlaufZeitraum3.Values.Text = ""
        '
        'cboColorZeitraum3
        '
        Me.cboColorZeitraum3.AllowedChars = ""
        Me.cboColorZeitraum3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorZeitraum3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorZeitraum3.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorZeitraum3.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorZeitraum3.ButtonTabStop = False
        Me.cboColorZeitraum3.ButtonToolTip = ""
        Me.cboColorZeitraum3.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorZeitraum3.ContextMenuInt = Nothing
        Me.cboColorZeitraum3.DisplayText = ""
        Me.cboColorZeitraum3.EingabeToolTip = ""
        Me.cboColorZeitraum3.ForeColor = System.Drawing.Color.Coral
        Me.cboColorZeitraum3.IsButtonEnabled = True
        Me.cboColorZeitraum3.IsButtonVisible = False
        Me.cboColorZeitraum3.IsCheckForDistinctValues = True
        Me.cboColorZeitraum3.IsCheckForListItems = False
        Me.cboColorZeitraum3.IsDisableEvents = False
        Me.cboColorZeitraum3.IsLabelBold = False
        Me.cboColorZeitraum3.IsLabelVisible = False
        Me.cboColorZeitraum3.IsMultiLine = False
        Me.cboColorZeitraum3.IsReadOnly = False
        Me.cboColorZeitraum3.IsShowActiveBackColor = False
        Me.cboColorZeitraum3.IsSorted = True
        Me.cboColorZeitraum3.Label = "Label1"
        Me.cboColorZeitraum3.LabelWidth = 120
        Me.cboColorZeitraum3.Location = New System.Drawing.Point(331, 767)
        Me.cboColorZeitraum3.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorZeitraum3.MaxLength = 0
        Me.cboColorZeitraum3.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorZeitraum3.Name = "cboColorZeitraum3"
        Me.cboColorZeitraum3.OLEDBConnection = Nothing
        Me.cboColorZeitraum3.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorZeitraum3.SelectOnFocus = True
        Me.cboColorZeitraum3.SelectSQL = ""
        Me.cboColorZeitraum3.Size = New System.Drawing.Size(119, 21)
        Me.cboColorZeitraum3.TabIndex = 107
        Me.cboColorZeitraum3.Tag = "NoHome"
        Me.cboColorZeitraum3.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorZeitraum3.TextBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum3.TextColor = System.Drawing.Color.Black
        Me.cboColorZeitraum3.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorZeitraum3.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorZeitraum3.Value = ""
        '
        'lblZeitraumEx3
        '
        Me.lblZeitraumEx3.Location = New System.Drawing.Point(20, 768)
        Me.lblZeitraumEx3.Name = "lblZeitraumEx3"
        Me.lblZeitraumEx3.Size = New System.Drawing.Size(72, 20)
        Me.lblZeitraumEx3.TabIndex = 105
        Me.lblZeitraumEx3.Tag = "NoHome"
        Me.lblZeitraumEx3.Values.Text = "3. Zeitraum"
        '
        'cboSizeZeitraum3
        '
        Me.cboSizeZeitraum3.AllowedChars = ""
        Me.cboSizeZeitraum3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSizeZeitraum3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSizeZeitraum3.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSizeZeitraum3.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSizeZeitraum3.ButtonTabStop = False
        Me.cboSizeZeitraum3.ButtonToolTip = ""
        Me.cboSizeZeitraum3.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSizeZeitraum3.ContextMenuInt = Nothing
        Me.cboSizeZeitraum3.DisplayText = ""
        Me.cboSizeZeitraum3.EingabeToolTip = ""
        Me.cboSizeZeitraum3.ForeColor = System.Drawing.Color.Coral
        Me.cboSizeZeitraum3.IsButtonEnabled = True
        Me.cboSizeZeitraum3.IsButtonVisible = False
        Me.cboSizeZeitraum3.IsCheckForDistinctValues = True
        Me.cboSizeZeitraum3.IsCheckForListItems = False
        Me.cboSizeZeitraum3.IsDisableEvents = False
        Me.cboSizeZeitraum3.IsLabelBold = False
        Me.cboSizeZeitraum3.IsLabelVisible = False
        Me.cboSizeZeitraum3.IsMultiLine = False
        Me.cboSizeZeitraum3.IsReadOnly = False
        Me.cboSizeZeitraum3.IsShowActiveBackColor = False
        Me.cboSizeZeitraum3.IsSorted = True
        Me.cboSizeZeitraum3.Label = "Label1"
        Me.cboSizeZeitraum3.LabelWidth = 120
        Me.cboSizeZeitraum3.Location = New System.Drawing.Point(250, 767)
        Me.cboSizeZeitraum3.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSizeZeitraum3.MaxLength = 0
        Me.cboSizeZeitraum3.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSizeZeitraum3.Name = "cboSizeZeitraum3"
        Me.cboSizeZeitraum3.OLEDBConnection = Nothing
        Me.cboSizeZeitraum3.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSizeZeitraum3.SelectOnFocus = True
        Me.cboSizeZeitraum3.SelectSQL = ""
        Me.cboSizeZeitraum3.Size = New System.Drawing.Size(75, 21)
        Me.cboSizeZeitraum3.TabIndex = 106
        Me.cboSizeZeitraum3.Tag = "NoHome"
        Me.cboSizeZeitraum3.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSizeZeitraum3.TextBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum3.TextColor = System.Drawing.Color.Black
        Me.cboSizeZeitraum3.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSizeZeitraum3.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSizeZeitraum3.Value = ""
        '
        'chkVerlaufZeitraum2
        '
        Me.chkVerlaufZeitraum2.Location = New System.Drawing.Point(485, 744)
        Me.chkVerlaufZeitraum2.Name = "chkVerlaufZeitraum2"
        Me.chkVerlaufZeitraum2.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlaufZeitraum2.TabIndex = 104
        Me.chkVerlaufZeitraum2.Tag = "NoHome"
        Me.chkVerlaufZeitraum2.Values.Text = ""
        '
        'cboColorZeitraum2
        '
        Me.cboColorZeitraum2.AllowedChars = ""
        Me.cboColorZeitraum2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorZeitraum2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorZeitraum2.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorZeitraum2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorZeitraum2.ButtonTabStop = False
        Me.cboColorZeitraum2.ButtonToolTip = ""
        Me.cboColorZeitraum2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorZeitraum2.ContextMenuInt = Nothing
        Me.cboColorZeitraum2.DisplayText = ""
        Me.cboColorZeitraum2.EingabeToolTip = ""
        Me.cboColorZeitraum2.ForeColor = System.Drawing.Color.Coral
        Me.cboColorZeitraum2.IsButtonEnabled = True
        Me.cboColorZeitraum2.IsButtonVisible = False
        Me.cboColorZeitraum2.IsCheckForDistinctValues = True
        Me.cboColorZeitraum2.IsCheckForListItems = False
        Me.cboColorZeitraum2.IsDisableEvents = False
        Me.cboColorZeitraum2.IsLabelBold = False
        Me.cboColorZeitraum2.IsLabelVisible = False
        Me.cboColorZeitraum2.IsMultiLine = False
        Me.cboColorZeitraum2.IsReadOnly = False
        Me.cboColorZeitraum2.IsShowActiveBackColor = False
        Me.cboColorZeitraum2.IsSorted = True
        Me.cboColorZeitraum2.Label = "Label1"
        Me.cboColorZeitraum2.LabelWidth = 120
        Me.cboColorZeitraum2.Location = New System.Drawing.Point(331, 740)
        Me.cboColorZeitraum2.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorZeitraum2.MaxLength = 0
        Me.cboColorZeitraum2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorZeitraum2.Name = "cboColorZeitraum2"
        Me.cboColorZeitraum2.OLEDBConnection = Nothing
        Me.cboColorZeitraum2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorZeitraum2.SelectOnFocus = True
        Me.cboColorZeitraum2.SelectSQL = ""
        Me.cboColorZeitraum2.Size = New System.Drawing.Size(119, 21)
        Me.cboColorZeitraum2.TabIndex = 103
        Me.cboColorZeitraum2.Tag = "NoHome"
        Me.cboColorZeitraum2.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorZeitraum2.TextBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum2.TextColor = System.Drawing.Color.Black
        Me.cboColorZeitraum2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorZeitraum2.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorZeitraum2.Value = ""
        '
        'lblZeitraumEx2
        '
        Me.lblZeitraumEx2.Location = New System.Drawing.Point(20, 741)
        Me.lblZeitraumEx2.Name = "lblZeitraumEx2"
        Me.lblZeitraumEx2.Size = New System.Drawing.Size(72, 20)
        Me.lblZeitraumEx2.TabIndex = 101
        Me.lblZeitraumEx2.Tag = "NoHome"
        Me.lblZeitraumEx2.Values.Text = "2. Zeitraum"
        '
        'cboSizeZeitraum2
        '
        Me.cboSizeZeitraum2.AllowedChars = ""
        Me.cboSizeZeitraum2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSizeZeitraum2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSizeZeitraum2.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSizeZeitraum2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSizeZeitraum2.ButtonTabStop = False
        Me.cboSizeZeitraum2.ButtonToolTip = ""
        Me.cboSizeZeitraum2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSizeZeitraum2.ContextMenuInt = Nothing
        Me.cboSizeZeitraum2.DisplayText = ""
        Me.cboSizeZeitraum2.EingabeToolTip = ""
        Me.cboSizeZeitraum2.ForeColor = System.Drawing.Color.Coral
        Me.cboSizeZeitraum2.IsButtonEnabled = True
        Me.cboSizeZeitraum2.IsButtonVisible = False
        Me.cboSizeZeitraum2.IsCheckForDistinctValues = True
        Me.cboSizeZeitraum2.IsCheckForListItems = False
        Me.cboSizeZeitraum2.IsDisableEvents = False
        Me.cboSizeZeitraum2.IsLabelBold = False
        Me.cboSizeZeitraum2.IsLabelVisible = False
        Me.cboSizeZeitraum2.IsMultiLine = False
        Me.cboSizeZeitraum2.IsReadOnly = False
        Me.cboSizeZeitraum2.IsShowActiveBackColor = False
        Me.cboSizeZeitraum2.IsSorted = True
        Me.cboSizeZeitraum2.Label = "Label1"
        Me.cboSizeZeitraum2.LabelWidth = 120
        Me.cboSizeZeitraum2.Location = New System.Drawing.Point(250, 740)
        Me.cboSizeZeitraum2.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSizeZeitraum2.MaxLength = 0
        Me.cboSizeZeitraum2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSizeZeitraum2.Name = "cboSizeZeitraum2"
        Me.cboSizeZeitraum2.OLEDBConnection = Nothing
        Me.cboSizeZeitraum2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSizeZeitraum2.SelectOnFocus = True
        Me.cboSizeZeitraum2.SelectSQL = ""
        Me.cboSizeZeitraum2.Size = New System.Drawing.Size(75, 21)
        Me.cboSizeZeitraum2.TabIndex = 102
        Me.cboSizeZeitraum2.Tag = "NoHome"
        Me.cboSizeZeitraum2.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSizeZeitraum2.TextBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum2.TextColor = System.Drawing.Color.Black
        Me.cboSizeZeitraum2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSizeZeitraum2.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSizeZeitraum2.Value = ""
        '
        'chkVerlaufZeitraum1
        '
        Me.chkVerlaufZeitraum1.Location = New System.Drawing.Point(485, 717)
        Me.chkVerlaufZeitraum1.Name = "chkVerlaufZeitraum1"
        Me.chkVerlaufZeitraum1.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlaufZeitraum1.TabIndex = 100
        Me.chkVerlaufZeitraum1.Tag = "NoHome"
        Me.chkVerlaufZeitraum1.Values.Text = ""
        '
        'lblZeitraumVerlauf
        '
        Me.lblZeitraumVerlauf.Location = New System.Drawing.Point(457, 688)
        Me.lblZeitraumVerlauf.Name = "lblZeitraumVerlauf"
        Me.lblZeitraumVerlauf.Size = New System.Drawing.Size(71, 20)
        Me.lblZeitraumVerlauf.TabIndex = 96
        Me.lblZeitraumVerlauf.Tag = "NoHome"
        Me.lblZeitraumVerlauf.Values.Text = "Farbverlauf"
        '
        'cboColorZeitraum1
        '
        Me.cboColorZeitraum1.AllowedChars = ""
        Me.cboColorZeitraum1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorZeitraum1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorZeitraum1.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorZeitraum1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorZeitraum1.ButtonTabStop = False
        Me.cboColorZeitraum1.ButtonToolTip = ""
        Me.cboColorZeitraum1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorZeitraum1.ContextMenuInt = Nothing
        Me.cboColorZeitraum1.DisplayText = ""
        Me.cboColorZeitraum1.EingabeToolTip = ""
        Me.cboColorZeitraum1.ForeColor = System.Drawing.Color.Coral
        Me.cboColorZeitraum1.IsButtonEnabled = True
        Me.cboColorZeitraum1.IsButtonVisible = False
        Me.cboColorZeitraum1.IsCheckForDistinctValues = True
        Me.cboColorZeitraum1.IsCheckForListItems = False
        Me.cboColorZeitraum1.IsDisableEvents = False
        Me.cboColorZeitraum1.IsLabelBold = False
        Me.cboColorZeitraum1.IsLabelVisible = False
        Me.cboColorZeitraum1.IsMultiLine = False
        Me.cboColorZeitraum1.IsReadOnly = False
        Me.cboColorZeitraum1.IsShowActiveBackColor = False
        Me.cboColorZeitraum1.IsSorted = True
        Me.cboColorZeitraum1.Label = "Label1"
        Me.cboColorZeitraum1.LabelWidth = 120
        Me.cboColorZeitraum1.Location = New System.Drawing.Point(331, 713)
        Me.cboColorZeitraum1.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorZeitraum1.MaxLength = 0
        Me.cboColorZeitraum1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorZeitraum1.Name = "cboColorZeitraum1"
        Me.cboColorZeitraum1.OLEDBConnection = Nothing
        Me.cboColorZeitraum1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorZeitraum1.SelectOnFocus = True
        Me.cboColorZeitraum1.SelectSQL = ""
        Me.cboColorZeitraum1.Size = New System.Drawing.Size(119, 21)
        Me.cboColorZeitraum1.TabIndex = 99
        Me.cboColorZeitraum1.Tag = "NoHome"
        Me.cboColorZeitraum1.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorZeitraum1.TextBackColor = System.Drawing.Color.White
        Me.cboColorZeitraum1.TextColor = System.Drawing.Color.Black
        Me.cboColorZeitraum1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorZeitraum1.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorZeitraum1.Value = ""
        '
        'lblZeitraumColor
        '
        Me.lblZeitraumColor.Location = New System.Drawing.Point(331, 688)
        Me.lblZeitraumColor.Name = "lblZeitraumColor"
        Me.lblZeitraumColor.Size = New System.Drawing.Size(41, 20)
        Me.lblZeitraumColor.TabIndex = 95
        Me.lblZeitraumColor.Tag = "NoHome"
        Me.lblZeitraumColor.Values.Text = "Farbe"
        '
        'lblZeitraumEx1
        '
        Me.lblZeitraumEx1.Location = New System.Drawing.Point(20, 714)
        Me.lblZeitraumEx1.Name = "lblZeitraumEx1"
        Me.lblZeitraumEx1.Size = New System.Drawing.Size(72, 20)
        Me.lblZeitraumEx1.TabIndex = 97
        Me.lblZeitraumEx1.Tag = "NoHome"
        Me.lblZeitraumEx1.Values.Text = "1. Zeitraum"
        '
        'cboSizeZeitraum1
        '
        Me.cboSizeZeitraum1.AllowedChars = ""
        Me.cboSizeZeitraum1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSizeZeitraum1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSizeZeitraum1.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSizeZeitraum1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSizeZeitraum1.ButtonTabStop = False
        Me.cboSizeZeitraum1.ButtonToolTip = ""
        Me.cboSizeZeitraum1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSizeZeitraum1.ContextMenuInt = Nothing
        Me.cboSizeZeitraum1.DisplayText = ""
        Me.cboSizeZeitraum1.EingabeToolTip = ""
        Me.cboSizeZeitraum1.ForeColor = System.Drawing.Color.Coral
        Me.cboSizeZeitraum1.IsButtonEnabled = True
        Me.cboSizeZeitraum1.IsButtonVisible = False
        Me.cboSizeZeitraum1.IsCheckForDistinctValues = True
        Me.cboSizeZeitraum1.IsCheckForListItems = False
        Me.cboSizeZeitraum1.IsDisableEvents = False
        Me.cboSizeZeitraum1.IsLabelBold = False
        Me.cboSizeZeitraum1.IsLabelVisible = False
        Me.cboSizeZeitraum1.IsMultiLine = False
        Me.cboSizeZeitraum1.IsReadOnly = False
        Me.cboSizeZeitraum1.IsShowActiveBackColor = False
        Me.cboSizeZeitraum1.IsSorted = True
        Me.cboSizeZeitraum1.Label = "Label1"
        Me.cboSizeZeitraum1.LabelWidth = 120
        Me.cboSizeZeitraum1.Location = New System.Drawing.Point(250, 713)
        Me.cboSizeZeitraum1.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSizeZeitraum1.MaxLength = 0
        Me.cboSizeZeitraum1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSizeZeitraum1.Name = "cboSizeZeitraum1"
        Me.cboSizeZeitraum1.OLEDBConnection = Nothing
        Me.cboSizeZeitraum1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSizeZeitraum1.SelectOnFocus = True
        Me.cboSizeZeitraum1.SelectSQL = ""
        Me.cboSizeZeitraum1.Size = New System.Drawing.Size(75, 21)
        Me.cboSizeZeitraum1.TabIndex = 98
        Me.cboSizeZeitraum1.Tag = "NoHome"
        Me.cboSizeZeitraum1.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSizeZeitraum1.TextBackColor = System.Drawing.Color.White
        Me.cboSizeZeitraum1.TextColor = System.Drawing.Color.Black
        Me.cboSizeZeitraum1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSizeZeitraum1.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSizeZeitraum1.Value = ""
        '
        'lblZeitraumSize
        '
        Me.lblZeitraumSize.Location = New System.Drawing.Point(250, 688)
        Me.lblZeitraumSize.Name = "lblZeitraumSize"
        Me.lblZeitraumSize.Size = New System.Drawing.Size(44, 20)
        Me.lblZeitraumSize.TabIndex = 94
        Me.lblZeitraumSize.Tag = "NoHome"
        Me.lblZeitraumSize.Values.Text = "Größe"
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 652)
        Me.Header4.Name = "Header4"
        Me.Header4.Size = New System.Drawing.Size(583, 30)
        Me.Header4.TabIndex = 93
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Zeitraumkarten: Konfiguration der Punktsymbole"
        Me.Header4.Values.Image = Nothing
        '
        'chkKartenbeschriftung
        '
        Me.chkKartenbeschriftung.Location = New System.Drawing.Point(21, 39)
        Me.chkKartenbeschriftung.Name = "chkKartenbeschriftung"
        Me.chkKartenbeschriftung.Size = New System.Drawing.Size(186, 20)
        Me.chkKartenbeschriftung.TabIndex = 3
        Me.chkKartenbeschriftung.Values.Text = "Karte automatisch beschriften"
        '
        'lZeitraumEx6
        '
        Me.lZeitraumEx6.Location = New System.Drawing.Point(21, 573)
        Me.lZeitraumEx6.Name = "lZeitraumEx6"
        Me.lZeitraumEx6.Size = New System.Drawing.Size(41, 20)
        Me.lZeitraumEx6.TabIndex = 86
        Me.lZeitraumEx6.Tag = "NoHome"
        Me.lZeitraumEx6.Values.Text = "Farbe"
        '
        'cboColorDiagramm
        '
        Me.cboColorDiagramm.AllowedChars = ""
        Me.cboColorDiagramm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorDiagramm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorDiagramm.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorDiagramm.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorDiagramm.ButtonTabStop = False
        Me.cboColorDiagramm.ButtonToolTip = ""
        Me.cboColorDiagramm.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorDiagramm.ContextMenuInt = Nothing
        Me.cboColorDiagramm.DisplayText = ""
        Me.cboColorDiagramm.EingabeToolTip = ""
        Me.cboColorDiagramm.ForeColor = System.Drawing.Color.Coral
        Me.cboColorDiagramm.IsButtonEnabled = True
        Me.cboColorDiagramm.IsButtonVisible = False
        Me.cboColorDiagramm.IsCheckForDistinctValues = True
        Me.cboColorDiagramm.IsCheckForListItems = False
        Me.cboColorDiagramm.IsDisableEvents = False
        Me.cboColorDiagramm.IsLabelBold = False
        Me.cboColorDiagramm.IsLabelVisible = False
        Me.cboColorDiagramm.IsMultiLine = False
        Me.cboColorDiagramm.IsReadOnly = False
        Me.cboColorDiagramm.IsShowActiveBackColor = False
        Me.cboColorDiagramm.IsSorted = True
        Me.cboColorDiagramm.Label = "Label1"
        Me.cboColorDiagramm.LabelWidth = 120
        Me.cboColorDiagramm.Location = New System.Drawing.Point(251, 572)
        Me.cboColorDiagramm.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorDiagramm.MaxLength = 0
        Me.cboColorDiagramm.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorDiagramm.Name = "cboColorDiagramm"
        Me.cboColorDiagramm.OLEDBConnection = Nothing
        Me.cboColorDiagramm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorDiagramm.SelectOnFocus = True
        Me.cboColorDiagramm.SelectSQL = ""
        Me.cboColorDiagramm.Size = New System.Drawing.Size(200, 21)
        Me.cboColorDiagramm.TabIndex = 87
        Me.cboColorDiagramm.Tag = "NoHome"
        Me.cboColorDiagramm.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorDiagramm.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorDiagramm.TextBackColor = System.Drawing.Color.White
        Me.cboColorDiagramm.TextColor = System.Drawing.Color.Black
        Me.cboColorDiagramm.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorDiagramm.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorDiagramm.Value = ""
        '
        'txtZeitraum4
        '
        Me.txtZeitraum4.AllowedChars = "0123456789"
        Me.txtZeitraum4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZeitraum4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZeitraum4.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZeitraum4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZeitraum4.ButtonTabStop = False
        Me.txtZeitraum4.ButtonToolTip = ""
        Me.txtZeitraum4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtZeitraum4.ContextMenuInt = Nothing
        Me.txtZeitraum4.DisplayText = ""
        Me.txtZeitraum4.EingabeToolTip = ""
        Me.txtZeitraum4.ForeColor = System.Drawing.Color.Coral
        Me.txtZeitraum4.IsButtonEnabled = True
        Me.txtZeitraum4.IsButtonVisible = False
        Me.txtZeitraum4.IsCheckForDistinctValues = True
        Me.txtZeitraum4.IsCheckForListItems = False
        Me.txtZeitraum4.IsDisableEvents = False
        Me.txtZeitraum4.IsLabelBold = False
        Me.txtZeitraum4.IsLabelVisible = False
        Me.txtZeitraum4.IsMultiLine = False
        Me.txtZeitraum4.IsReadOnly = False
        Me.txtZeitraum4.IsShowActiveBackColor = False
        Me.txtZeitraum4.IsSorted = True
        Me.txtZeitraum4.Label = "Label1"
        Me.txtZeitraum4.LabelWidth = 120
        Me.txtZeitraum4.Location = New System.Drawing.Point(250, 533)
        Me.txtZeitraum4.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZeitraum4.MaxLength = 32767
        Me.txtZeitraum4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZeitraum4.Name = "txtZeitraum4"
        Me.txtZeitraum4.OLEDBConnection = Nothing
        Me.txtZeitraum4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZeitraum4.SelectOnFocus = True
        Me.txtZeitraum4.SelectSQL = ""
        Me.txtZeitraum4.Size = New System.Drawing.Size(75, 21)
        Me.txtZeitraum4.TabIndex = 49
        Me.txtZeitraum4.Tag = "NoHome"
        Me.txtZeitraum4.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZeitraum4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtZeitraum4.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZeitraum4.TextColor = System.Drawing.Color.Black
        Me.txtZeitraum4.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtZeitraum4.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZeitraum4.Value = ""
        '
        'txtZeitraum3
        '
        Me.txtZeitraum3.AllowedChars = "0123456789"
        Me.txtZeitraum3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZeitraum3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZeitraum3.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZeitraum3.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZeitraum3.ButtonTabStop = False
        Me.txtZeitraum3.ButtonToolTip = ""
        Me.txtZeitraum3.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtZeitraum3.ContextMenuInt = Nothing
        Me.txtZeitraum3.DisplayText = ""
        Me.txtZeitraum3.EingabeToolTip = ""
        Me.txtZeitraum3.ForeColor = System.Drawing.Color.Coral
        Me.txtZeitraum3.IsButtonEnabled = True
        Me.txtZeitraum3.IsButtonVisible = False
        Me.txtZeitraum3.IsCheckForDistinctValues = True
        Me.txtZeitraum3.IsCheckForListItems = False
        Me.txtZeitraum3.IsDisableEvents = False
        Me.txtZeitraum3.IsLabelBold = False
        Me.txtZeitraum3.IsLabelVisible = False
        Me.txtZeitraum3.IsMultiLine = False
        Me.txtZeitraum3.IsReadOnly = False
        Me.txtZeitraum3.IsShowActiveBackColor = False
        Me.txtZeitraum3.IsSorted = True
        Me.txtZeitraum3.Label = "Label1"
        Me.txtZeitraum3.LabelWidth = 120
        Me.txtZeitraum3.Location = New System.Drawing.Point(250, 507)
        Me.txtZeitraum3.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZeitraum3.MaxLength = 32767
        Me.txtZeitraum3.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZeitraum3.Name = "txtZeitraum3"
        Me.txtZeitraum3.OLEDBConnection = Nothing
        Me.txtZeitraum3.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZeitraum3.SelectOnFocus = True
        Me.txtZeitraum3.SelectSQL = ""
        Me.txtZeitraum3.Size = New System.Drawing.Size(75, 21)
        Me.txtZeitraum3.TabIndex = 47
        Me.txtZeitraum3.Tag = "NoHome"
        Me.txtZeitraum3.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZeitraum3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtZeitraum3.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZeitraum3.TextColor = System.Drawing.Color.Black
        Me.txtZeitraum3.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtZeitraum3.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZeitraum3.Value = ""
        '
        'txtZeitraum2
        '
        Me.txtZeitraum2.AllowedChars = "0123456789"
        Me.txtZeitraum2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZeitraum2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZeitraum2.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZeitraum2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZeitraum2.ButtonTabStop = False
        Me.txtZeitraum2.ButtonToolTip = ""
        Me.txtZeitraum2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtZeitraum2.ContextMenuInt = Nothing
        Me.txtZeitraum2.DisplayText = ""
        Me.txtZeitraum2.EingabeToolTip = ""
        Me.txtZeitraum2.ForeColor = System.Drawing.Color.Coral
        Me.txtZeitraum2.IsButtonEnabled = True
        Me.txtZeitraum2.IsButtonVisible = False
        Me.txtZeitraum2.IsCheckForDistinctValues = True
        Me.txtZeitraum2.IsCheckForListItems = False
        Me.txtZeitraum2.IsDisableEvents = False
        Me.txtZeitraum2.IsLabelBold = False
        Me.txtZeitraum2.IsLabelVisible = False
        Me.txtZeitraum2.IsMultiLine = False
        Me.txtZeitraum2.IsReadOnly = False
        Me.txtZeitraum2.IsShowActiveBackColor = False
        Me.txtZeitraum2.IsSorted = True
        Me.txtZeitraum2.Label = "Label1"
        Me.txtZeitraum2.LabelWidth = 120
        Me.txtZeitraum2.Location = New System.Drawing.Point(250, 481)
        Me.txtZeitraum2.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZeitraum2.MaxLength = 32767
        Me.txtZeitraum2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZeitraum2.Name = "txtZeitraum2"
        Me.txtZeitraum2.OLEDBConnection = Nothing
        Me.txtZeitraum2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZeitraum2.SelectOnFocus = True
        Me.txtZeitraum2.SelectSQL = ""
        Me.txtZeitraum2.Size = New System.Drawing.Size(75, 21)
        Me.txtZeitraum2.TabIndex = 45
        Me.txtZeitraum2.Tag = "NoHome"
        Me.txtZeitraum2.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZeitraum2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtZeitraum2.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZeitraum2.TextColor = System.Drawing.Color.Black
        Me.txtZeitraum2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtZeitraum2.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZeitraum2.Value = ""
        '
        'txtZeitraum1
        '
        Me.txtZeitraum1.AllowedChars = "0123456789"
        Me.txtZeitraum1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZeitraum1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZeitraum1.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZeitraum1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZeitraum1.ButtonTabStop = False
        Me.txtZeitraum1.ButtonToolTip = ""
        Me.txtZeitraum1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtZeitraum1.ContextMenuInt = Nothing
        Me.txtZeitraum1.DisplayText = ""
        Me.txtZeitraum1.EingabeToolTip = ""
        Me.txtZeitraum1.Enabled = False
        Me.txtZeitraum1.ForeColor = System.Drawing.Color.Coral
        Me.txtZeitraum1.IsButtonEnabled = True
        Me.txtZeitraum1.IsButtonVisible = False
        Me.txtZeitraum1.IsCheckForDistinctValues = True
        Me.txtZeitraum1.IsCheckForListItems = False
        Me.txtZeitraum1.IsDisableEvents = False
        Me.txtZeitraum1.IsLabelBold = False
        Me.txtZeitraum1.IsLabelVisible = False
        Me.txtZeitraum1.IsMultiLine = False
        Me.txtZeitraum1.IsReadOnly = True
        Me.txtZeitraum1.IsShowActiveBackColor = False
        Me.txtZeitraum1.IsSorted = True
        Me.txtZeitraum1.Label = "Label1"
        Me.txtZeitraum1.LabelWidth = 120
        Me.txtZeitraum1.Location = New System.Drawing.Point(250, 455)
        Me.txtZeitraum1.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZeitraum1.MaxLength = 32767
        Me.txtZeitraum1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZeitraum1.Name = "txtZeitraum1"
        Me.txtZeitraum1.OLEDBConnection = Nothing
        Me.txtZeitraum1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZeitraum1.SelectOnFocus = True
        Me.txtZeitraum1.SelectSQL = ""
        Me.txtZeitraum1.Size = New System.Drawing.Size(75, 21)
        Me.txtZeitraum1.TabIndex = 43
        Me.txtZeitraum1.Tag = "NoHome"
        Me.txtZeitraum1.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZeitraum1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtZeitraum1.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZeitraum1.TextColor = System.Drawing.Color.Black
        Me.txtZeitraum1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtZeitraum1.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZeitraum1.Value = ""
        '
        'lblZeitraum4
        '
        Me.lblZeitraum4.Location = New System.Drawing.Point(20, 533)
        Me.lblZeitraum4.Name = "lblZeitraum4"
        Me.lblZeitraum4.Size = New System.Drawing.Size(97, 20)
        Me.lblZeitraum4.TabIndex = 48
        Me.lblZeitraum4.Tag = "NoHome"
        Me.lblZeitraum4.Values.Text = "4. Zeitraum (ab)"
        '
        'lblZeitraum3
        '
        Me.lblZeitraum3.Location = New System.Drawing.Point(20, 507)
        Me.lblZeitraum3.Name = "lblZeitraum3"
        Me.lblZeitraum3.Size = New System.Drawing.Size(97, 20)
        Me.lblZeitraum3.TabIndex = 46
        Me.lblZeitraum3.Tag = "NoHome"
        Me.lblZeitraum3.Values.Text = "3. Zeitraum (ab)"
        '
        'lblZeitraum2
        '
        Me.lblZeitraum2.Location = New System.Drawing.Point(20, 481)
        Me.lblZeitraum2.Name = "lblZeitraum2"
        Me.lblZeitraum2.Size = New System.Drawing.Size(97, 20)
        Me.lblZeitraum2.TabIndex = 44
        Me.lblZeitraum2.Tag = "NoHome"
        Me.lblZeitraum2.Values.Text = "2. Zeitraum (ab)"
        '
        'lblZeitraum1
        '
        Me.lblZeitraum1.Location = New System.Drawing.Point(20, 455)
        Me.lblZeitraum1.Name = "lblZeitraum1"
        Me.lblZeitraum1.Size = New System.Drawing.Size(99, 20)
        Me.lblZeitraum1.TabIndex = 42
        Me.lblZeitraum1.Tag = "NoHome"
        Me.lblZeitraum1.Values.Text = "1. Zeitraum (bis)"
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 419)
        Me.Header3.Name = "Header3"
        Me.Header3.Size = New System.Drawing.Size(583, 30)
        Me.Header3.TabIndex = 41
        Me.Header3.Tag = "NoHome"
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Zeitraumkarten: Konfiguration der Zeiträume und Diagrammsymbole"
        Me.Header3.Values.Image = Nothing
        '
        'chkVerlauf1
        '
        Me.chkVerlauf1.Location = New System.Drawing.Point(485, 370)
        Me.chkVerlauf1.Name = "chkVerlauf1"
        Me.chkVerlauf1.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf1.TabIndex = 40
        Me.chkVerlauf1.Values.Text = ""
        '
        'cboColor1
        '
        Me.cboColor1.AllowedChars = ""
        Me.cboColor1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor1.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor1.ButtonTabStop = False
        Me.cboColor1.ButtonToolTip = ""
        Me.cboColor1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor1.ContextMenuInt = Nothing
        Me.cboColor1.DisplayText = ""
        Me.cboColor1.EingabeToolTip = ""
        Me.cboColor1.ForeColor = System.Drawing.Color.Coral
        Me.cboColor1.IsButtonEnabled = True
        Me.cboColor1.IsButtonVisible = False
        Me.cboColor1.IsCheckForDistinctValues = True
        Me.cboColor1.IsCheckForListItems = False
        Me.cboColor1.IsDisableEvents = False
        Me.cboColor1.IsLabelBold = False
        Me.cboColor1.IsLabelVisible = False
        Me.cboColor1.IsMultiLine = False
        Me.cboColor1.IsReadOnly = False
        Me.cboColor1.IsShowActiveBackColor = False
        Me.cboColor1.IsSorted = True
        Me.cboColor1.Label = "Label1"
        Me.cboColor1.LabelWidth = 120
        Me.cboColor1.Location = New System.Drawing.Point(331, 366)
        Me.cboColor1.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor1.MaxLength = 0
        Me.cboColor1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor1.Name = "cboColor1"
        Me.cboColor1.OLEDBConnection = Nothing
        Me.cboColor1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor1.SelectOnFocus = True
        Me.cboColor1.SelectSQL = ""
        Me.cboColor1.Size = New System.Drawing.Size(119, 21)
        Me.cboColor1.TabIndex = 39
        Me.cboColor1.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor1.TextBackColor = System.Drawing.Color.White
        Me.cboColor1.TextColor = System.Drawing.Color.Black
        Me.cboColor1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor1.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor1.Value = ""
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(20, 367)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(126, 20)
        Me.lbl1.TabIndex = 37
        Me.lbl1.Values.Text = "Raster Messtischblatt"
        '
        'cboSize1
        '
        Me.cboSize1.AllowedChars = ""
        Me.cboSize1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize1.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize1.ButtonTabStop = False
        Me.cboSize1.ButtonToolTip = ""
        Me.cboSize1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize1.ContextMenuInt = Nothing
        Me.cboSize1.DisplayText = ""
        Me.cboSize1.EingabeToolTip = ""
        Me.cboSize1.ForeColor = System.Drawing.Color.Coral
        Me.cboSize1.IsButtonEnabled = True
        Me.cboSize1.IsButtonVisible = False
        Me.cboSize1.IsCheckForDistinctValues = True
        Me.cboSize1.IsCheckForListItems = False
        Me.cboSize1.IsDisableEvents = False
        Me.cboSize1.IsLabelBold = False
        Me.cboSize1.IsLabelVisible = False
        Me.cboSize1.IsMultiLine = False
        Me.cboSize1.IsReadOnly = False
        Me.cboSize1.IsShowActiveBackColor = False
        Me.cboSize1.IsSorted = True
        Me.cboSize1.Label = "Label1"
        Me.cboSize1.LabelWidth = 120
        Me.cboSize1.Location = New System.Drawing.Point(250, 366)
        Me.cboSize1.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize1.MaxLength = 0
        Me.cboSize1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize1.Name = "cboSize1"
        Me.cboSize1.OLEDBConnection = Nothing
        Me.cboSize1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize1.SelectOnFocus = True
        Me.cboSize1.SelectSQL = ""
        Me.cboSize1.Size = New System.Drawing.Size(75, 21)
        Me.cboSize1.TabIndex = 38
        Me.cboSize1.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize1.TextBackColor = System.Drawing.Color.White
        Me.cboSize1.TextColor = System.Drawing.Color.Black
        Me.cboSize1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize1.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize1.Value = ""
        '
        'chkVerlauf2
        '
        Me.chkVerlauf2.Location = New System.Drawing.Point(485, 343)
        Me.chkVerlauf2.Name = "chkVerlauf2"
        Me.chkVerlauf2.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf2.TabIndex = 36
        Me.chkVerlauf2.Values.Text = ""
        '
        'cboColor2
        '
        Me.cboColor2.AllowedChars = ""
        Me.cboColor2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor2.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor2.ButtonTabStop = False
        Me.cboColor2.ButtonToolTip = ""
        Me.cboColor2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor2.ContextMenuInt = Nothing
        Me.cboColor2.DisplayText = ""
        Me.cboColor2.EingabeToolTip = ""
        Me.cboColor2.ForeColor = System.Drawing.Color.Coral
        Me.cboColor2.IsButtonEnabled = True
        Me.cboColor2.IsButtonVisible = False
        Me.cboColor2.IsCheckForDistinctValues = True
        Me.cboColor2.IsCheckForListItems = False
        Me.cboColor2.IsDisableEvents = False
        Me.cboColor2.IsLabelBold = False
        Me.cboColor2.IsLabelVisible = False
        Me.cboColor2.IsMultiLine = False
        Me.cboColor2.IsReadOnly = False
        Me.cboColor2.IsShowActiveBackColor = False
        Me.cboColor2.IsSorted = True
        Me.cboColor2.Label = "Label1"
        Me.cboColor2.LabelWidth = 120
        Me.cboColor2.Location = New System.Drawing.Point(331, 339)
        Me.cboColor2.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor2.MaxLength = 0
        Me.cboColor2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor2.Name = "cboColor2"
        Me.cboColor2.OLEDBConnection = Nothing
        Me.cboColor2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor2.SelectOnFocus = True
        Me.cboColor2.SelectSQL = ""
        Me.cboColor2.Size = New System.Drawing.Size(119, 21)
        Me.cboColor2.TabIndex = 35
        Me.cboColor2.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor2.TextBackColor = System.Drawing.Color.White
        Me.cboColor2.TextColor = System.Drawing.Color.Black
        Me.cboColor2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor2.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor2.Value = ""
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(20, 340)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(99, 20)
        Me.lbl2.TabIndex = 33
        Me.lbl2.Values.Text = "Raster Quadrant"
        '
        'cboSize2
        '
        Me.cboSize2.AllowedChars = ""
        Me.cboSize2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize2.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize2.ButtonTabStop = False
        Me.cboSize2.ButtonToolTip = ""
        Me.cboSize2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize2.ContextMenuInt = Nothing
        Me.cboSize2.DisplayText = ""
        Me.cboSize2.EingabeToolTip = ""
        Me.cboSize2.ForeColor = System.Drawing.Color.Coral
        Me.cboSize2.IsButtonEnabled = True
        Me.cboSize2.IsButtonVisible = False
        Me.cboSize2.IsCheckForDistinctValues = True
        Me.cboSize2.IsCheckForListItems = False
        Me.cboSize2.IsDisableEvents = False
        Me.cboSize2.IsLabelBold = False
        Me.cboSize2.IsLabelVisible = False
        Me.cboSize2.IsMultiLine = False
        Me.cboSize2.IsReadOnly = False
        Me.cboSize2.IsShowActiveBackColor = False
        Me.cboSize2.IsSorted = True
        Me.cboSize2.Label = "Label1"
        Me.cboSize2.LabelWidth = 120
        Me.cboSize2.Location = New System.Drawing.Point(250, 339)
        Me.cboSize2.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize2.MaxLength = 0
        Me.cboSize2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize2.Name = "cboSize2"
        Me.cboSize2.OLEDBConnection = Nothing
        Me.cboSize2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize2.SelectOnFocus = True
        Me.cboSize2.SelectSQL = ""
        Me.cboSize2.Size = New System.Drawing.Size(75, 21)
        Me.cboSize2.TabIndex = 34
        Me.cboSize2.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize2.TextBackColor = System.Drawing.Color.White
        Me.cboSize2.TextColor = System.Drawing.Color.Black
        Me.cboSize2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize2.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize2.Value = ""
        '
        'chkVerlauf4
        '
        Me.chkVerlauf4.Location = New System.Drawing.Point(485, 316)
        Me.chkVerlauf4.Name = "chkVerlauf4"
        Me.chkVerlauf4.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf4.TabIndex = 32
        Me.chkVerlauf4.Values.Text = ""
        '
        'cboColor4
        '
        Me.cboColor4.AllowedChars = ""
        Me.cboColor4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor4.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor4.ButtonTabStop = False
        Me.cboColor4.ButtonToolTip = ""
        Me.cboColor4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor4.ContextMenuInt = Nothing
        Me.cboColor4.DisplayText = ""
        Me.cboColor4.EingabeToolTip = ""
        Me.cboColor4.ForeColor = System.Drawing.Color.Coral
        Me.cboColor4.IsButtonEnabled = True
        Me.cboColor4.IsButtonVisible = False
        Me.cboColor4.IsCheckForDistinctValues = True
        Me.cboColor4.IsCheckForListItems = False
        Me.cboColor4.IsDisableEvents = False
        Me.cboColor4.IsLabelBold = False
        Me.cboColor4.IsLabelVisible = False
        Me.cboColor4.IsMultiLine = False
        Me.cboColor4.IsReadOnly = False
        Me.cboColor4.IsShowActiveBackColor = False
        Me.cboColor4.IsSorted = True
        Me.cboColor4.Label = "Label1"
        Me.cboColor4.LabelWidth = 120
        Me.cboColor4.Location = New System.Drawing.Point(331, 312)
        Me.cboColor4.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor4.MaxLength = 0
        Me.cboColor4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor4.Name = "cboColor4"
        Me.cboColor4.OLEDBConnection = Nothing
        Me.cboColor4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor4.SelectOnFocus = True
        Me.cboColor4.SelectSQL = ""
        Me.cboColor4.Size = New System.Drawing.Size(119, 21)
        Me.cboColor4.TabIndex = 31
        Me.cboColor4.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor4.TextBackColor = System.Drawing.Color.White
        Me.cboColor4.TextColor = System.Drawing.Color.Black
        Me.cboColor4.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor4.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor4.Value = ""
        '
        'lbl4
        '
        Me.lbl4.Location = New System.Drawing.Point(20, 313)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(130, 20)
        Me.lbl4.TabIndex = 29
        Me.lbl4.Values.Text = "Raster 4-tel-Quadrant"
        '
        'cboSize4
        '
        Me.cboSize4.AllowedChars = ""
        Me.cboSize4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize4.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize4.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize4.ButtonTabStop = False
        Me.cboSize4.ButtonToolTip = ""
        Me.cboSize4.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize4.ContextMenuInt = Nothing
        Me.cboSize4.DisplayText = ""
        Me.cboSize4.EingabeToolTip = ""
        Me.cboSize4.ForeColor = System.Drawing.Color.Coral
        Me.cboSize4.IsButtonEnabled = True
        Me.cboSize4.IsButtonVisible = False
        Me.cboSize4.IsCheckForDistinctValues = True
        Me.cboSize4.IsCheckForListItems = False
        Me.cboSize4.IsDisableEvents = False
        Me.cboSize4.IsLabelBold = False
        Me.cboSize4.IsLabelVisible = False
        Me.cboSize4.IsMultiLine = False
        Me.cboSize4.IsReadOnly = False
        Me.cboSize4.IsShowActiveBackColor = False
        Me.cboSize4.IsSorted = True
        Me.cboSize4.Label = "Label1"
        Me.cboSize4.LabelWidth = 120
        Me.cboSize4.Location = New System.Drawing.Point(250, 312)
        Me.cboSize4.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize4.MaxLength = 0
        Me.cboSize4.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize4.Name = "cboSize4"
        Me.cboSize4.OLEDBConnection = Nothing
        Me.cboSize4.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize4.SelectOnFocus = True
        Me.cboSize4.SelectSQL = ""
        Me.cboSize4.Size = New System.Drawing.Size(75, 21)
        Me.cboSize4.TabIndex = 30
        Me.cboSize4.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize4.TextBackColor = System.Drawing.Color.White
        Me.cboSize4.TextColor = System.Drawing.Color.Black
        Me.cboSize4.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize4.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize4.Value = ""
        '
        'chkVerlauf16
        '
        Me.chkVerlauf16.Location = New System.Drawing.Point(485, 289)
        Me.chkVerlauf16.Name = "chkVerlauf16"
        Me.chkVerlauf16.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf16.TabIndex = 28
        Me.chkVerlauf16.Tag = "NoHome"
        Me.chkVerlauf16.Values.Text = ""
        '
        'cboColor16
        '
        Me.cboColor16.AllowedChars = ""
        Me.cboColor16.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor16.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor16.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor16.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor16.ButtonTabStop = False
        Me.cboColor16.ButtonToolTip = ""
        Me.cboColor16.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor16.ContextMenuInt = Nothing
        Me.cboColor16.DisplayText = ""
        Me.cboColor16.EingabeToolTip = ""
        Me.cboColor16.ForeColor = System.Drawing.Color.Coral
        Me.cboColor16.IsButtonEnabled = True
        Me.cboColor16.IsButtonVisible = False
        Me.cboColor16.IsCheckForDistinctValues = True
        Me.cboColor16.IsCheckForListItems = False
        Me.cboColor16.IsDisableEvents = False
        Me.cboColor16.IsLabelBold = False
        Me.cboColor16.IsLabelVisible = False
        Me.cboColor16.IsMultiLine = False
        Me.cboColor16.IsReadOnly = False
        Me.cboColor16.IsShowActiveBackColor = False
        Me.cboColor16.IsSorted = True
        Me.cboColor16.Label = "Label1"
        Me.cboColor16.LabelWidth = 120
        Me.cboColor16.Location = New System.Drawing.Point(331, 285)
        Me.cboColor16.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor16.MaxLength = 0
        Me.cboColor16.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor16.Name = "cboColor16"
        Me.cboColor16.OLEDBConnection = Nothing
        Me.cboColor16.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor16.SelectOnFocus = True
        Me.cboColor16.SelectSQL = ""
        Me.cboColor16.Size = New System.Drawing.Size(119, 21)
        Me.cboColor16.TabIndex = 27
        Me.cboColor16.Tag = "NoHome"
        Me.cboColor16.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor16.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor16.TextBackColor = System.Drawing.Color.White
        Me.cboColor16.TextColor = System.Drawing.Color.Black
        Me.cboColor16.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor16.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor16.Value = ""
        '
        'lbl16
        '
        Me.lbl16.Location = New System.Drawing.Point(20, 286)
        Me.lbl16.Name = "lbl16"
        Me.lbl16.Size = New System.Drawing.Size(136, 20)
        Me.lbl16.TabIndex = 25
        Me.lbl16.Tag = "NoHome"
        Me.lbl16.Values.Text = "Raster 16-tel-Quadrant"
        '
        'cboSize16
        '
        Me.cboSize16.AllowedChars = ""
        Me.cboSize16.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize16.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize16.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize16.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize16.ButtonTabStop = False
        Me.cboSize16.ButtonToolTip = ""
        Me.cboSize16.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize16.ContextMenuInt = Nothing
        Me.cboSize16.DisplayText = ""
        Me.cboSize16.EingabeToolTip = ""
        Me.cboSize16.ForeColor = System.Drawing.Color.Coral
        Me.cboSize16.IsButtonEnabled = True
        Me.cboSize16.IsButtonVisible = False
        Me.cboSize16.IsCheckForDistinctValues = True
        Me.cboSize16.IsCheckForListItems = False
        Me.cboSize16.IsDisableEvents = False
        Me.cboSize16.IsLabelBold = False
        Me.cboSize16.IsLabelVisible = False
        Me.cboSize16.IsMultiLine = False
        Me.cboSize16.IsReadOnly = False
        Me.cboSize16.IsShowActiveBackColor = False
        Me.cboSize16.IsSorted = True
        Me.cboSize16.Label = "Label1"
        Me.cboSize16.LabelWidth = 120
        Me.cboSize16.Location = New System.Drawing.Point(250, 285)
        Me.cboSize16.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize16.MaxLength = 0
        Me.cboSize16.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize16.Name = "cboSize16"
        Me.cboSize16.OLEDBConnection = Nothing
        Me.cboSize16.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize16.SelectOnFocus = True
        Me.cboSize16.SelectSQL = ""
        Me.cboSize16.Size = New System.Drawing.Size(75, 21)
        Me.cboSize16.TabIndex = 26
        Me.cboSize16.Tag = "NoHome"
        Me.cboSize16.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize16.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize16.TextBackColor = System.Drawing.Color.White
        Me.cboSize16.TextColor = System.Drawing.Color.Black
        Me.cboSize16.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize16.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize16.Value = ""
        '
        'chkVerlauf64
        '
        Me.chkVerlauf64.Location = New System.Drawing.Point(485, 262)
        Me.chkVerlauf64.Name = "chkVerlauf64"
        Me.chkVerlauf64.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf64.TabIndex = 24
        Me.chkVerlauf64.Tag = "NoHome"
        Me.chkVerlauf64.Values.Text = ""
        '
        'cboColor64
        '
        Me.cboColor64.AllowedChars = ""
        Me.cboColor64.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor64.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor64.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor64.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor64.ButtonTabStop = False
        Me.cboColor64.ButtonToolTip = ""
        Me.cboColor64.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor64.ContextMenuInt = Nothing
        Me.cboColor64.DisplayText = ""
        Me.cboColor64.EingabeToolTip = ""
        Me.cboColor64.ForeColor = System.Drawing.Color.Coral
        Me.cboColor64.IsButtonEnabled = True
        Me.cboColor64.IsButtonVisible = False
        Me.cboColor64.IsCheckForDistinctValues = True
        Me.cboColor64.IsCheckForListItems = False
        Me.cboColor64.IsDisableEvents = False
        Me.cboColor64.IsLabelBold = False
        Me.cboColor64.IsLabelVisible = False
        Me.cboColor64.IsMultiLine = False
        Me.cboColor64.IsReadOnly = False
        Me.cboColor64.IsShowActiveBackColor = False
        Me.cboColor64.IsSorted = True
        Me.cboColor64.Label = "Label1"
        Me.cboColor64.LabelWidth = 120
        Me.cboColor64.Location = New System.Drawing.Point(331, 258)
        Me.cboColor64.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor64.MaxLength = 0
        Me.cboColor64.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor64.Name = "cboColor64"
        Me.cboColor64.OLEDBConnection = Nothing
        Me.cboColor64.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor64.SelectOnFocus = True
        Me.cboColor64.SelectSQL = ""
        Me.cboColor64.Size = New System.Drawing.Size(119, 21)
        Me.cboColor64.TabIndex = 23
        Me.cboColor64.Tag = "NoHome"
        Me.cboColor64.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor64.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor64.TextBackColor = System.Drawing.Color.White
        Me.cboColor64.TextColor = System.Drawing.Color.Black
        Me.cboColor64.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor64.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor64.Value = ""
        '
        'lbl64
        '
        Me.lbl64.Location = New System.Drawing.Point(20, 259)
        Me.lbl64.Name = "lbl64"
        Me.lbl64.Size = New System.Drawing.Size(136, 20)
        Me.lbl64.TabIndex = 21
        Me.lbl64.Tag = "NoHome"
        Me.lbl64.Values.Text = "Raster 64-tel-Quadrant"
        '
        'cboSize64
        '
        Me.cboSize64.AllowedChars = ""
        Me.cboSize64.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize64.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize64.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize64.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize64.ButtonTabStop = False
        Me.cboSize64.ButtonToolTip = ""
        Me.cboSize64.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize64.ContextMenuInt = Nothing
        Me.cboSize64.DisplayText = ""
        Me.cboSize64.EingabeToolTip = ""
        Me.cboSize64.ForeColor = System.Drawing.Color.Coral
        Me.cboSize64.IsButtonEnabled = True
        Me.cboSize64.IsButtonVisible = False
        Me.cboSize64.IsCheckForDistinctValues = True
        Me.cboSize64.IsCheckForListItems = False
        Me.cboSize64.IsDisableEvents = False
        Me.cboSize64.IsLabelBold = False
        Me.cboSize64.IsLabelVisible = False
        Me.cboSize64.IsMultiLine = False
        Me.cboSize64.IsReadOnly = False
        Me.cboSize64.IsShowActiveBackColor = False
        Me.cboSize64.IsSorted = True
        Me.cboSize64.Label = "Label1"
        Me.cboSize64.LabelWidth = 120
        Me.cboSize64.Location = New System.Drawing.Point(250, 258)
        Me.cboSize64.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize64.MaxLength = 0
        Me.cboSize64.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize64.Name = "cboSize64"
        Me.cboSize64.OLEDBConnection = Nothing
        Me.cboSize64.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize64.SelectOnFocus = True
        Me.cboSize64.SelectSQL = ""
        Me.cboSize64.Size = New System.Drawing.Size(75, 21)
        Me.cboSize64.TabIndex = 22
        Me.cboSize64.Tag = "NoHome"
        Me.cboSize64.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize64.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize64.TextBackColor = System.Drawing.Color.White
        Me.cboSize64.TextColor = System.Drawing.Color.Black
        Me.cboSize64.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize64.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize64.Value = ""
        '
        'chkVerlauf256
        '
        Me.chkVerlauf256.Location = New System.Drawing.Point(485, 235)
        Me.chkVerlauf256.Name = "chkVerlauf256"
        Me.chkVerlauf256.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf256.TabIndex = 20
        Me.chkVerlauf256.Tag = "NoHome"
        Me.chkVerlauf256.Values.Text = ""
        '
        'cboColor256
        '
        Me.cboColor256.AllowedChars = ""
        Me.cboColor256.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor256.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor256.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor256.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor256.ButtonTabStop = False
        Me.cboColor256.ButtonToolTip = ""
        Me.cboColor256.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor256.ContextMenuInt = Nothing
        Me.cboColor256.DisplayText = ""
        Me.cboColor256.EingabeToolTip = ""
        Me.cboColor256.ForeColor = System.Drawing.Color.Coral
        Me.cboColor256.IsButtonEnabled = True
        Me.cboColor256.IsButtonVisible = False
        Me.cboColor256.IsCheckForDistinctValues = True
        Me.cboColor256.IsCheckForListItems = False
        Me.cboColor256.IsDisableEvents = False
        Me.cboColor256.IsLabelBold = False
        Me.cboColor256.IsLabelVisible = False
        Me.cboColor256.IsMultiLine = False
        Me.cboColor256.IsReadOnly = False
        Me.cboColor256.IsShowActiveBackColor = False
        Me.cboColor256.IsSorted = True
        Me.cboColor256.Label = "Label1"
        Me.cboColor256.LabelWidth = 120
        Me.cboColor256.Location = New System.Drawing.Point(331, 231)
        Me.cboColor256.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor256.MaxLength = 0
        Me.cboColor256.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor256.Name = "cboColor256"
        Me.cboColor256.OLEDBConnection = Nothing
        Me.cboColor256.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor256.SelectOnFocus = True
        Me.cboColor256.SelectSQL = ""
        Me.cboColor256.Size = New System.Drawing.Size(119, 21)
        Me.cboColor256.TabIndex = 19
        Me.cboColor256.Tag = "NoHome"
        Me.cboColor256.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor256.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor256.TextBackColor = System.Drawing.Color.White
        Me.cboColor256.TextColor = System.Drawing.Color.Black
        Me.cboColor256.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor256.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor256.Value = ""
        '
        'lbl256
        '
        Me.lbl256.Location = New System.Drawing.Point(20, 232)
        Me.lbl256.Name = "lbl256"
        Me.lbl256.Size = New System.Drawing.Size(143, 20)
        Me.lbl256.TabIndex = 17
        Me.lbl256.Tag = "NoHome"
        Me.lbl256.Values.Text = "Raster 256-tel-Quadrant"
        '
        'cboSize256
        '
        Me.cboSize256.AllowedChars = ""
        Me.cboSize256.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize256.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize256.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize256.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize256.ButtonTabStop = False
        Me.cboSize256.ButtonToolTip = ""
        Me.cboSize256.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize256.ContextMenuInt = Nothing
        Me.cboSize256.DisplayText = ""
        Me.cboSize256.EingabeToolTip = ""
        Me.cboSize256.ForeColor = System.Drawing.Color.Coral
        Me.cboSize256.IsButtonEnabled = True
        Me.cboSize256.IsButtonVisible = False
        Me.cboSize256.IsCheckForDistinctValues = True
        Me.cboSize256.IsCheckForListItems = False
        Me.cboSize256.IsDisableEvents = False
        Me.cboSize256.IsLabelBold = False
        Me.cboSize256.IsLabelVisible = False
        Me.cboSize256.IsMultiLine = False
        Me.cboSize256.IsReadOnly = False
        Me.cboSize256.IsShowActiveBackColor = False
        Me.cboSize256.IsSorted = True
        Me.cboSize256.Label = "Label1"
        Me.cboSize256.LabelWidth = 120
        Me.cboSize256.Location = New System.Drawing.Point(250, 231)
        Me.cboSize256.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize256.MaxLength = 0
        Me.cboSize256.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize256.Name = "cboSize256"
        Me.cboSize256.OLEDBConnection = Nothing
        Me.cboSize256.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize256.SelectOnFocus = True
        Me.cboSize256.SelectSQL = ""
        Me.cboSize256.Size = New System.Drawing.Size(75, 21)
        Me.cboSize256.TabIndex = 18
        Me.cboSize256.Tag = "NoHome"
        Me.cboSize256.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize256.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize256.TextBackColor = System.Drawing.Color.White
        Me.cboSize256.TextColor = System.Drawing.Color.Black
        Me.cboSize256.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize256.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize256.Value = ""
        '
        'chkVerlauf0
        '
        Me.chkVerlauf0.Location = New System.Drawing.Point(485, 208)
        Me.chkVerlauf0.Name = "chkVerlauf0"
        Me.chkVerlauf0.Size = New System.Drawing.Size(19, 13)
        Me.chkVerlauf0.TabIndex = 16
        Me.chkVerlauf0.Values.Text = ""
        '
        'lblVerlauf
        '
        Me.lblVerlauf.Location = New System.Drawing.Point(457, 179)
        Me.lblVerlauf.Name = "lblVerlauf"
        Me.lblVerlauf.Size = New System.Drawing.Size(71, 20)
        Me.lblVerlauf.TabIndex = 12
        Me.lblVerlauf.Values.Text = "Farbverlauf"
        '
        'cboColor0
        '
        Me.cboColor0.AllowedChars = ""
        Me.cboColor0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColor0.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColor0.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColor0.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColor0.ButtonTabStop = False
        Me.cboColor0.ButtonToolTip = ""
        Me.cboColor0.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColor0.ContextMenuInt = Nothing
        Me.cboColor0.DisplayText = ""
        Me.cboColor0.EingabeToolTip = ""
        Me.cboColor0.ForeColor = System.Drawing.Color.Coral
        Me.cboColor0.IsButtonEnabled = True
        Me.cboColor0.IsButtonVisible = False
        Me.cboColor0.IsCheckForDistinctValues = True
        Me.cboColor0.IsCheckForListItems = False
        Me.cboColor0.IsDisableEvents = False
        Me.cboColor0.IsLabelBold = False
        Me.cboColor0.IsLabelVisible = False
        Me.cboColor0.IsMultiLine = False
        Me.cboColor0.IsReadOnly = False
        Me.cboColor0.IsShowActiveBackColor = False
        Me.cboColor0.IsSorted = True
        Me.cboColor0.Label = "Label1"
        Me.cboColor0.LabelWidth = 120
        Me.cboColor0.Location = New System.Drawing.Point(331, 204)
        Me.cboColor0.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColor0.MaxLength = 0
        Me.cboColor0.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColor0.Name = "cboColor0"
        Me.cboColor0.OLEDBConnection = Nothing
        Me.cboColor0.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColor0.SelectOnFocus = True
        Me.cboColor0.SelectSQL = ""
        Me.cboColor0.Size = New System.Drawing.Size(119, 21)
        Me.cboColor0.TabIndex = 15
        Me.cboColor0.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColor0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColor0.TextBackColor = System.Drawing.Color.White
        Me.cboColor0.TextColor = System.Drawing.Color.Black
        Me.cboColor0.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColor0.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColor0.Value = ""
        '
        'lblColor
        '
        Me.lblColor.Location = New System.Drawing.Point(331, 179)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(41, 20)
        Me.lblColor.TabIndex = 11
        Me.lblColor.Values.Text = "Farbe"
        '
        'lbl0
        '
        Me.lbl0.Location = New System.Drawing.Point(20, 205)
        Me.lbl0.Name = "lbl0"
        Me.lbl0.Size = New System.Drawing.Size(129, 20)
        Me.lbl0.TabIndex = 13
        Me.lbl0.Values.Text = "Punktgenaue Anzeige"
        '
        'cboSize0
        '
        Me.cboSize0.AllowedChars = ""
        Me.cboSize0.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSize0.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSize0.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSize0.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSize0.ButtonTabStop = False
        Me.cboSize0.ButtonToolTip = ""
        Me.cboSize0.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSize0.ContextMenuInt = Nothing
        Me.cboSize0.DisplayText = ""
        Me.cboSize0.EingabeToolTip = ""
        Me.cboSize0.ForeColor = System.Drawing.Color.Coral
        Me.cboSize0.IsButtonEnabled = True
        Me.cboSize0.IsButtonVisible = False
        Me.cboSize0.IsCheckForDistinctValues = True
        Me.cboSize0.IsCheckForListItems = False
        Me.cboSize0.IsDisableEvents = False
        Me.cboSize0.IsLabelBold = False
        Me.cboSize0.IsLabelVisible = False
        Me.cboSize0.IsMultiLine = False
        Me.cboSize0.IsReadOnly = False
        Me.cboSize0.IsShowActiveBackColor = False
        Me.cboSize0.IsSorted = True
        Me.cboSize0.Label = "Label1"
        Me.cboSize0.LabelWidth = 120
        Me.cboSize0.Location = New System.Drawing.Point(250, 204)
        Me.cboSize0.Margin = New System.Windows.Forms.Padding(1)
        Me.cboSize0.MaxLength = 0
        Me.cboSize0.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSize0.Name = "cboSize0"
        Me.cboSize0.OLEDBConnection = Nothing
        Me.cboSize0.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSize0.SelectOnFocus = True
        Me.cboSize0.SelectSQL = ""
        Me.cboSize0.Size = New System.Drawing.Size(75, 21)
        Me.cboSize0.TabIndex = 14
        Me.cboSize0.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSize0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSize0.TextBackColor = System.Drawing.Color.White
        Me.cboSize0.TextColor = System.Drawing.Color.Black
        Me.cboSize0.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSize0.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboSize0.Value = ""
        '
        'lblSize
        '
        Me.lblSize.Location = New System.Drawing.Point(250, 179)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(44, 20)
        Me.lblSize.TabIndex = 10
        Me.lblSize.Values.Text = "Größe"
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 143)
        Me.Header2.Name = "Header2"
        Me.Header2.Size = New System.Drawing.Size(583, 30)
        Me.Header2.TabIndex = 9
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Farbe und Größe der Fundpunktsymbole"
        Me.Header2.Values.Image = Nothing
        '
        'cboLineSize
        '
        Me.cboLineSize.AllowedChars = ""
        Me.cboLineSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLineSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLineSize.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLineSize.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboLineSize.ButtonTabStop = False
        Me.cboLineSize.ButtonToolTip = ""
        Me.cboLineSize.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboLineSize.ContextMenuInt = Nothing
        Me.cboLineSize.DisplayText = ""
        Me.cboLineSize.EingabeToolTip = ""
        Me.cboLineSize.ForeColor = System.Drawing.Color.Coral
        Me.cboLineSize.IsButtonEnabled = True
        Me.cboLineSize.IsButtonVisible = False
        Me.cboLineSize.IsCheckForDistinctValues = True
        Me.cboLineSize.IsCheckForListItems = False
        Me.cboLineSize.IsDisableEvents = False
        Me.cboLineSize.IsLabelBold = False
        Me.cboLineSize.IsLabelVisible = False
        Me.cboLineSize.IsMultiLine = False
        Me.cboLineSize.IsReadOnly = False
        Me.cboLineSize.IsShowActiveBackColor = False
        Me.cboLineSize.IsSorted = True
        Me.cboLineSize.Label = "Label1"
        Me.cboLineSize.LabelWidth = 120
        Me.cboLineSize.Location = New System.Drawing.Point(251, 92)
        Me.cboLineSize.Margin = New System.Windows.Forms.Padding(1)
        Me.cboLineSize.MaxLength = 0
        Me.cboLineSize.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLineSize.Name = "cboLineSize"
        Me.cboLineSize.OLEDBConnection = Nothing
        Me.cboLineSize.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLineSize.SelectOnFocus = True
        Me.cboLineSize.SelectSQL = ""
        Me.cboLineSize.Size = New System.Drawing.Size(200, 21)
        Me.cboLineSize.TabIndex = 8
        Me.cboLineSize.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLineSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLineSize.TextBackColor = System.Drawing.Color.White
        Me.cboLineSize.TextColor = System.Drawing.Color.Black
        Me.cboLineSize.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboLineSize.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboLineSize.Value = ""
        '
        'cboColorTKGitter
        '
        Me.cboColorTKGitter.AllowedChars = ""
        Me.cboColorTKGitter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboColorTKGitter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboColorTKGitter.BackGroundColor = System.Drawing.Color.Empty
        Me.cboColorTKGitter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboColorTKGitter.ButtonTabStop = False
        Me.cboColorTKGitter.ButtonToolTip = ""
        Me.cboColorTKGitter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboColorTKGitter.ContextMenuInt = Nothing
        Me.cboColorTKGitter.DisplayText = ""
        Me.cboColorTKGitter.EingabeToolTip = ""
        Me.cboColorTKGitter.ForeColor = System.Drawing.Color.Coral
        Me.cboColorTKGitter.IsButtonEnabled = True
        Me.cboColorTKGitter.IsButtonVisible = False
        Me.cboColorTKGitter.IsCheckForDistinctValues = True
        Me.cboColorTKGitter.IsCheckForListItems = False
        Me.cboColorTKGitter.IsDisableEvents = False
        Me.cboColorTKGitter.IsLabelBold = False
        Me.cboColorTKGitter.IsLabelVisible = False
        Me.cboColorTKGitter.IsMultiLine = False
        Me.cboColorTKGitter.IsReadOnly = False
        Me.cboColorTKGitter.IsShowActiveBackColor = False
        Me.cboColorTKGitter.IsSorted = True
        Me.cboColorTKGitter.Label = "Label1"
        Me.cboColorTKGitter.LabelWidth = 120
        Me.cboColorTKGitter.Location = New System.Drawing.Point(251, 65)
        Me.cboColorTKGitter.Margin = New System.Windows.Forms.Padding(1)
        Me.cboColorTKGitter.MaxLength = 0
        Me.cboColorTKGitter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboColorTKGitter.Name = "cboColorTKGitter"
        Me.cboColorTKGitter.OLEDBConnection = Nothing
        Me.cboColorTKGitter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboColorTKGitter.SelectOnFocus = True
        Me.cboColorTKGitter.SelectSQL = ""
        Me.cboColorTKGitter.Size = New System.Drawing.Size(200, 21)
        Me.cboColorTKGitter.TabIndex = 6
        Me.cboColorTKGitter.TextActiveBackColor = System.Drawing.Color.White
        Me.cboColorTKGitter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboColorTKGitter.TextBackColor = System.Drawing.Color.White
        Me.cboColorTKGitter.TextColor = System.Drawing.Color.Black
        Me.cboColorTKGitter.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboColorTKGitter.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboColorTKGitter.Value = ""
        '
        'lblLineSize
        '
        Me.lblLineSize.Location = New System.Drawing.Point(21, 92)
        Me.lblLineSize.Name = "lblLineSize"
        Me.lblLineSize.Size = New System.Drawing.Size(169, 20)
        Me.lblLineSize.TabIndex = 7
        Me.lblLineSize.Values.Text = "Linienstärke des TK25-Gitters"
        '
        'lblColorTKGitter
        '
        Me.lblColorTKGitter.Location = New System.Drawing.Point(21, 65)
        Me.lblColorTKGitter.Name = "lblColorTKGitter"
        Me.lblColorTKGitter.Size = New System.Drawing.Size(134, 20)
        Me.lblColorTKGitter.TabIndex = 5
        Me.lblColorTKGitter.Values.Text = "Farbe des TK25-Gitters"
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(583, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Kartenansicht"
        Me.Header1.Values.Image = Nothing
        '
        'ctlFundpunktanzeige
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlFundpunktanzeige"
        Me.Size = New System.Drawing.Size(583, 860)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
