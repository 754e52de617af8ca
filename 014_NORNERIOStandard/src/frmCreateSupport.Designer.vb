Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateSupport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdFileAdd = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFileDelete = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdFileClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.FileList = New NORNERIO.Standard.Controls.FileListStyle()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtZeit = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtFestnetz = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtInstitution = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtNachname = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtVorname = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtAnrede = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtBereich = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtEMail = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtAnfrage = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txtThema = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cmdSendMail = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel.Controls.Add(Me.txtZeit)
        Me.KryptonPanel.Controls.Add(Me.txtFestnetz)
        Me.KryptonPanel.Controls.Add(Me.txtInstitution)
        Me.KryptonPanel.Controls.Add(Me.txtNachname)
        Me.KryptonPanel.Controls.Add(Me.txtVorname)
        Me.KryptonPanel.Controls.Add(Me.txtAnrede)
        Me.KryptonPanel.Controls.Add(Me.txtBereich)
        Me.KryptonPanel.Controls.Add(Me.txtEMail)
        Me.KryptonPanel.Controls.Add(Me.txtAnfrage)
        Me.KryptonPanel.Controls.Add(Me.txtThema)
        Me.KryptonPanel.Controls.Add(Me.cmdSendMail)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel.Size = New System.Drawing.Size(613, 629)
        Me.KryptonPanel.TabIndex = 0
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.AllowButtonSpecToolTips = True
        Me.KryptonHeaderGroup1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdFileAdd, Me.cmdFileDelete, Me.cmdFileClear})
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(14, 493)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.FileList)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(589, 124)
        Me.KryptonHeaderGroup1.TabIndex = 21
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Angefügte Dateien (max. 500 KB)"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = Nothing
        '
        'cmdFileAdd
        '
        Me.cmdFileAdd.Image = My.Resources.Resources.workplace
        Me.cmdFileAdd.ToolTipTitle = "Datei hinzufügen..."
        Me.cmdFileAdd.UniqueName = "7C443F30814B43E20CAD57928BD7686B"
        '
        'cmdFileDelete
        '
        Me.cmdFileDelete.Image = My.Resources.Resources.workplace
        Me.cmdFileDelete.ToolTipTitle = "Ausgewählte Datei entfernen"
        Me.cmdFileDelete.UniqueName = "4A1DDF24E2AA479CACA4E77F058FA7A5"
        '
        'cmdFileClear
        '
        Me.cmdFileClear.Image = My.Resources.Resources.garbage
        Me.cmdFileClear.ToolTipTitle = "Alle Dateien entfernen"
        Me.cmdFileClear.UniqueName = "47F49F148A9440E59F99E3769802825B"
        '
        'FileList
        '
        Me.FileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileList.IsShowBemerkung = False
        Me.FileList.IsShowColumnHeader = False
        Me.FileList.IsShowContextMenu = False
        Me.FileList.Location = New System.Drawing.Point(0, 0)
        Me.FileList.MaxFileSize = 500000
        Me.FileList.Name = "FileList"
        Me.FileList.Size = New System.Drawing.Size(587, 97)
        Me.FileList.TabIndex = 13
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 198)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(78, 20)
        Me.KryptonLabel1.TabIndex = 19
        Me.KryptonLabel1.Values.Text = "Ihre Anfrage"
        '
        'txtZeit
        '
        Me.txtZeit.AllowedChars = ""
        Me.txtZeit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZeit.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZeit.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZeit.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtZeit.ButtonTabStop = False
        Me.txtZeit.ButtonToolTip = ""
        Me.txtZeit.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtZeit.Datasource = Nothing
        Me.txtZeit.DisplayMember = ""
        Me.txtZeit.DisplayText = ""
        Me.txtZeit.EingabeToolTip = ""
        Me.txtZeit.IsButtonEnabled = False
        Me.txtZeit.IsButtonVisible = False
        Me.txtZeit.IsCheckForDistinctValues = True
        Me.txtZeit.IsCheckForListItems = False
        Me.txtZeit.IsLabelBold = False
        Me.txtZeit.IsLabelVisible = True
        Me.txtZeit.IsMultiLine = False
        Me.txtZeit.IsReadOnly = False
        Me.txtZeit.IsShowActiveBackColor = False
        Me.txtZeit.IsSorted = True
        Me.txtZeit.Label = "Wann erreichen wir Sie?"
        Me.txtZeit.LabelWidth = 150
        Me.txtZeit.Location = New System.Drawing.Point(115, 172)
        Me.txtZeit.Margin = New System.Windows.Forms.Padding(1)
        Me.txtZeit.MaxLength = 0
        Me.txtZeit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZeit.Name = "txtZeit"
        Me.txtZeit.OLEDBConnection = Nothing
        Me.txtZeit.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZeit.SelectOnFocus = True
        Me.txtZeit.SelectSQL = ""
        Me.txtZeit.Size = New System.Drawing.Size(488, 21)
        Me.txtZeit.TabIndex = 6
        Me.txtZeit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZeit.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZeit.TextBackColor = System.Drawing.Color.White
        Me.txtZeit.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDown
        Me.txtZeit.UseSystemPasswortChar = False
        Me.txtZeit.Value = ""
        Me.txtZeit.ValueMember = ""
        '
        'txtFestnetz
        '
        Me.txtFestnetz.AllowedChars = ""
        Me.txtFestnetz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFestnetz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFestnetz.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFestnetz.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtFestnetz.ButtonTabStop = False
        Me.txtFestnetz.ButtonToolTip = ""
        Me.txtFestnetz.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtFestnetz.Datasource = Nothing
        Me.txtFestnetz.DisplayMember = ""
        Me.txtFestnetz.DisplayText = ""
        Me.txtFestnetz.EingabeToolTip = ""
        Me.txtFestnetz.IsButtonEnabled = False
        Me.txtFestnetz.IsButtonVisible = False
        Me.txtFestnetz.IsCheckForDistinctValues = True
        Me.txtFestnetz.IsCheckForListItems = False
        Me.txtFestnetz.IsLabelBold = False
        Me.txtFestnetz.IsLabelVisible = True
        Me.txtFestnetz.IsMultiLine = False
        Me.txtFestnetz.IsReadOnly = False
        Me.txtFestnetz.IsShowActiveBackColor = False
        Me.txtFestnetz.IsSorted = True
        Me.txtFestnetz.Label = "Festnetztelefon"
        Me.txtFestnetz.LabelWidth = 150
        Me.txtFestnetz.Location = New System.Drawing.Point(115, 122)
        Me.txtFestnetz.Margin = New System.Windows.Forms.Padding(1)
        Me.txtFestnetz.MaxLength = 32767
        Me.txtFestnetz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFestnetz.Name = "txtFestnetz"
        Me.txtFestnetz.OLEDBConnection = Nothing
        Me.txtFestnetz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFestnetz.SelectOnFocus = True
        Me.txtFestnetz.SelectSQL = ""
        Me.txtFestnetz.Size = New System.Drawing.Size(488, 21)
        Me.txtFestnetz.TabIndex = 4
        Me.txtFestnetz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFestnetz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFestnetz.TextBackColor = System.Drawing.Color.White
        Me.txtFestnetz.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtFestnetz.UseSystemPasswortChar = False
        Me.txtFestnetz.Value = ""
        Me.txtFestnetz.ValueMember = ""
        '
        'txtInstitution
        '
        Me.txtInstitution.AllowedChars = ""
        Me.txtInstitution.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInstitution.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInstitution.BackGroundColor = System.Drawing.Color.Empty
        Me.txtInstitution.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtInstitution.ButtonTabStop = False
        Me.txtInstitution.ButtonToolTip = ""
        Me.txtInstitution.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtInstitution.Datasource = Nothing
        Me.txtInstitution.DisplayMember = ""
        Me.txtInstitution.DisplayText = ""
        Me.txtInstitution.EingabeToolTip = ""
        Me.txtInstitution.IsButtonEnabled = False
        Me.txtInstitution.IsButtonVisible = False
        Me.txtInstitution.IsCheckForDistinctValues = True
        Me.txtInstitution.IsCheckForListItems = False
        Me.txtInstitution.IsLabelBold = False
        Me.txtInstitution.IsLabelVisible = True
        Me.txtInstitution.IsMultiLine = False
        Me.txtInstitution.IsReadOnly = False
        Me.txtInstitution.IsShowActiveBackColor = False
        Me.txtInstitution.IsSorted = True
        Me.txtInstitution.Label = "Institution"
        Me.txtInstitution.LabelWidth = 150
        Me.txtInstitution.Location = New System.Drawing.Point(115, 95)
        Me.txtInstitution.Margin = New System.Windows.Forms.Padding(1)
        Me.txtInstitution.MaxLength = 32767
        Me.txtInstitution.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtInstitution.Name = "txtInstitution"
        Me.txtInstitution.OLEDBConnection = Nothing
        Me.txtInstitution.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtInstitution.SelectOnFocus = True
        Me.txtInstitution.SelectSQL = ""
        Me.txtInstitution.Size = New System.Drawing.Size(488, 21)
        Me.txtInstitution.TabIndex = 3
        Me.txtInstitution.TextActiveBackColor = System.Drawing.Color.White
        Me.txtInstitution.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInstitution.TextBackColor = System.Drawing.Color.White
        Me.txtInstitution.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtInstitution.UseSystemPasswortChar = False
        Me.txtInstitution.Value = ""
        Me.txtInstitution.ValueMember = ""
        '
        'txtNachname
        '
        Me.txtNachname.AllowedChars = ""
        Me.txtNachname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNachname.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNachname.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtNachname.ButtonTabStop = False
        Me.txtNachname.ButtonToolTip = ""
        Me.txtNachname.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtNachname.Datasource = Nothing
        Me.txtNachname.DisplayMember = ""
        Me.txtNachname.DisplayText = ""
        Me.txtNachname.EingabeToolTip = ""
        Me.txtNachname.IsButtonEnabled = False
        Me.txtNachname.IsButtonVisible = False
        Me.txtNachname.IsCheckForDistinctValues = True
        Me.txtNachname.IsCheckForListItems = False
        Me.txtNachname.IsLabelBold = False
        Me.txtNachname.IsLabelVisible = True
        Me.txtNachname.IsMultiLine = False
        Me.txtNachname.IsReadOnly = False
        Me.txtNachname.IsShowActiveBackColor = False
        Me.txtNachname.IsSorted = True
        Me.txtNachname.Label = "Name"
        Me.txtNachname.LabelWidth = 150
        Me.txtNachname.Location = New System.Drawing.Point(115, 68)
        Me.txtNachname.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNachname.MaxLength = 32767
        Me.txtNachname.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachname.Name = "txtNachname"
        Me.txtNachname.OLEDBConnection = Nothing
        Me.txtNachname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNachname.SelectOnFocus = True
        Me.txtNachname.SelectSQL = ""
        Me.txtNachname.Size = New System.Drawing.Size(488, 21)
        Me.txtNachname.TabIndex = 2
        Me.txtNachname.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNachname.TextBackColor = System.Drawing.Color.White
        Me.txtNachname.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtNachname.UseSystemPasswortChar = False
        Me.txtNachname.Value = ""
        Me.txtNachname.ValueMember = ""
        '
        'txtVorname
        '
        Me.txtVorname.AllowedChars = ""
        Me.txtVorname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVorname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVorname.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVorname.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtVorname.ButtonTabStop = False
        Me.txtVorname.ButtonToolTip = ""
        Me.txtVorname.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtVorname.Datasource = Nothing
        Me.txtVorname.DisplayMember = ""
        Me.txtVorname.DisplayText = ""
        Me.txtVorname.EingabeToolTip = ""
        Me.txtVorname.IsButtonEnabled = False
        Me.txtVorname.IsButtonVisible = False
        Me.txtVorname.IsCheckForDistinctValues = True
        Me.txtVorname.IsCheckForListItems = False
        Me.txtVorname.IsLabelBold = False
        Me.txtVorname.IsLabelVisible = True
        Me.txtVorname.IsMultiLine = False
        Me.txtVorname.IsReadOnly = False
        Me.txtVorname.IsShowActiveBackColor = False
        Me.txtVorname.IsSorted = True
        Me.txtVorname.Label = "Vorname"
        Me.txtVorname.LabelWidth = 150
        Me.txtVorname.Location = New System.Drawing.Point(115, 41)
        Me.txtVorname.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVorname.MaxLength = 32767
        Me.txtVorname.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.OLEDBConnection = Nothing
        Me.txtVorname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVorname.SelectOnFocus = True
        Me.txtVorname.SelectSQL = ""
        Me.txtVorname.Size = New System.Drawing.Size(488, 21)
        Me.txtVorname.TabIndex = 1
        Me.txtVorname.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVorname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVorname.TextBackColor = System.Drawing.Color.White
        Me.txtVorname.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtVorname.UseSystemPasswortChar = False
        Me.txtVorname.Value = ""
        Me.txtVorname.ValueMember = ""
        '
        'txtAnrede
        '
        Me.txtAnrede.AllowedChars = ""
        Me.txtAnrede.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnrede.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnrede.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnrede.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtAnrede.ButtonTabStop = False
        Me.txtAnrede.ButtonToolTip = ""
        Me.txtAnrede.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtAnrede.Datasource = Nothing
        Me.txtAnrede.DisplayMember = ""
        Me.txtAnrede.DisplayText = ""
        Me.txtAnrede.EingabeToolTip = ""
        Me.txtAnrede.IsButtonEnabled = False
        Me.txtAnrede.IsButtonVisible = False
        Me.txtAnrede.IsCheckForDistinctValues = True
        Me.txtAnrede.IsCheckForListItems = False
        Me.txtAnrede.IsLabelBold = False
        Me.txtAnrede.IsLabelVisible = True
        Me.txtAnrede.IsMultiLine = False
        Me.txtAnrede.IsReadOnly = False
        Me.txtAnrede.IsShowActiveBackColor = False
        Me.txtAnrede.IsSorted = True
        Me.txtAnrede.Label = "Anrede"
        Me.txtAnrede.LabelWidth = 150
        Me.txtAnrede.Location = New System.Drawing.Point(115, 14)
        Me.txtAnrede.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAnrede.MaxLength = 0
        Me.txtAnrede.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnrede.Name = "txtAnrede"
        Me.txtAnrede.OLEDBConnection = Nothing
        Me.txtAnrede.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnrede.SelectOnFocus = True
        Me.txtAnrede.SelectSQL = ""
        Me.txtAnrede.Size = New System.Drawing.Size(488, 21)
        Me.txtAnrede.TabIndex = 0
        Me.txtAnrede.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnrede.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnrede.TextBackColor = System.Drawing.Color.White
        Me.txtAnrede.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDown
        Me.txtAnrede.UseSystemPasswortChar = False
        Me.txtAnrede.Value = ""
        Me.txtAnrede.ValueMember = ""
        '
        'txtBereich
        '
        Me.txtBereich.AllowedChars = ""
        Me.txtBereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBereich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBereich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBereich.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtBereich.ButtonTabStop = False
        Me.txtBereich.ButtonToolTip = ""
        Me.txtBereich.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtBereich.Datasource = Nothing
        Me.txtBereich.DisplayMember = ""
        Me.txtBereich.DisplayText = ""
        Me.txtBereich.EingabeToolTip = ""
        Me.txtBereich.IsButtonEnabled = False
        Me.txtBereich.IsButtonVisible = False
        Me.txtBereich.IsCheckForDistinctValues = True
        Me.txtBereich.IsCheckForListItems = False
        Me.txtBereich.IsLabelBold = False
        Me.txtBereich.IsLabelVisible = True
        Me.txtBereich.IsMultiLine = False
        Me.txtBereich.IsReadOnly = False
        Me.txtBereich.IsShowActiveBackColor = False
        Me.txtBereich.IsSorted = True
        Me.txtBereich.Label = "Bereich"
        Me.txtBereich.LabelWidth = 120
        Me.txtBereich.Location = New System.Drawing.Point(12, 222)
        Me.txtBereich.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBereich.MaxLength = 0
        Me.txtBereich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBereich.Name = "txtBereich"
        Me.txtBereich.OLEDBConnection = Nothing
        Me.txtBereich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBereich.SelectOnFocus = True
        Me.txtBereich.SelectSQL = ""
        Me.txtBereich.Size = New System.Drawing.Size(591, 21)
        Me.txtBereich.TabIndex = 7
        Me.txtBereich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBereich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBereich.TextBackColor = System.Drawing.Color.White
        Me.txtBereich.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.DropDown
        Me.txtBereich.UseSystemPasswortChar = False
        Me.txtBereich.Value = ""
        Me.txtBereich.ValueMember = ""
        '
        'txtEMail
        '
        Me.txtEMail.AllowedChars = ""
        Me.txtEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEMail.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtEMail.ButtonTabStop = False
        Me.txtEMail.ButtonToolTip = ""
        Me.txtEMail.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtEMail.Datasource = Nothing
        Me.txtEMail.DisplayMember = ""
        Me.txtEMail.DisplayText = ""
        Me.txtEMail.EingabeToolTip = ""
        Me.txtEMail.IsButtonEnabled = False
        Me.txtEMail.IsButtonVisible = False
        Me.txtEMail.IsCheckForDistinctValues = True
        Me.txtEMail.IsCheckForListItems = False
        Me.txtEMail.IsLabelBold = False
        Me.txtEMail.IsLabelVisible = True
        Me.txtEMail.IsMultiLine = False
        Me.txtEMail.IsReadOnly = False
        Me.txtEMail.IsShowActiveBackColor = False
        Me.txtEMail.IsSorted = True
        Me.txtEMail.Label = "E-Mail Adresse"
        Me.txtEMail.LabelWidth = 150
        Me.txtEMail.Location = New System.Drawing.Point(115, 147)
        Me.txtEMail.Margin = New System.Windows.Forms.Padding(1)
        Me.txtEMail.MaxLength = 32767
        Me.txtEMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.OLEDBConnection = Nothing
        Me.txtEMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEMail.SelectOnFocus = True
        Me.txtEMail.SelectSQL = ""
        Me.txtEMail.Size = New System.Drawing.Size(488, 21)
        Me.txtEMail.TabIndex = 5
        Me.txtEMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEMail.TextBackColor = System.Drawing.Color.White
        Me.txtEMail.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtEMail.UseSystemPasswortChar = False
        Me.txtEMail.Value = ""
        Me.txtEMail.ValueMember = ""
        '
        'txtAnfrage
        '
        Me.txtAnfrage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnfrage.Location = New System.Drawing.Point(14, 276)
        Me.txtAnfrage.Multiline = True
        Me.txtAnfrage.Name = "txtAnfrage"
        Me.txtAnfrage.Size = New System.Drawing.Size(589, 211)
        Me.txtAnfrage.TabIndex = 9
        '
        'txtThema
        '
        Me.txtThema.AllowedChars = ""
        Me.txtThema.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtThema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtThema.BackGroundColor = System.Drawing.Color.Empty
        Me.txtThema.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtThema.ButtonTabStop = False
        Me.txtThema.ButtonToolTip = ""
        Me.txtThema.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtThema.Datasource = Nothing
        Me.txtThema.DisplayMember = ""
        Me.txtThema.DisplayText = ""
        Me.txtThema.EingabeToolTip = ""
        Me.txtThema.IsButtonEnabled = False
        Me.txtThema.IsButtonVisible = False
        Me.txtThema.IsCheckForDistinctValues = True
        Me.txtThema.IsCheckForListItems = False
        Me.txtThema.IsLabelBold = False
        Me.txtThema.IsLabelVisible = True
        Me.txtThema.IsMultiLine = False
        Me.txtThema.IsReadOnly = False
        Me.txtThema.IsShowActiveBackColor = False
        Me.txtThema.IsSorted = True
        Me.txtThema.Label = "Thema"
        Me.txtThema.LabelWidth = 120
        Me.txtThema.Location = New System.Drawing.Point(12, 249)
        Me.txtThema.Margin = New System.Windows.Forms.Padding(1)
        Me.txtThema.MaxLength = 32767
        Me.txtThema.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtThema.Name = "txtThema"
        Me.txtThema.OLEDBConnection = Nothing
        Me.txtThema.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtThema.SelectOnFocus = True
        Me.txtThema.SelectSQL = ""
        Me.txtThema.Size = New System.Drawing.Size(591, 21)
        Me.txtThema.TabIndex = 8
        Me.txtThema.TextActiveBackColor = System.Drawing.Color.White
        Me.txtThema.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtThema.TextBackColor = System.Drawing.Color.White
        Me.txtThema.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtThema.UseSystemPasswortChar = False
        Me.txtThema.Value = ""
        Me.txtThema.ValueMember = ""
        '
        'cmdSendMail
        '
        Me.cmdSendMail.Location = New System.Drawing.Point(12, 14)
        Me.cmdSendMail.Name = "cmdSendMail"
        Me.cmdSendMail.Size = New System.Drawing.Size(97, 75)
        Me.cmdSendMail.TabIndex = 10
        Me.cmdSendMail.Values.Image = My.Resources.Resources.mail2
        Me.cmdSendMail.Values.Text = "Senden"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmCreateSupport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 629)
        Me.Controls.Add(Me.KryptonPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateSupport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hilfe anfordern"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents txtEMail As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtAnfrage As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtThema As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents cmdSendMail As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtBereich As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtFestnetz As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtInstitution As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtNachname As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtVorname As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtAnrede As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtZeit As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdFileAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFileDelete As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdFileClear As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents FileList As NORNERIO.Standard.Controls.FileListStyle


End Class
