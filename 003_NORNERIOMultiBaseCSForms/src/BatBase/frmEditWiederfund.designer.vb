Namespace BatBase
Partial Class frmEditWiederfund
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditWiederfund))
        Me.PanelLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdRefresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtLaenge5Finger = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGeschlecht = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAlter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBeringungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBiotop = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtOrt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtMasse = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtZustand = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtUnterarmlaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHabitat = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeringungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.txtQuartier = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.cmdBeringungsdatum = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAktuellerZustand = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtKoerperseite = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerletzung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdDummy2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUnklareMeldung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.chkKarteSended = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdDummy1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeft.SuspendLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup3.Panel.SuspendLayout()
        Me.KryptonHeaderGroup3.SuspendLayout()
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRight.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.KryptonHeaderGroup3)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeft.Location = New System.Drawing.Point(3, 3)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.PanelLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelLeft.Size = New System.Drawing.Size(462, 471)
        Me.PanelLeft.TabIndex = 0
        '
        'KryptonHeaderGroup3
        '
        Me.KryptonHeaderGroup3.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup3.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdRefresh})
        Me.KryptonHeaderGroup3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup3.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderGroup3.Name = "KryptonHeaderGroup3"
        '
        'KryptonHeaderGroup3.Panel
        '
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtLaenge5Finger)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtGeschlecht)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtAlter)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtNachweistyp)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtBeringer)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.lblBeringungsdatum)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtRingnummer)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtBiotop)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtOrt)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtArt)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtMasse)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtZustand)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtUnterarmlaenge)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtHabitat)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtBeringungsdatum)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtQuartier)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.cmdBeringungsdatum)
        Me.KryptonHeaderGroup3.Panel.Controls.Add(Me.txtReproduktion)
        Me.KryptonHeaderGroup3.Size = New System.Drawing.Size(462, 468)
        Me.KryptonHeaderGroup3.TabIndex = 0
        Me.KryptonHeaderGroup3.ValuesPrimary.Heading = "Daten zum Wiederfund"
        Me.KryptonHeaderGroup3.ValuesPrimary.Image = Nothing
        '
        'cmdRefresh
        '
        Me.cmdRefresh.ToolTipTitle = "Auswahllisten neu laden"
        Me.cmdRefresh.UniqueName = "4F4EA3233B7046958883099792CE941A"
        '
        'txtLaenge5Finger
        '
        Me.txtLaenge5Finger.AllowedChars = "0123456789,."
        Me.txtLaenge5Finger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLaenge5Finger.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLaenge5Finger.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLaenge5Finger.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLaenge5Finger.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLaenge5Finger.ButtonTabStop = False
        Me.txtLaenge5Finger.ButtonToolTip = ""
        Me.txtLaenge5Finger.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLaenge5Finger.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtLaenge5Finger.ContextMenuInt = Nothing
        Me.txtLaenge5Finger.DisplayMember = ""
        Me.txtLaenge5Finger.DisplayText = ""
        Me.txtLaenge5Finger.EingabeToolTip = ""
        Me.txtLaenge5Finger.Einheit = "mm"
        Me.txtLaenge5Finger.EinheitWidth = 30
        Me.txtLaenge5Finger.ForeColor = System.Drawing.Color.Coral
        Me.txtLaenge5Finger.IsButtonEnabled = True
        Me.txtLaenge5Finger.IsButtonVisible = False
        Me.txtLaenge5Finger.IsCheckForDistinctValues = True
        Me.txtLaenge5Finger.IsCheckForListItems = False
        Me.txtLaenge5Finger.IsDisableEvents = False
        Me.txtLaenge5Finger.IsEinheitVisible = True
        Me.txtLaenge5Finger.IsLabelBold = False
        Me.txtLaenge5Finger.IsLabelVisible = True
        Me.txtLaenge5Finger.IsMultiLine = False
        Me.txtLaenge5Finger.IsReadOnly = False
        Me.txtLaenge5Finger.IsShowActiveBackColor = False
        Me.txtLaenge5Finger.IsSorted = True
        Me.txtLaenge5Finger.Label = "Länge 5. Finger"
        Me.txtLaenge5Finger.LabelWidth = 130
        Me.txtLaenge5Finger.Location = New System.Drawing.Point(8, 251)
        Me.txtLaenge5Finger.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtLaenge5Finger.MaxLength = 0
        Me.txtLaenge5Finger.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLaenge5Finger.Name = "txtLaenge5Finger"
        Me.txtLaenge5Finger.OLEDBConnection = Nothing
        Me.txtLaenge5Finger.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLaenge5Finger.SelectOnFocus = True
        Me.txtLaenge5Finger.SelectSQL = ""
        Me.txtLaenge5Finger.Size = New System.Drawing.Size(443, 21)
        Me.txtLaenge5Finger.TabIndex = 10
        Me.txtLaenge5Finger.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLaenge5Finger.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLaenge5Finger.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtLaenge5Finger.TextColor = System.Drawing.Color.Black
        Me.txtLaenge5Finger.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtLaenge5Finger.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLaenge5Finger.Value = ""
        Me.txtLaenge5Finger.ValueMember = ""
        '
        'txtGeschlecht
        '
        Me.txtGeschlecht.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeschlecht.ButtonTabStop = False
        Me.txtGeschlecht.ButtonToolTip = ""
        Me.txtGeschlecht.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeschlecht.DataTable = Nothing
        Me.txtGeschlecht.DisplayMember = ""
        Me.txtGeschlecht.ExcludeSearchColumns = CType(resources.GetObject("txtGeschlecht.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.IsButtonEnabled = True
        Me.txtGeschlecht.IsClosePopupIfNone = True
        Me.txtGeschlecht.IsLabelBold = False
        Me.txtGeschlecht.IsLabelVisible = True
        Me.txtGeschlecht.IsOpenPopupIfNone = True
        Me.txtGeschlecht.IsReadOnly = False
        Me.txtGeschlecht.IsResetTextOnValidate = True
        Me.txtGeschlecht.IsShowActiveBackColor = False
        Me.txtGeschlecht.IsShowAllIfNone = True
        Me.txtGeschlecht.IsShowAllIfOnlyOneLeft = False
        Me.txtGeschlecht.IsShowListToolTips = True
        Me.txtGeschlecht.Label = "Geschlecht"
        Me.txtGeschlecht.LabelWidth = 130
        Me.txtGeschlecht.ListTimerInterval = 400
        Me.txtGeschlecht.ListToolTipsDelay = 1000
        Me.txtGeschlecht.ListToolTipsPositionDelta_X = 10
        Me.txtGeschlecht.ListToolTipsPositionDelta_Y = 24
        Me.txtGeschlecht.Location = New System.Drawing.Point(8, 143)
        Me.txtGeschlecht.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtGeschlecht.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeschlecht.Name = "txtGeschlecht"
        Me.txtGeschlecht.OnlySearchColumns = CType(resources.GetObject("txtGeschlecht.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeschlecht.OwnerForm = Nothing
        Me.txtGeschlecht.PopupMinimumWidth = 300
        Me.txtGeschlecht.SearchInText = True
        Me.txtGeschlecht.SearchInValueMember = True
        Me.txtGeschlecht.SearchOnlyDisplayMember = False
        Me.txtGeschlecht.SelectOnFocus = True
        Me.txtGeschlecht.Size = New System.Drawing.Size(443, 21)
        Me.txtGeschlecht.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGeschlecht.SortedColumn = ""
        Me.txtGeschlecht.TabIndex = 6
        Me.txtGeschlecht.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.TextBackColor = System.Drawing.Color.White
        Me.txtGeschlecht.Ticks = CType(0, Long)
        Me.txtGeschlecht.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtGeschlecht.Value = ""
        Me.txtGeschlecht.ValueMember = ""
        Me.txtGeschlecht.VisibleColumns = CType(resources.GetObject("txtGeschlecht.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtAlter
        '
        Me.txtAlter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlter.ButtonTabStop = False
        Me.txtAlter.ButtonToolTip = ""
        Me.txtAlter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlter.DataTable = Nothing
        Me.txtAlter.DisplayMember = ""
        Me.txtAlter.ExcludeSearchColumns = CType(resources.GetObject("txtAlter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.IsButtonEnabled = True
        Me.txtAlter.IsClosePopupIfNone = True
        Me.txtAlter.IsLabelBold = False
        Me.txtAlter.IsLabelVisible = True
        Me.txtAlter.IsOpenPopupIfNone = True
        Me.txtAlter.IsReadOnly = False
        Me.txtAlter.IsResetTextOnValidate = True
        Me.txtAlter.IsShowActiveBackColor = False
        Me.txtAlter.IsShowAllIfNone = True
        Me.txtAlter.IsShowAllIfOnlyOneLeft = False
        Me.txtAlter.IsShowListToolTips = True
        Me.txtAlter.Label = "Alter"
        Me.txtAlter.LabelWidth = 130
        Me.txtAlter.ListTimerInterval = 400
        Me.txtAlter.ListToolTipsDelay = 1000
        Me.txtAlter.ListToolTipsPositionDelta_X = 10
        Me.txtAlter.ListToolTipsPositionDelta_Y = 24
        Me.txtAlter.Location = New System.Drawing.Point(8, 170)
        Me.txtAlter.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtAlter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.OnlySearchColumns = CType(resources.GetObject("txtAlter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlter.OwnerForm = Nothing
        Me.txtAlter.PopupMinimumWidth = 300
        Me.txtAlter.SearchInText = True
        Me.txtAlter.SearchInValueMember = True
        Me.txtAlter.SearchOnlyDisplayMember = False
        Me.txtAlter.SelectOnFocus = True
        Me.txtAlter.Size = New System.Drawing.Size(443, 21)
        Me.txtAlter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAlter.SortedColumn = ""
        Me.txtAlter.TabIndex = 7
        Me.txtAlter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlter.TextBackColor = System.Drawing.Color.White
        Me.txtAlter.Ticks = CType(0, Long)
        Me.txtAlter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtAlter.Value = ""
        Me.txtAlter.ValueMember = ""
        Me.txtAlter.VisibleColumns = CType(resources.GetObject("txtAlter.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachweistyp.ButtonTabStop = False
        Me.txtNachweistyp.ButtonToolTip = ""
        Me.txtNachweistyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNachweistyp.DataTable = Nothing
        Me.txtNachweistyp.DisplayMember = ""
        Me.txtNachweistyp.ExcludeSearchColumns = CType(resources.GetObject("txtNachweistyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.IsButtonEnabled = True
        Me.txtNachweistyp.IsClosePopupIfNone = True
        Me.txtNachweistyp.IsLabelBold = False
        Me.txtNachweistyp.IsLabelVisible = True
        Me.txtNachweistyp.IsOpenPopupIfNone = True
        Me.txtNachweistyp.IsReadOnly = False
        Me.txtNachweistyp.IsResetTextOnValidate = True
        Me.txtNachweistyp.IsShowActiveBackColor = False
        Me.txtNachweistyp.IsShowAllIfNone = True
        Me.txtNachweistyp.IsShowAllIfOnlyOneLeft = False
        Me.txtNachweistyp.IsShowListToolTips = True
        Me.txtNachweistyp.Label = "Nachweistyp"
        Me.txtNachweistyp.LabelWidth = 130
        Me.txtNachweistyp.ListTimerInterval = 400
        Me.txtNachweistyp.ListToolTipsDelay = 1000
        Me.txtNachweistyp.ListToolTipsPositionDelta_X = 10
        Me.txtNachweistyp.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweistyp.Location = New System.Drawing.Point(8, 305)
        Me.txtNachweistyp.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtNachweistyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.OnlySearchColumns = CType(resources.GetObject("txtNachweistyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.OwnerForm = Nothing
        Me.txtNachweistyp.PopupMinimumWidth = 300
        Me.txtNachweistyp.SearchInText = True
        Me.txtNachweistyp.SearchInValueMember = True
        Me.txtNachweistyp.SearchOnlyDisplayMember = False
        Me.txtNachweistyp.SelectOnFocus = True
        Me.txtNachweistyp.Size = New System.Drawing.Size(443, 21)
        Me.txtNachweistyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweistyp.SortedColumn = ""
        Me.txtNachweistyp.TabIndex = 12
        Me.txtNachweistyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.Ticks = CType(0, Long)
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtNachweistyp.Value = ""
        Me.txtNachweistyp.ValueMember = ""
        Me.txtNachweistyp.VisibleColumns = CType(resources.GetObject("txtNachweistyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtBeringer
        '
        Me.txtBeringer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringer.ButtonTabStop = False
        Me.txtBeringer.ButtonToolTip = ""
        Me.txtBeringer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringer.DataTable = Nothing
        Me.txtBeringer.DisplayMember = ""
        Me.txtBeringer.ExcludeSearchColumns = CType(resources.GetObject("txtBeringer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.IsButtonEnabled = True
        Me.txtBeringer.IsClosePopupIfNone = True
        Me.txtBeringer.IsLabelBold = False
        Me.txtBeringer.IsLabelVisible = True
        Me.txtBeringer.IsOpenPopupIfNone = True
        Me.txtBeringer.IsReadOnly = False
        Me.txtBeringer.IsResetTextOnValidate = True
        Me.txtBeringer.IsShowActiveBackColor = False
        Me.txtBeringer.IsShowAllIfNone = True
        Me.txtBeringer.IsShowAllIfOnlyOneLeft = False
        Me.txtBeringer.IsShowListToolTips = True
        Me.txtBeringer.Label = "Beobachter"
        Me.txtBeringer.LabelWidth = 130
        Me.txtBeringer.ListTimerInterval = 400
        Me.txtBeringer.ListToolTipsDelay = 1000
        Me.txtBeringer.ListToolTipsPositionDelta_X = 10
        Me.txtBeringer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeringer.Location = New System.Drawing.Point(8, 33)
        Me.txtBeringer.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtBeringer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.OnlySearchColumns = CType(resources.GetObject("txtBeringer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeringer.OwnerForm = Me
        Me.txtBeringer.PopupMinimumWidth = 300
        Me.txtBeringer.SearchInText = True
        Me.txtBeringer.SearchInValueMember = True
        Me.txtBeringer.SearchOnlyDisplayMember = False
        Me.txtBeringer.SelectOnFocus = True
        Me.txtBeringer.Size = New System.Drawing.Size(443, 21)
        Me.txtBeringer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeringer.SortedColumn = ""
        Me.txtBeringer.TabIndex = 1
        Me.txtBeringer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringer.TextBackColor = System.Drawing.Color.White
        Me.txtBeringer.Ticks = CType(0, Long)
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBeringer.Value = ""
        Me.txtBeringer.ValueMember = ""
        Me.txtBeringer.VisibleColumns = CType(resources.GetObject("txtBeringer.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'lblBeringungsdatum
        '
        Me.lblBeringungsdatum.Location = New System.Drawing.Point(10, 88)
        Me.lblBeringungsdatum.Name = "lblBeringungsdatum"
        Me.lblBeringungsdatum.Size = New System.Drawing.Size(110, 20)
        Me.lblBeringungsdatum.TabIndex = 20
        Me.lblBeringungsdatum.Values.Text = "Wiederfunddatum"
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Me.txtRingnummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingnummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingnummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingnummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingnummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingnummer.ButtonTabStop = False
        Me.txtRingnummer.ButtonToolTip = "Ringnummer prüfen"
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRingnummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtRingnummer.ContextMenuInt = Nothing
        Me.txtRingnummer.DisplayMember = ""
        Me.txtRingnummer.DisplayText = ""
        Me.txtRingnummer.EingabeToolTip = ""
        Me.txtRingnummer.Einheit = "Label1"
        Me.txtRingnummer.EinheitWidth = 30
        Me.txtRingnummer.ForeColor = System.Drawing.Color.Coral
        Me.txtRingnummer.IsButtonEnabled = True
        Me.txtRingnummer.IsButtonVisible = True
        Me.txtRingnummer.IsCheckForDistinctValues = True
        Me.txtRingnummer.IsCheckForListItems = False
        Me.txtRingnummer.IsDisableEvents = False
        Me.txtRingnummer.IsEinheitVisible = False
        Me.txtRingnummer.IsLabelBold = False
        Me.txtRingnummer.IsLabelVisible = True
        Me.txtRingnummer.IsMultiLine = False
        Me.txtRingnummer.IsReadOnly = False
        Me.txtRingnummer.IsShowActiveBackColor = False
        Me.txtRingnummer.IsSorted = True
        Me.txtRingnummer.Label = "Ringnummer"
        Me.txtRingnummer.LabelWidth = 130
        Me.txtRingnummer.Location = New System.Drawing.Point(8, 6)
        Me.txtRingnummer.MaxLength = 0
        Me.txtRingnummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.OLEDBConnection = Nothing
        Me.txtRingnummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.SelectSQL = ""
        Me.txtRingnummer.Size = New System.Drawing.Size(443, 21)
        Me.txtRingnummer.TabIndex = 0
        Me.txtRingnummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingnummer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingnummer.TextColor = System.Drawing.Color.Black
        Me.txtRingnummer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingnummer.Value = ""
        Me.txtRingnummer.ValueMember = ""
        '
        'txtBiotop
        '
        Me.txtBiotop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBiotop.ButtonTabStop = False
        Me.txtBiotop.ButtonToolTip = ""
        Me.txtBiotop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBiotop.DataTable = Nothing
        Me.txtBiotop.DisplayMember = ""
        Me.txtBiotop.ExcludeSearchColumns = CType(resources.GetObject("txtBiotop.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.IsButtonEnabled = True
        Me.txtBiotop.IsClosePopupIfNone = True
        Me.txtBiotop.IsLabelBold = False
        Me.txtBiotop.IsLabelVisible = True
        Me.txtBiotop.IsOpenPopupIfNone = True
        Me.txtBiotop.IsReadOnly = False
        Me.txtBiotop.IsResetTextOnValidate = True
        Me.txtBiotop.IsShowActiveBackColor = False
        Me.txtBiotop.IsShowAllIfNone = True
        Me.txtBiotop.IsShowAllIfOnlyOneLeft = False
        Me.txtBiotop.IsShowListToolTips = True
        Me.txtBiotop.Label = "Biotop"
        Me.txtBiotop.LabelWidth = 130
        Me.txtBiotop.ListTimerInterval = 400
        Me.txtBiotop.ListToolTipsDelay = 1000
        Me.txtBiotop.ListToolTipsPositionDelta_X = 10
        Me.txtBiotop.ListToolTipsPositionDelta_Y = 24
        Me.txtBiotop.Location = New System.Drawing.Point(8, 386)
        Me.txtBiotop.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtBiotop.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.OnlySearchColumns = CType(resources.GetObject("txtBiotop.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBiotop.OwnerForm = Nothing
        Me.txtBiotop.PopupMinimumWidth = 300
        Me.txtBiotop.SearchInText = True
        Me.txtBiotop.SearchInValueMember = True
        Me.txtBiotop.SearchOnlyDisplayMember = False
        Me.txtBiotop.SelectOnFocus = True
        Me.txtBiotop.Size = New System.Drawing.Size(443, 21)
        Me.txtBiotop.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBiotop.SortedColumn = ""
        Me.txtBiotop.TabIndex = 15
        Me.txtBiotop.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBiotop.TextBackColor = System.Drawing.Color.White
        Me.txtBiotop.Ticks = CType(0, Long)
        Me.txtBiotop.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBiotop.Value = ""
        Me.txtBiotop.ValueMember = ""
        Me.txtBiotop.VisibleColumns = CType(resources.GetObject("txtBiotop.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtOrt
        '
        Me.txtOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrt.ButtonTabStop = False
        Me.txtOrt.ButtonToolTip = ""
        Me.txtOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrt.DataTable = Nothing
        Me.txtOrt.DisplayMember = ""
        Me.txtOrt.ExcludeSearchColumns = CType(resources.GetObject("txtOrt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrt.IsButtonEnabled = True
        Me.txtOrt.IsClosePopupIfNone = True
        Me.txtOrt.IsLabelBold = False
        Me.txtOrt.IsLabelVisible = True
        Me.txtOrt.IsOpenPopupIfNone = True
        Me.txtOrt.IsReadOnly = False
        Me.txtOrt.IsResetTextOnValidate = True
        Me.txtOrt.IsShowActiveBackColor = False
        Me.txtOrt.IsShowAllIfNone = True
        Me.txtOrt.IsShowAllIfOnlyOneLeft = False
        Me.txtOrt.IsShowListToolTips = True
        Me.txtOrt.Label = "Wiederfundort"
        Me.txtOrt.LabelWidth = 130
        Me.txtOrt.ListTimerInterval = 400
        Me.txtOrt.ListToolTipsDelay = 1000
        Me.txtOrt.ListToolTipsPositionDelta_X = 10
        Me.txtOrt.ListToolTipsPositionDelta_Y = 24
        Me.txtOrt.Location = New System.Drawing.Point(8, 60)
        Me.txtOrt.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.OnlySearchColumns = CType(resources.GetObject("txtOrt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtOrt.OwnerForm = Nothing
        Me.txtOrt.PopupMinimumWidth = 300
        Me.txtOrt.SearchInText = True
        Me.txtOrt.SearchInValueMember = True
        Me.txtOrt.SearchOnlyDisplayMember = False
        Me.txtOrt.SelectOnFocus = True
        Me.txtOrt.Size = New System.Drawing.Size(443, 21)
        Me.txtOrt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtOrt.SortedColumn = ""
        Me.txtOrt.TabIndex = 2
        Me.txtOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrt.TextBackColor = System.Drawing.Color.White
        Me.txtOrt.Ticks = CType(0, Long)
        Me.txtOrt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtOrt.Value = ""
        Me.txtOrt.ValueMember = ""
        Me.txtOrt.VisibleColumns = CType(resources.GetObject("txtOrt.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtArt
        '
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.Label = "Fledermausart"
        Me.txtArt.LabelWidth = 130
        Me.txtArt.ListTimerInterval = 400
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(8, 116)
        Me.txtArt.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(443, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 5
        Me.txtArt.TabStop = False
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtMasse
        '
        Me.txtMasse.AllowedChars = "0123456789,."
        Me.txtMasse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMasse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMasse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMasse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMasse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMasse.ButtonTabStop = False
        Me.txtMasse.ButtonToolTip = ""
        Me.txtMasse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMasse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMasse.ContextMenuInt = Nothing
        Me.txtMasse.DisplayMember = ""
        Me.txtMasse.DisplayText = ""
        Me.txtMasse.EingabeToolTip = ""
        Me.txtMasse.Einheit = "g"
        Me.txtMasse.EinheitWidth = 30
        Me.txtMasse.ForeColor = System.Drawing.Color.Coral
        Me.txtMasse.IsButtonEnabled = True
        Me.txtMasse.IsButtonVisible = False
        Me.txtMasse.IsCheckForDistinctValues = True
        Me.txtMasse.IsCheckForListItems = False
        Me.txtMasse.IsDisableEvents = False
        Me.txtMasse.IsEinheitVisible = True
        Me.txtMasse.IsLabelBold = False
        Me.txtMasse.IsLabelVisible = True
        Me.txtMasse.IsMultiLine = False
        Me.txtMasse.IsReadOnly = False
        Me.txtMasse.IsShowActiveBackColor = False
        Me.txtMasse.IsSorted = True
        Me.txtMasse.Label = "Gewicht"
        Me.txtMasse.LabelWidth = 130
        Me.txtMasse.Location = New System.Drawing.Point(8, 197)
        Me.txtMasse.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtMasse.MaxLength = 0
        Me.txtMasse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMasse.Name = "txtMasse"
        Me.txtMasse.OLEDBConnection = Nothing
        Me.txtMasse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMasse.SelectOnFocus = True
        Me.txtMasse.SelectSQL = ""
        Me.txtMasse.Size = New System.Drawing.Size(443, 21)
        Me.txtMasse.TabIndex = 8
        Me.txtMasse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMasse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMasse.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMasse.TextColor = System.Drawing.Color.Black
        Me.txtMasse.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMasse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMasse.Value = ""
        Me.txtMasse.ValueMember = ""
        '
        'txtZustand
        '
        Me.txtZustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZustand.ButtonTabStop = False
        Me.txtZustand.ButtonToolTip = ""
        Me.txtZustand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZustand.DataTable = Nothing
        Me.txtZustand.DisplayMember = ""
        Me.txtZustand.ExcludeSearchColumns = CType(resources.GetObject("txtZustand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZustand.IsButtonEnabled = True
        Me.txtZustand.IsClosePopupIfNone = True
        Me.txtZustand.IsLabelBold = False
        Me.txtZustand.IsLabelVisible = True
        Me.txtZustand.IsOpenPopupIfNone = True
        Me.txtZustand.IsReadOnly = False
        Me.txtZustand.IsResetTextOnValidate = True
        Me.txtZustand.IsShowActiveBackColor = False
        Me.txtZustand.IsShowAllIfNone = True
        Me.txtZustand.IsShowAllIfOnlyOneLeft = False
        Me.txtZustand.IsShowListToolTips = True
        Me.txtZustand.Label = "Zustand"
        Me.txtZustand.LabelWidth = 130
        Me.txtZustand.ListTimerInterval = 400
        Me.txtZustand.ListToolTipsDelay = 1000
        Me.txtZustand.ListToolTipsPositionDelta_X = 10
        Me.txtZustand.ListToolTipsPositionDelta_Y = 24
        Me.txtZustand.Location = New System.Drawing.Point(8, 413)
        Me.txtZustand.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtZustand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZustand.Name = "txtZustand"
        Me.txtZustand.OnlySearchColumns = CType(resources.GetObject("txtZustand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtZustand.OwnerForm = Nothing
        Me.txtZustand.PopupMinimumWidth = 300
        Me.txtZustand.SearchInText = True
        Me.txtZustand.SearchInValueMember = True
        Me.txtZustand.SearchOnlyDisplayMember = False
        Me.txtZustand.SelectOnFocus = True
        Me.txtZustand.Size = New System.Drawing.Size(443, 21)
        Me.txtZustand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtZustand.SortedColumn = ""
        Me.txtZustand.TabIndex = 16
        Me.txtZustand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZustand.TextBackColor = System.Drawing.Color.White
        Me.txtZustand.Ticks = CType(0, Long)
        Me.txtZustand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtZustand.Value = ""
        Me.txtZustand.ValueMember = ""
        Me.txtZustand.VisibleColumns = CType(resources.GetObject("txtZustand.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtUnterarmlaenge
        '
        Me.txtUnterarmlaenge.AllowedChars = "0123456789,."
        Me.txtUnterarmlaenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnterarmlaenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUnterarmlaenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUnterarmlaenge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUnterarmlaenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUnterarmlaenge.ButtonTabStop = False
        Me.txtUnterarmlaenge.ButtonToolTip = ""
        Me.txtUnterarmlaenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnterarmlaenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtUnterarmlaenge.ContextMenuInt = Nothing
        Me.txtUnterarmlaenge.DisplayMember = ""
        Me.txtUnterarmlaenge.DisplayText = ""
        Me.txtUnterarmlaenge.EingabeToolTip = ""
        Me.txtUnterarmlaenge.Einheit = "mm"
        Me.txtUnterarmlaenge.EinheitWidth = 30
        Me.txtUnterarmlaenge.ForeColor = System.Drawing.Color.Coral
        Me.txtUnterarmlaenge.IsButtonEnabled = True
        Me.txtUnterarmlaenge.IsButtonVisible = False
        Me.txtUnterarmlaenge.IsCheckForDistinctValues = True
        Me.txtUnterarmlaenge.IsCheckForListItems = False
        Me.txtUnterarmlaenge.IsDisableEvents = False
        Me.txtUnterarmlaenge.IsEinheitVisible = True
        Me.txtUnterarmlaenge.IsLabelBold = False
        Me.txtUnterarmlaenge.IsLabelVisible = True
        Me.txtUnterarmlaenge.IsMultiLine = False
        Me.txtUnterarmlaenge.IsReadOnly = False
        Me.txtUnterarmlaenge.IsShowActiveBackColor = False
        Me.txtUnterarmlaenge.IsSorted = True
        Me.txtUnterarmlaenge.Label = "Länge Unterarm"
        Me.txtUnterarmlaenge.LabelWidth = 130
        Me.txtUnterarmlaenge.Location = New System.Drawing.Point(8, 224)
        Me.txtUnterarmlaenge.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtUnterarmlaenge.MaxLength = 0
        Me.txtUnterarmlaenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUnterarmlaenge.Name = "txtUnterarmlaenge"
        Me.txtUnterarmlaenge.OLEDBConnection = Nothing
        Me.txtUnterarmlaenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUnterarmlaenge.SelectOnFocus = True
        Me.txtUnterarmlaenge.SelectSQL = ""
        Me.txtUnterarmlaenge.Size = New System.Drawing.Size(443, 21)
        Me.txtUnterarmlaenge.TabIndex = 9
        Me.txtUnterarmlaenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUnterarmlaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUnterarmlaenge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtUnterarmlaenge.TextColor = System.Drawing.Color.Black
        Me.txtUnterarmlaenge.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtUnterarmlaenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUnterarmlaenge.Value = ""
        Me.txtUnterarmlaenge.ValueMember = ""
        '
        'txtHabitat
        '
        Me.txtHabitat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHabitat.ButtonTabStop = False
        Me.txtHabitat.ButtonToolTip = ""
        Me.txtHabitat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHabitat.DataTable = Nothing
        Me.txtHabitat.DisplayMember = ""
        Me.txtHabitat.ExcludeSearchColumns = CType(resources.GetObject("txtHabitat.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHabitat.IsButtonEnabled = True
        Me.txtHabitat.IsClosePopupIfNone = True
        Me.txtHabitat.IsLabelBold = False
        Me.txtHabitat.IsLabelVisible = True
        Me.txtHabitat.IsOpenPopupIfNone = True
        Me.txtHabitat.IsReadOnly = False
        Me.txtHabitat.IsResetTextOnValidate = True
        Me.txtHabitat.IsShowActiveBackColor = False
        Me.txtHabitat.IsShowAllIfNone = True
        Me.txtHabitat.IsShowAllIfOnlyOneLeft = False
        Me.txtHabitat.IsShowListToolTips = True
        Me.txtHabitat.Label = "Habitat"
        Me.txtHabitat.LabelWidth = 130
        Me.txtHabitat.ListTimerInterval = 400
        Me.txtHabitat.ListToolTipsDelay = 1000
        Me.txtHabitat.ListToolTipsPositionDelta_X = 10
        Me.txtHabitat.ListToolTipsPositionDelta_Y = 24
        Me.txtHabitat.Location = New System.Drawing.Point(8, 359)
        Me.txtHabitat.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtHabitat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHabitat.Name = "txtHabitat"
        Me.txtHabitat.OnlySearchColumns = CType(resources.GetObject("txtHabitat.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHabitat.OwnerForm = Nothing
        Me.txtHabitat.PopupMinimumWidth = 300
        Me.txtHabitat.SearchInText = True
        Me.txtHabitat.SearchInValueMember = True
        Me.txtHabitat.SearchOnlyDisplayMember = False
        Me.txtHabitat.SelectOnFocus = True
        Me.txtHabitat.Size = New System.Drawing.Size(443, 21)
        Me.txtHabitat.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHabitat.SortedColumn = ""
        Me.txtHabitat.TabIndex = 14
        Me.txtHabitat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHabitat.TextBackColor = System.Drawing.Color.White
        Me.txtHabitat.Ticks = CType(0, Long)
        Me.txtHabitat.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHabitat.Value = ""
        Me.txtHabitat.ValueMember = ""
        Me.txtHabitat.VisibleColumns = CType(resources.GetObject("txtHabitat.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtBeringungsdatum
        '
        Me.txtBeringungsdatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringungsdatum.Location = New System.Drawing.Point(138, 87)
        Me.txtBeringungsdatum.Mask = "00/00/0000"
        Me.txtBeringungsdatum.Name = "txtBeringungsdatum"
        Me.txtBeringungsdatum.Size = New System.Drawing.Size(277, 23)
        Me.txtBeringungsdatum.TabIndex = 3
        Me.txtBeringungsdatum.Text = "  .  ."
        '
        'txtQuartier
        '
        Me.txtQuartier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuartier.ButtonTabStop = False
        Me.txtQuartier.ButtonToolTip = ""
        Me.txtQuartier.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQuartier.DataTable = Nothing
        Me.txtQuartier.DisplayMember = ""
        Me.txtQuartier.ExcludeSearchColumns = CType(resources.GetObject("txtQuartier.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.IsButtonEnabled = True
        Me.txtQuartier.IsClosePopupIfNone = True
        Me.txtQuartier.IsLabelBold = False
        Me.txtQuartier.IsLabelVisible = True
        Me.txtQuartier.IsOpenPopupIfNone = True
        Me.txtQuartier.IsReadOnly = False
        Me.txtQuartier.IsResetTextOnValidate = True
        Me.txtQuartier.IsShowActiveBackColor = False
        Me.txtQuartier.IsShowAllIfNone = True
        Me.txtQuartier.IsShowAllIfOnlyOneLeft = False
        Me.txtQuartier.IsShowListToolTips = True
        Me.txtQuartier.Label = "Quartiertyp"
        Me.txtQuartier.LabelWidth = 130
        Me.txtQuartier.ListTimerInterval = 400
        Me.txtQuartier.ListToolTipsDelay = 1000
        Me.txtQuartier.ListToolTipsPositionDelta_X = 10
        Me.txtQuartier.ListToolTipsPositionDelta_Y = 24
        Me.txtQuartier.Location = New System.Drawing.Point(8, 332)
        Me.txtQuartier.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtQuartier.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQuartier.Name = "txtQuartier"
        Me.txtQuartier.OnlySearchColumns = CType(resources.GetObject("txtQuartier.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQuartier.OwnerForm = Nothing
        Me.txtQuartier.PopupMinimumWidth = 300
        Me.txtQuartier.SearchInText = True
        Me.txtQuartier.SearchInValueMember = True
        Me.txtQuartier.SearchOnlyDisplayMember = False
        Me.txtQuartier.SelectOnFocus = True
        Me.txtQuartier.Size = New System.Drawing.Size(443, 21)
        Me.txtQuartier.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQuartier.SortedColumn = ""
        Me.txtQuartier.TabIndex = cID_Modul
        Me.txtQuartier.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQuartier.TextBackColor = System.Drawing.Color.White
        Me.txtQuartier.Ticks = CType(0, Long)
        Me.txtQuartier.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtQuartier.Value = ""
        Me.txtQuartier.ValueMember = ""
        Me.txtQuartier.VisibleColumns = CType(resources.GetObject("txtQuartier.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cmdBeringungsdatum
        '
        Me.cmdBeringungsdatum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBeringungsdatum.Location = New System.Drawing.Point(420, 87)
        Me.cmdBeringungsdatum.Name = "cmdBeringungsdatum"
        Me.cmdBeringungsdatum.Size = New System.Drawing.Size(30, 20)
        Me.cmdBeringungsdatum.TabIndex = 4
        Me.cmdBeringungsdatum.TabStop = False
        Me.cmdBeringungsdatum.Values.Text = ""
        '
        'txtReproduktion
        '
        Me.txtReproduktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReproduktion.ButtonTabStop = False
        Me.txtReproduktion.ButtonToolTip = ""
        Me.txtReproduktion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReproduktion.DataTable = Nothing
        Me.txtReproduktion.DisplayMember = ""
        Me.txtReproduktion.ExcludeSearchColumns = CType(resources.GetObject("txtReproduktion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.IsButtonEnabled = True
        Me.txtReproduktion.IsClosePopupIfNone = True
        Me.txtReproduktion.IsLabelBold = False
        Me.txtReproduktion.IsLabelVisible = True
        Me.txtReproduktion.IsOpenPopupIfNone = True
        Me.txtReproduktion.IsReadOnly = False
        Me.txtReproduktion.IsResetTextOnValidate = True
        Me.txtReproduktion.IsShowActiveBackColor = False
        Me.txtReproduktion.IsShowAllIfNone = True
        Me.txtReproduktion.IsShowAllIfOnlyOneLeft = False
        Me.txtReproduktion.IsShowListToolTips = True
        Me.txtReproduktion.Label = "Reproduktion"
        Me.txtReproduktion.LabelWidth = 130
        Me.txtReproduktion.ListTimerInterval = 400
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(8, 278)
        Me.txtReproduktion.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Nothing
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(443, 21)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 11
        Me.txtReproduktion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBackColor = System.Drawing.Color.White
        Me.txtReproduktion.Ticks = CType(0, Long)
        Me.txtReproduktion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtReproduktion.Value = ""
        Me.txtReproduktion.ValueMember = ""
        Me.txtReproduktion.VisibleColumns = CType(resources.GetObject("txtReproduktion.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtAktuellerZustand
        '
        Me.txtAktuellerZustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAktuellerZustand.ButtonTabStop = False
        Me.txtAktuellerZustand.ButtonToolTip = ""
        Me.txtAktuellerZustand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAktuellerZustand.DataTable = Nothing
        Me.txtAktuellerZustand.DisplayMember = ""
        Me.txtAktuellerZustand.ExcludeSearchColumns = CType(resources.GetObject("txtAktuellerZustand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAktuellerZustand.IsButtonEnabled = True
        Me.txtAktuellerZustand.IsClosePopupIfNone = True
        Me.txtAktuellerZustand.IsLabelBold = False
        Me.txtAktuellerZustand.IsLabelVisible = True
        Me.txtAktuellerZustand.IsOpenPopupIfNone = True
        Me.txtAktuellerZustand.IsReadOnly = False
        Me.txtAktuellerZustand.IsResetTextOnValidate = True
        Me.txtAktuellerZustand.IsShowActiveBackColor = False
        Me.txtAktuellerZustand.IsShowAllIfNone = True
        Me.txtAktuellerZustand.IsShowAllIfOnlyOneLeft = False
        Me.txtAktuellerZustand.IsShowListToolTips = True
        Me.txtAktuellerZustand.Label = "Aktueller Zustand"
        Me.txtAktuellerZustand.LabelWidth = 130
        Me.txtAktuellerZustand.ListTimerInterval = 400
        Me.txtAktuellerZustand.ListToolTipsDelay = 1000
        Me.txtAktuellerZustand.ListToolTipsPositionDelta_X = 10
        Me.txtAktuellerZustand.ListToolTipsPositionDelta_Y = 24
        Me.txtAktuellerZustand.Location = New System.Drawing.Point(10, 60)
        Me.txtAktuellerZustand.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtAktuellerZustand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAktuellerZustand.Name = "txtAktuellerZustand"
        Me.txtAktuellerZustand.OnlySearchColumns = CType(resources.GetObject("txtAktuellerZustand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAktuellerZustand.OwnerForm = Nothing
        Me.txtAktuellerZustand.PopupMinimumWidth = 300
        Me.txtAktuellerZustand.SearchInText = True
        Me.txtAktuellerZustand.SearchInValueMember = True
        Me.txtAktuellerZustand.SearchOnlyDisplayMember = False
        Me.txtAktuellerZustand.SelectOnFocus = True
        Me.txtAktuellerZustand.Size = New System.Drawing.Size(443, 21)
        Me.txtAktuellerZustand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAktuellerZustand.SortedColumn = ""
        Me.txtAktuellerZustand.TabIndex = 2
        Me.txtAktuellerZustand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAktuellerZustand.TextBackColor = System.Drawing.Color.White
        Me.txtAktuellerZustand.Ticks = CType(0, Long)
        Me.txtAktuellerZustand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtAktuellerZustand.Value = ""
        Me.txtAktuellerZustand.ValueMember = ""
        Me.txtAktuellerZustand.VisibleColumns = CType(resources.GetObject("txtAktuellerZustand.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtKoerperseite
        '
        Me.txtKoerperseite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKoerperseite.ButtonTabStop = False
        Me.txtKoerperseite.ButtonToolTip = ""
        Me.txtKoerperseite.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKoerperseite.DataTable = Nothing
        Me.txtKoerperseite.DisplayMember = ""
        Me.txtKoerperseite.ExcludeSearchColumns = CType(resources.GetObject("txtKoerperseite.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtKoerperseite.IsButtonEnabled = True
        Me.txtKoerperseite.IsClosePopupIfNone = True
        Me.txtKoerperseite.IsLabelBold = False
        Me.txtKoerperseite.IsLabelVisible = True
        Me.txtKoerperseite.IsOpenPopupIfNone = True
        Me.txtKoerperseite.IsReadOnly = False
        Me.txtKoerperseite.IsResetTextOnValidate = True
        Me.txtKoerperseite.IsShowActiveBackColor = False
        Me.txtKoerperseite.IsShowAllIfNone = True
        Me.txtKoerperseite.IsShowAllIfOnlyOneLeft = False
        Me.txtKoerperseite.IsShowListToolTips = True
        Me.txtKoerperseite.Label = "Körperseite"
        Me.txtKoerperseite.LabelWidth = 130
        Me.txtKoerperseite.ListTimerInterval = 400
        Me.txtKoerperseite.ListToolTipsDelay = 1000
        Me.txtKoerperseite.ListToolTipsPositionDelta_X = 10
        Me.txtKoerperseite.ListToolTipsPositionDelta_Y = 24
        Me.txtKoerperseite.Location = New System.Drawing.Point(10, 33)
        Me.txtKoerperseite.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtKoerperseite.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKoerperseite.Name = "txtKoerperseite"
        Me.txtKoerperseite.OnlySearchColumns = CType(resources.GetObject("txtKoerperseite.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtKoerperseite.OwnerForm = Nothing
        Me.txtKoerperseite.PopupMinimumWidth = 300
        Me.txtKoerperseite.SearchInText = True
        Me.txtKoerperseite.SearchInValueMember = True
        Me.txtKoerperseite.SearchOnlyDisplayMember = False
        Me.txtKoerperseite.SelectOnFocus = True
        Me.txtKoerperseite.Size = New System.Drawing.Size(443, 21)
        Me.txtKoerperseite.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtKoerperseite.SortedColumn = ""
        Me.txtKoerperseite.TabIndex = 1
        Me.txtKoerperseite.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKoerperseite.TextBackColor = System.Drawing.Color.White
        Me.txtKoerperseite.Ticks = CType(0, Long)
        Me.txtKoerperseite.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtKoerperseite.Value = ""
        Me.txtKoerperseite.ValueMember = ""
        Me.txtKoerperseite.VisibleColumns = CType(resources.GetObject("txtKoerperseite.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtVerletzung
        '
        Me.txtVerletzung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerletzung.ButtonTabStop = False
        Me.txtVerletzung.ButtonToolTip = ""
        Me.txtVerletzung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerletzung.DataTable = Nothing
        Me.txtVerletzung.DisplayMember = ""
        Me.txtVerletzung.ExcludeSearchColumns = CType(resources.GetObject("txtVerletzung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerletzung.IsButtonEnabled = True
        Me.txtVerletzung.IsClosePopupIfNone = True
        Me.txtVerletzung.IsLabelBold = False
        Me.txtVerletzung.IsLabelVisible = True
        Me.txtVerletzung.IsOpenPopupIfNone = True
        Me.txtVerletzung.IsReadOnly = False
        Me.txtVerletzung.IsResetTextOnValidate = True
        Me.txtVerletzung.IsShowActiveBackColor = False
        Me.txtVerletzung.IsShowAllIfNone = True
        Me.txtVerletzung.IsShowAllIfOnlyOneLeft = False
        Me.txtVerletzung.IsShowListToolTips = True
        Me.txtVerletzung.Label = "Ringverletzung"
        Me.txtVerletzung.LabelWidth = 130
        Me.txtVerletzung.ListTimerInterval = 400
        Me.txtVerletzung.ListToolTipsDelay = 1000
        Me.txtVerletzung.ListToolTipsPositionDelta_X = 10
        Me.txtVerletzung.ListToolTipsPositionDelta_Y = 24
        Me.txtVerletzung.Location = New System.Drawing.Point(10, 6)
        Me.txtVerletzung.MaximumSize = New System.Drawing.Size(10000, 21)
        Me.txtVerletzung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerletzung.Name = "txtVerletzung"
        Me.txtVerletzung.OnlySearchColumns = CType(resources.GetObject("txtVerletzung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerletzung.OwnerForm = Nothing
        Me.txtVerletzung.PopupMinimumWidth = 300
        Me.txtVerletzung.SearchInText = True
        Me.txtVerletzung.SearchInValueMember = True
        Me.txtVerletzung.SearchOnlyDisplayMember = False
        Me.txtVerletzung.SelectOnFocus = True
        Me.txtVerletzung.Size = New System.Drawing.Size(443, 21)
        Me.txtVerletzung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerletzung.SortedColumn = ""
        Me.txtVerletzung.TabIndex = 0
        Me.txtVerletzung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerletzung.TextBackColor = System.Drawing.Color.White
        Me.txtVerletzung.Ticks = CType(0, Long)
        Me.txtVerletzung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtVerletzung.Value = ""
        Me.txtVerletzung.ValueMember = ""
        Me.txtVerletzung.VisibleColumns = CType(resources.GetObject("txtVerletzung.VisibleColumns"), System.Collections.Generic.List(Of String))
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 477)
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
        Me.FormFooter.Size = New System.Drawing.Size(937, 38)
        Me.FormFooter.TabIndex = 0
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.KryptonHeaderGroup1)
        Me.PanelRight.Controls.Add(Me.KryptonPanel1)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(471, 3)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.PanelRight.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelRight.Size = New System.Drawing.Size(463, 471)
        Me.PanelRight.TabIndex = 1
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdDummy2})
        Me.KryptonHeaderGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(0, 120)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtBemerkung)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.txtUnklareMeldung)
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.chkKarteSended)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(463, 348)
        Me.KryptonHeaderGroup1.TabIndex = 4
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Sonstige Daten"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'cmdDummy2
        '
        Me.cmdDummy2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdDummy2.Image = My.Resources.Resources.Empty
        Me.cmdDummy2.UniqueName = "C723373B67F24DF6EA8A64E5176B363F"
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
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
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
        Me.txtBemerkung.LabelWidth = 130
        Me.txtBemerkung.Location = New System.Drawing.Point(10, 63)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(443, 251)
        Me.txtBemerkung.TabIndex = 2
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtUnklareMeldung
        '
        Me.txtUnklareMeldung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnklareMeldung.ButtonTabStop = False
        Me.txtUnklareMeldung.ButtonToolTip = ""
        Me.txtUnklareMeldung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUnklareMeldung.DataTable = Nothing
        Me.txtUnklareMeldung.DisplayMember = ""
        Me.txtUnklareMeldung.ExcludeSearchColumns = CType(resources.GetObject("txtUnklareMeldung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtUnklareMeldung.IsButtonEnabled = True
        Me.txtUnklareMeldung.IsClosePopupIfNone = True
        Me.txtUnklareMeldung.IsLabelBold = False
        Me.txtUnklareMeldung.IsLabelVisible = True
        Me.txtUnklareMeldung.IsOpenPopupIfNone = True
        Me.txtUnklareMeldung.IsReadOnly = False
        Me.txtUnklareMeldung.IsResetTextOnValidate = True
        Me.txtUnklareMeldung.IsShowActiveBackColor = False
        Me.txtUnklareMeldung.IsShowAllIfNone = True
        Me.txtUnklareMeldung.IsShowAllIfOnlyOneLeft = False
        Me.txtUnklareMeldung.IsShowListToolTips = True
        Me.txtUnklareMeldung.Label = "Unklare Meldung"
        Me.txtUnklareMeldung.LabelWidth = 130
        Me.txtUnklareMeldung.ListTimerInterval = 400
        Me.txtUnklareMeldung.ListToolTipsDelay = 1000
        Me.txtUnklareMeldung.ListToolTipsPositionDelta_X = 10
        Me.txtUnklareMeldung.ListToolTipsPositionDelta_Y = 24
        Me.txtUnklareMeldung.Location = New System.Drawing.Point(10, 10)
        Me.txtUnklareMeldung.Margin = New System.Windows.Forms.Padding(1)
        Me.txtUnklareMeldung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUnklareMeldung.Name = "txtUnklareMeldung"
        Me.txtUnklareMeldung.OnlySearchColumns = CType(resources.GetObject("txtUnklareMeldung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtUnklareMeldung.OwnerForm = Nothing
        Me.txtUnklareMeldung.PopupMinimumWidth = 300
        Me.txtUnklareMeldung.SearchInText = True
        Me.txtUnklareMeldung.SearchInValueMember = True
        Me.txtUnklareMeldung.SearchOnlyDisplayMember = False
        Me.txtUnklareMeldung.SelectOnFocus = True
        Me.txtUnklareMeldung.Size = New System.Drawing.Size(443, 24)
        Me.txtUnklareMeldung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtUnklareMeldung.SortedColumn = ""
        Me.txtUnklareMeldung.TabIndex = 0
        Me.txtUnklareMeldung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUnklareMeldung.TextBackColor = System.Drawing.Color.White
        Me.txtUnklareMeldung.Ticks = CType(0, Long)
        Me.txtUnklareMeldung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtUnklareMeldung.Value = ""
        Me.txtUnklareMeldung.ValueMember = ""
        Me.txtUnklareMeldung.VisibleColumns = CType(resources.GetObject("txtUnklareMeldung.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'chkKarteSended
        '
        Me.chkKarteSended.Location = New System.Drawing.Point(17, 37)
        Me.chkKarteSended.Name = "chkKarteSended"
        Me.chkKarteSended.Size = New System.Drawing.Size(106, 20)
        Me.chkKarteSended.TabIndex = 1
        Me.chkKarteSended.Values.Text = "Karte gesendet"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.KryptonPanel1.Size = New System.Drawing.Size(463, 120)
        Me.KryptonPanel1.TabIndex = 2
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdDummy1})
        Me.KryptonHeaderGroup2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtKoerperseite)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtVerletzung)
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.txtAktuellerZustand)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(463, 114)
        Me.KryptonHeaderGroup2.TabIndex = 3
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Daten zur Ringverletzung"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = Nothing
        '
        'cmdDummy1
        '
        Me.cmdDummy1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.cmdDummy1.Image = My.Resources.Resources.Empty
        Me.cmdDummy1.UniqueName = "7694CE338B6D4309AEA18D32749F5845"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PanelRight, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelLeft, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(937, 477)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'frmEditWiederfund
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 515)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditWiederfund"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wiederfund erfassen"
        CType(Me.PanelLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeft.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup3.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup3.ResumeLayout(False)
        CType(Me.PanelRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRight.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.PerformLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
