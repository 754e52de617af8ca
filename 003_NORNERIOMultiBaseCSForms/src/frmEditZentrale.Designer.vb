<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditZentrale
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditZentrale))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtKontakt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFax = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKuerzel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNamenszusatz = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPLZ = New NORNERIO.Standard.Controls.Eingabe()
        Me.txteMail = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMobiltelefon = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTelefon = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtStrasse = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOrt = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtBeringungszentrale = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDZentrale = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtAdressierung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerweis = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAlias = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.chkHomeZentrale = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblHomeZentrale = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblAktuell = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkAktuell = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtInschrift = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEuring = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLand = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSprache = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 345)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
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
        Me.FormFooter.Size = New System.Drawing.Size(926, 38)
        Me.FormFooter.TabIndex = 13
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtKontakt)
        Me.KryptonPanel1.Controls.Add(Me.txtFax)
        Me.KryptonPanel1.Controls.Add(Me.txtKuerzel)
        Me.KryptonPanel1.Controls.Add(Me.txtNamenszusatz)
        Me.KryptonPanel1.Controls.Add(Me.txtPLZ)
        Me.KryptonPanel1.Controls.Add(Me.txteMail)
        Me.KryptonPanel1.Controls.Add(Me.txtMobiltelefon)
        Me.KryptonPanel1.Controls.Add(Me.txtTelefon)
        Me.KryptonPanel1.Controls.Add(Me.txtStrasse)
        Me.KryptonPanel1.Controls.Add(Me.txtOrt)
        Me.KryptonPanel1.Controls.Add(Me.chkIsVisible)
        Me.KryptonPanel1.Controls.Add(Me.txtBeringungszentrale)
        Me.KryptonPanel1.Controls.Add(Me.txtGUIDZentrale)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(604, 314)
        Me.KryptonPanel1.TabIndex = 14
        '
        'txtKontakt
        '
        Me.txtKontakt.AllowedChars = ""
        Me.txtKontakt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKontakt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKontakt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKontakt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKontakt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtKontakt.ButtonTabStop = False
        Me.txtKontakt.ButtonToolTip = ""
        Me.txtKontakt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKontakt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKontakt.ContextMenuInt = Nothing
        Me.txtKontakt.DisplayMember = ""
        Me.txtKontakt.DisplayText = ""
        Me.txtKontakt.DropDownWidth = 80
        Me.txtKontakt.EingabeToolTip = ""
        Me.txtKontakt.Einheit = "Label1"
        Me.txtKontakt.EinheitWidth = 30
        Me.txtKontakt.ForeColor = System.Drawing.Color.Coral
        Me.txtKontakt.IsButtonEnabled = True
        Me.txtKontakt.IsButtonVisible = False
        Me.txtKontakt.IsCheckForDistinctValues = True
        Me.txtKontakt.IsCheckForListItems = False
        Me.txtKontakt.IsDisableEvents = False
        Me.txtKontakt.IsEinheitVisible = False
        Me.txtKontakt.IsLabelBold = False
        Me.txtKontakt.IsLabelVisible = True
        Me.txtKontakt.IsMultiLine = False
        Me.txtKontakt.IsReadOnly = False
        Me.txtKontakt.IsShowActiveBackColor = False
        Me.txtKontakt.IsSorted = True
        Me.txtKontakt.IsUseAdjustWidthComboBox = True
        Me.txtKontakt.Label = "Kontaktperson"
        Me.txtKontakt.LabelWidth = 150
        Me.txtKontakt.Location = New System.Drawing.Point(3, 117)
        Me.txtKontakt.MaxLength = 255
        Me.txtKontakt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKontakt.Name = "txtKontakt"
        Me.txtKontakt.OLEDBConnection = Nothing
        Me.txtKontakt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKontakt.SelectOnFocus = True
        Me.txtKontakt.SelectSQL = ""
        Me.txtKontakt.Size = New System.Drawing.Size(589, 21)
        Me.txtKontakt.TabIndex = 5
        Me.txtKontakt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKontakt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKontakt.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKontakt.TextColor = System.Drawing.Color.Black
        Me.txtKontakt.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKontakt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKontakt.Value = ""
        Me.txtKontakt.ValueMember = ""
        '
        'txtFax
        '
        Me.txtFax.AllowedChars = ""
        Me.txtFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFax.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFax.ButtonTabStop = False
        Me.txtFax.ButtonToolTip = ""
        Me.txtFax.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFax.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFax.ContextMenuInt = Nothing
        Me.txtFax.DisplayMember = ""
        Me.txtFax.DisplayText = ""
        Me.txtFax.DropDownWidth = 80
        Me.txtFax.EingabeToolTip = ""
        Me.txtFax.Einheit = "Label1"
        Me.txtFax.EinheitWidth = 30
        Me.txtFax.ForeColor = System.Drawing.Color.Coral
        Me.txtFax.IsButtonEnabled = True
        Me.txtFax.IsButtonVisible = False
        Me.txtFax.IsCheckForDistinctValues = True
        Me.txtFax.IsCheckForListItems = False
        Me.txtFax.IsDisableEvents = False
        Me.txtFax.IsEinheitVisible = False
        Me.txtFax.IsLabelBold = False
        Me.txtFax.IsLabelVisible = True
        Me.txtFax.IsMultiLine = False
        Me.txtFax.IsReadOnly = False
        Me.txtFax.IsShowActiveBackColor = False
        Me.txtFax.IsSorted = True
        Me.txtFax.IsUseAdjustWidthComboBox = True
        Me.txtFax.Label = "Fax"
        Me.txtFax.LabelWidth = 150
        Me.txtFax.Location = New System.Drawing.Point(3, 225)
        Me.txtFax.MaxLength = 255
        Me.txtFax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.OLEDBConnection = Nothing
        Me.txtFax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFax.SelectOnFocus = True
        Me.txtFax.SelectSQL = ""
        Me.txtFax.Size = New System.Drawing.Size(589, 21)
        Me.txtFax.TabIndex = 10
        Me.txtFax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFax.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtFax.TextColor = System.Drawing.Color.Black
        Me.txtFax.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFax.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFax.Value = ""
        Me.txtFax.ValueMember = ""
        '
        'txtKuerzel
        '
        Me.txtKuerzel.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Me.txtKuerzel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKuerzel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKuerzel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKuerzel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtKuerzel.ButtonTabStop = False
        Me.txtKuerzel.ButtonToolTip = ""
        Me.txtKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKuerzel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKuerzel.ContextMenuInt = Nothing
        Me.txtKuerzel.DisplayMember = ""
        Me.txtKuerzel.DisplayText = ""
        Me.txtKuerzel.DropDownWidth = 80
        Me.txtKuerzel.EingabeToolTip = ""
        Me.txtKuerzel.Einheit = "Label1"
        Me.txtKuerzel.EinheitWidth = 30
        Me.txtKuerzel.ForeColor = System.Drawing.Color.Coral
        Me.txtKuerzel.IsButtonEnabled = True
        Me.txtKuerzel.IsButtonVisible = False
        Me.txtKuerzel.IsCheckForDistinctValues = True
        Me.txtKuerzel.IsCheckForListItems = False
        Me.txtKuerzel.IsDisableEvents = False
        Me.txtKuerzel.IsEinheitVisible = False
        Me.txtKuerzel.IsLabelBold = False
        Me.txtKuerzel.IsLabelVisible = True
        Me.txtKuerzel.IsMultiLine = False
        Me.txtKuerzel.IsReadOnly = False
        Me.txtKuerzel.IsShowActiveBackColor = False
        Me.txtKuerzel.IsSorted = True
        Me.txtKuerzel.IsUseAdjustWidthComboBox = True
        Me.txtKuerzel.Label = "Kürzel"
        Me.txtKuerzel.LabelWidth = 150
        Me.txtKuerzel.Location = New System.Drawing.Point(3, 63)
        Me.txtKuerzel.MaxLength = 3
        Me.txtKuerzel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKuerzel.Name = "txtKuerzel"
        Me.txtKuerzel.OLEDBConnection = Nothing
        Me.txtKuerzel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKuerzel.SelectOnFocus = True
        Me.txtKuerzel.SelectSQL = ""
        Me.txtKuerzel.Size = New System.Drawing.Size(589, 21)
        Me.txtKuerzel.TabIndex = 3
        Me.txtKuerzel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKuerzel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKuerzel.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKuerzel.TextColor = System.Drawing.Color.Black
        Me.txtKuerzel.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKuerzel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKuerzel.Value = ""
        Me.txtKuerzel.ValueMember = ""
        '
        'txtNamenszusatz
        '
        Me.txtNamenszusatz.AllowedChars = ""
        Me.txtNamenszusatz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNamenszusatz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNamenszusatz.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNamenszusatz.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNamenszusatz.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtNamenszusatz.ButtonTabStop = False
        Me.txtNamenszusatz.ButtonToolTip = ""
        Me.txtNamenszusatz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNamenszusatz.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtNamenszusatz.ContextMenuInt = Nothing
        Me.txtNamenszusatz.DisplayMember = ""
        Me.txtNamenszusatz.DisplayText = ""
        Me.txtNamenszusatz.DropDownWidth = 80
        Me.txtNamenszusatz.EingabeToolTip = ""
        Me.txtNamenszusatz.Einheit = "Label1"
        Me.txtNamenszusatz.EinheitWidth = 30
        Me.txtNamenszusatz.ForeColor = System.Drawing.Color.Coral
        Me.txtNamenszusatz.IsButtonEnabled = True
        Me.txtNamenszusatz.IsButtonVisible = False
        Me.txtNamenszusatz.IsCheckForDistinctValues = True
        Me.txtNamenszusatz.IsCheckForListItems = False
        Me.txtNamenszusatz.IsDisableEvents = False
        Me.txtNamenszusatz.IsEinheitVisible = False
        Me.txtNamenszusatz.IsLabelBold = False
        Me.txtNamenszusatz.IsLabelVisible = True
        Me.txtNamenszusatz.IsMultiLine = False
        Me.txtNamenszusatz.IsReadOnly = False
        Me.txtNamenszusatz.IsShowActiveBackColor = False
        Me.txtNamenszusatz.IsSorted = True
        Me.txtNamenszusatz.IsUseAdjustWidthComboBox = True
        Me.txtNamenszusatz.Label = "Namenszusatz"
        Me.txtNamenszusatz.LabelWidth = 150
        Me.txtNamenszusatz.Location = New System.Drawing.Point(3, 90)
        Me.txtNamenszusatz.MaxLength = 255
        Me.txtNamenszusatz.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNamenszusatz.Name = "txtNamenszusatz"
        Me.txtNamenszusatz.OLEDBConnection = Nothing
        Me.txtNamenszusatz.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNamenszusatz.SelectOnFocus = True
        Me.txtNamenszusatz.SelectSQL = ""
        Me.txtNamenszusatz.Size = New System.Drawing.Size(589, 21)
        Me.txtNamenszusatz.TabIndex = 4
        Me.txtNamenszusatz.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNamenszusatz.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNamenszusatz.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtNamenszusatz.TextColor = System.Drawing.Color.Black
        Me.txtNamenszusatz.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtNamenszusatz.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNamenszusatz.Value = ""
        Me.txtNamenszusatz.ValueMember = ""
        '
        'txtPLZ
        '
        Me.txtPLZ.AllowedChars = ""
        Me.txtPLZ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPLZ.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPLZ.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPLZ.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPLZ.ButtonTabStop = False
        Me.txtPLZ.ButtonToolTip = ""
        Me.txtPLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPLZ.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPLZ.ContextMenuInt = Nothing
        Me.txtPLZ.DisplayMember = ""
        Me.txtPLZ.DisplayText = ""
        Me.txtPLZ.DropDownWidth = 80
        Me.txtPLZ.EingabeToolTip = ""
        Me.txtPLZ.Einheit = "Label1"
        Me.txtPLZ.EinheitWidth = 30
        Me.txtPLZ.ForeColor = System.Drawing.Color.Coral
        Me.txtPLZ.IsButtonEnabled = True
        Me.txtPLZ.IsButtonVisible = False
        Me.txtPLZ.IsCheckForDistinctValues = True
        Me.txtPLZ.IsCheckForListItems = False
        Me.txtPLZ.IsDisableEvents = False
        Me.txtPLZ.IsEinheitVisible = False
        Me.txtPLZ.IsLabelBold = False
        Me.txtPLZ.IsLabelVisible = True
        Me.txtPLZ.IsMultiLine = False
        Me.txtPLZ.IsReadOnly = False
        Me.txtPLZ.IsShowActiveBackColor = False
        Me.txtPLZ.IsSorted = True
        Me.txtPLZ.IsUseAdjustWidthComboBox = True
        Me.txtPLZ.Label = "PLZ"
        Me.txtPLZ.LabelWidth = 150
        Me.txtPLZ.Location = New System.Drawing.Point(3, 171)
        Me.txtPLZ.MaxLength = 255
        Me.txtPLZ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.OLEDBConnection = Nothing
        Me.txtPLZ.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPLZ.SelectOnFocus = True
        Me.txtPLZ.SelectSQL = ""
        Me.txtPLZ.Size = New System.Drawing.Size(216, 21)
        Me.txtPLZ.TabIndex = 7
        Me.txtPLZ.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPLZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPLZ.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtPLZ.TextColor = System.Drawing.Color.Black
        Me.txtPLZ.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPLZ.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPLZ.Value = ""
        Me.txtPLZ.ValueMember = ""
        '
        'txteMail
        '
        Me.txteMail.AllowedChars = ""
        Me.txteMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txteMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txteMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txteMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txteMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txteMail.ButtonTabStop = False
        Me.txteMail.ButtonToolTip = ""
        Me.txteMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txteMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txteMail.ContextMenuInt = Nothing
        Me.txteMail.DisplayMember = ""
        Me.txteMail.DisplayText = ""
        Me.txteMail.DropDownWidth = 80
        Me.txteMail.EingabeToolTip = ""
        Me.txteMail.Einheit = "Label1"
        Me.txteMail.EinheitWidth = 30
        Me.txteMail.ForeColor = System.Drawing.Color.Coral
        Me.txteMail.IsButtonEnabled = True
        Me.txteMail.IsButtonVisible = False
        Me.txteMail.IsCheckForDistinctValues = True
        Me.txteMail.IsCheckForListItems = False
        Me.txteMail.IsDisableEvents = False
        Me.txteMail.IsEinheitVisible = False
        Me.txteMail.IsLabelBold = False
        Me.txteMail.IsLabelVisible = True
        Me.txteMail.IsMultiLine = False
        Me.txteMail.IsReadOnly = False
        Me.txteMail.IsShowActiveBackColor = False
        Me.txteMail.IsSorted = True
        Me.txteMail.IsUseAdjustWidthComboBox = True
        Me.txteMail.Label = "E-Mail-Adresse"
        Me.txteMail.LabelWidth = 150
        Me.txteMail.Location = New System.Drawing.Point(3, 279)
        Me.txteMail.MaxLength = 255
        Me.txteMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txteMail.Name = "txteMail"
        Me.txteMail.OLEDBConnection = Nothing
        Me.txteMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txteMail.SelectOnFocus = True
        Me.txteMail.SelectSQL = ""
        Me.txteMail.Size = New System.Drawing.Size(589, 21)
        Me.txteMail.TabIndex = 12
        Me.txteMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txteMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txteMail.TextBackColor = System.Drawing.SystemColors.Window
        Me.txteMail.TextColor = System.Drawing.Color.Black
        Me.txteMail.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txteMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txteMail.Value = ""
        Me.txteMail.ValueMember = ""
        '
        'txtMobiltelefon
        '
        Me.txtMobiltelefon.AllowedChars = ""
        Me.txtMobiltelefon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobiltelefon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMobiltelefon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMobiltelefon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMobiltelefon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtMobiltelefon.ButtonTabStop = False
        Me.txtMobiltelefon.ButtonToolTip = ""
        Me.txtMobiltelefon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMobiltelefon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMobiltelefon.ContextMenuInt = Nothing
        Me.txtMobiltelefon.DisplayMember = ""
        Me.txtMobiltelefon.DisplayText = ""
        Me.txtMobiltelefon.DropDownWidth = 80
        Me.txtMobiltelefon.EingabeToolTip = ""
        Me.txtMobiltelefon.Einheit = "Label1"
        Me.txtMobiltelefon.EinheitWidth = 30
        Me.txtMobiltelefon.ForeColor = System.Drawing.Color.Coral
        Me.txtMobiltelefon.IsButtonEnabled = True
        Me.txtMobiltelefon.IsButtonVisible = False
        Me.txtMobiltelefon.IsCheckForDistinctValues = True
        Me.txtMobiltelefon.IsCheckForListItems = False
        Me.txtMobiltelefon.IsDisableEvents = False
        Me.txtMobiltelefon.IsEinheitVisible = False
        Me.txtMobiltelefon.IsLabelBold = False
        Me.txtMobiltelefon.IsLabelVisible = True
        Me.txtMobiltelefon.IsMultiLine = False
        Me.txtMobiltelefon.IsReadOnly = False
        Me.txtMobiltelefon.IsShowActiveBackColor = False
        Me.txtMobiltelefon.IsSorted = True
        Me.txtMobiltelefon.IsUseAdjustWidthComboBox = True
        Me.txtMobiltelefon.Label = "Mobiltelefon"
        Me.txtMobiltelefon.LabelWidth = 150
        Me.txtMobiltelefon.Location = New System.Drawing.Point(2, 252)
        Me.txtMobiltelefon.MaxLength = 255
        Me.txtMobiltelefon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMobiltelefon.Name = "txtMobiltelefon"
        Me.txtMobiltelefon.OLEDBConnection = Nothing
        Me.txtMobiltelefon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMobiltelefon.SelectOnFocus = True
        Me.txtMobiltelefon.SelectSQL = ""
        Me.txtMobiltelefon.Size = New System.Drawing.Size(590, 21)
        Me.txtMobiltelefon.TabIndex = 11
        Me.txtMobiltelefon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMobiltelefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMobiltelefon.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMobiltelefon.TextColor = System.Drawing.Color.Black
        Me.txtMobiltelefon.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMobiltelefon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMobiltelefon.Value = ""
        Me.txtMobiltelefon.ValueMember = ""
        '
        'txtTelefon
        '
        Me.txtTelefon.AllowedChars = ""
        Me.txtTelefon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTelefon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTelefon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTelefon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTelefon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtTelefon.ButtonTabStop = False
        Me.txtTelefon.ButtonToolTip = ""
        Me.txtTelefon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTelefon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtTelefon.ContextMenuInt = Nothing
        Me.txtTelefon.DisplayMember = ""
        Me.txtTelefon.DisplayText = ""
        Me.txtTelefon.DropDownWidth = 80
        Me.txtTelefon.EingabeToolTip = ""
        Me.txtTelefon.Einheit = "Label1"
        Me.txtTelefon.EinheitWidth = 30
        Me.txtTelefon.ForeColor = System.Drawing.Color.Coral
        Me.txtTelefon.IsButtonEnabled = True
        Me.txtTelefon.IsButtonVisible = False
        Me.txtTelefon.IsCheckForDistinctValues = True
        Me.txtTelefon.IsCheckForListItems = False
        Me.txtTelefon.IsDisableEvents = False
        Me.txtTelefon.IsEinheitVisible = False
        Me.txtTelefon.IsLabelBold = False
        Me.txtTelefon.IsLabelVisible = True
        Me.txtTelefon.IsMultiLine = False
        Me.txtTelefon.IsReadOnly = False
        Me.txtTelefon.IsShowActiveBackColor = False
        Me.txtTelefon.IsSorted = True
        Me.txtTelefon.IsUseAdjustWidthComboBox = True
        Me.txtTelefon.Label = "Telefon"
        Me.txtTelefon.LabelWidth = 150
        Me.txtTelefon.Location = New System.Drawing.Point(3, 198)
        Me.txtTelefon.MaxLength = 255
        Me.txtTelefon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.OLEDBConnection = Nothing
        Me.txtTelefon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTelefon.SelectOnFocus = True
        Me.txtTelefon.SelectSQL = ""
        Me.txtTelefon.Size = New System.Drawing.Size(589, 21)
        Me.txtTelefon.TabIndex = 9
        Me.txtTelefon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTelefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTelefon.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtTelefon.TextColor = System.Drawing.Color.Black
        Me.txtTelefon.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtTelefon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTelefon.Value = ""
        Me.txtTelefon.ValueMember = ""
        '
        'txtStrasse
        '
        Me.txtStrasse.AllowedChars = ""
        Me.txtStrasse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStrasse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStrasse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStrasse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStrasse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtStrasse.ButtonTabStop = False
        Me.txtStrasse.ButtonToolTip = ""
        Me.txtStrasse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStrasse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStrasse.ContextMenuInt = Nothing
        Me.txtStrasse.DisplayMember = ""
        Me.txtStrasse.DisplayText = ""
        Me.txtStrasse.DropDownWidth = 80
        Me.txtStrasse.EingabeToolTip = ""
        Me.txtStrasse.Einheit = "Label1"
        Me.txtStrasse.EinheitWidth = 30
        Me.txtStrasse.ForeColor = System.Drawing.Color.Coral
        Me.txtStrasse.IsButtonEnabled = True
        Me.txtStrasse.IsButtonVisible = False
        Me.txtStrasse.IsCheckForDistinctValues = True
        Me.txtStrasse.IsCheckForListItems = False
        Me.txtStrasse.IsDisableEvents = False
        Me.txtStrasse.IsEinheitVisible = False
        Me.txtStrasse.IsLabelBold = False
        Me.txtStrasse.IsLabelVisible = True
        Me.txtStrasse.IsMultiLine = False
        Me.txtStrasse.IsReadOnly = False
        Me.txtStrasse.IsShowActiveBackColor = False
        Me.txtStrasse.IsSorted = True
        Me.txtStrasse.IsUseAdjustWidthComboBox = True
        Me.txtStrasse.Label = "Straße"
        Me.txtStrasse.LabelWidth = 150
        Me.txtStrasse.Location = New System.Drawing.Point(3, 144)
        Me.txtStrasse.MaxLength = 255
        Me.txtStrasse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.OLEDBConnection = Nothing
        Me.txtStrasse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStrasse.SelectOnFocus = True
        Me.txtStrasse.SelectSQL = ""
        Me.txtStrasse.Size = New System.Drawing.Size(589, 21)
        Me.txtStrasse.TabIndex = 6
        Me.txtStrasse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStrasse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStrasse.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtStrasse.TextColor = System.Drawing.Color.Black
        Me.txtStrasse.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStrasse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStrasse.Value = ""
        Me.txtStrasse.ValueMember = ""
        '
        'txtOrt
        '
        Me.txtOrt.AllowedChars = ""
        Me.txtOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtOrt.ButtonTabStop = False
        Me.txtOrt.ButtonToolTip = ""
        Me.txtOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtOrt.ContextMenuInt = Nothing
        Me.txtOrt.DisplayMember = ""
        Me.txtOrt.DisplayText = ""
        Me.txtOrt.DropDownWidth = 80
        Me.txtOrt.EingabeToolTip = ""
        Me.txtOrt.Einheit = "Label1"
        Me.txtOrt.EinheitWidth = 30
        Me.txtOrt.ForeColor = System.Drawing.Color.Coral
        Me.txtOrt.IsButtonEnabled = True
        Me.txtOrt.IsButtonVisible = False
        Me.txtOrt.IsCheckForDistinctValues = True
        Me.txtOrt.IsCheckForListItems = False
        Me.txtOrt.IsDisableEvents = False
        Me.txtOrt.IsEinheitVisible = False
        Me.txtOrt.IsLabelBold = False
        Me.txtOrt.IsLabelVisible = True
        Me.txtOrt.IsMultiLine = False
        Me.txtOrt.IsReadOnly = False
        Me.txtOrt.IsShowActiveBackColor = False
        Me.txtOrt.IsSorted = True
        Me.txtOrt.IsUseAdjustWidthComboBox = True
        Me.txtOrt.Label = "Ort"
        Me.txtOrt.LabelWidth = 30
        Me.txtOrt.Location = New System.Drawing.Point(225, 171)
        Me.txtOrt.MaxLength = 255
        Me.txtOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.OLEDBConnection = Nothing
        Me.txtOrt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrt.SelectOnFocus = True
        Me.txtOrt.SelectSQL = ""
        Me.txtOrt.Size = New System.Drawing.Size(367, 21)
        Me.txtOrt.TabIndex = 8
        Me.txtOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOrt.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtOrt.TextColor = System.Drawing.Color.Black
        Me.txtOrt.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtOrt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOrt.Value = ""
        Me.txtOrt.ValueMember = ""
        '
        'chkIsVisible
        '
        Me.chkIsVisible.Location = New System.Drawing.Point(484, 10)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
        Me.chkIsVisible.TabIndex = 1
        Me.chkIsVisible.Values.Text = "Sichtbar"
        '
        'txtBeringungszentrale
        '
        Me.txtBeringungszentrale.AllowedChars = ""
        Me.txtBeringungszentrale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeringungszentrale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeringungszentrale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeringungszentrale.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBeringungszentrale.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtBeringungszentrale.ButtonTabStop = False
        Me.txtBeringungszentrale.ButtonToolTip = ""
        Me.txtBeringungszentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeringungszentrale.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBeringungszentrale.ContextMenuInt = Nothing
        Me.txtBeringungszentrale.DisplayMember = ""
        Me.txtBeringungszentrale.DisplayText = ""
        Me.txtBeringungszentrale.DropDownWidth = 80
        Me.txtBeringungszentrale.EingabeToolTip = ""
        Me.txtBeringungszentrale.Einheit = "Label1"
        Me.txtBeringungszentrale.EinheitWidth = 30
        Me.txtBeringungszentrale.ForeColor = System.Drawing.Color.Coral
        Me.txtBeringungszentrale.IsButtonEnabled = True
        Me.txtBeringungszentrale.IsButtonVisible = False
        Me.txtBeringungszentrale.IsCheckForDistinctValues = True
        Me.txtBeringungszentrale.IsCheckForListItems = False
        Me.txtBeringungszentrale.IsDisableEvents = False
        Me.txtBeringungszentrale.IsEinheitVisible = False
        Me.txtBeringungszentrale.IsLabelBold = True
        Me.txtBeringungszentrale.IsLabelVisible = True
        Me.txtBeringungszentrale.IsMultiLine = False
        Me.txtBeringungszentrale.IsReadOnly = False
        Me.txtBeringungszentrale.IsShowActiveBackColor = False
        Me.txtBeringungszentrale.IsSorted = True
        Me.txtBeringungszentrale.IsUseAdjustWidthComboBox = True
        Me.txtBeringungszentrale.Label = "Beringungszentrale"
        Me.txtBeringungszentrale.LabelWidth = 150
        Me.txtBeringungszentrale.Location = New System.Drawing.Point(3, 36)
        Me.txtBeringungszentrale.MaxLength = 255
        Me.txtBeringungszentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeringungszentrale.Name = "txtBeringungszentrale"
        Me.txtBeringungszentrale.OLEDBConnection = Nothing
        Me.txtBeringungszentrale.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeringungszentrale.SelectOnFocus = True
        Me.txtBeringungszentrale.SelectSQL = ""
        Me.txtBeringungszentrale.Size = New System.Drawing.Size(589, 21)
        Me.txtBeringungszentrale.TabIndex = 2
        Me.txtBeringungszentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeringungszentrale.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeringungszentrale.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeringungszentrale.TextColor = System.Drawing.Color.Black
        Me.txtBeringungszentrale.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBeringungszentrale.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeringungszentrale.Value = ""
        Me.txtBeringungszentrale.ValueMember = ""
        '
        'txtGUIDZentrale
        '
        Me.txtGUIDZentrale.AllowedChars = ""
        Me.txtGUIDZentrale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDZentrale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDZentrale.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDZentrale.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtGUIDZentrale.ButtonTabStop = False
        Me.txtGUIDZentrale.ButtonToolTip = ""
        Me.txtGUIDZentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDZentrale.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGUIDZentrale.ContextMenuInt = Nothing
        Me.txtGUIDZentrale.DisplayMember = ""
        Me.txtGUIDZentrale.DisplayText = ""
        Me.txtGUIDZentrale.DropDownWidth = 80
        Me.txtGUIDZentrale.EingabeToolTip = ""
        Me.txtGUIDZentrale.Einheit = "Label1"
        Me.txtGUIDZentrale.EinheitWidth = 30
        Me.txtGUIDZentrale.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDZentrale.IsButtonEnabled = True
        Me.txtGUIDZentrale.IsButtonVisible = False
        Me.txtGUIDZentrale.IsCheckForDistinctValues = True
        Me.txtGUIDZentrale.IsCheckForListItems = False
        Me.txtGUIDZentrale.IsDisableEvents = False
        Me.txtGUIDZentrale.IsEinheitVisible = False
        Me.txtGUIDZentrale.IsLabelBold = False
        Me.txtGUIDZentrale.IsLabelVisible = True
        Me.txtGUIDZentrale.IsMultiLine = False
        Me.txtGUIDZentrale.IsReadOnly = True
        Me.txtGUIDZentrale.IsShowActiveBackColor = False
        Me.txtGUIDZentrale.IsSorted = True
        Me.txtGUIDZentrale.IsUseAdjustWidthComboBox = True
        Me.txtGUIDZentrale.Label = "GUID-Zentrale"
        Me.txtGUIDZentrale.LabelWidth = 150
        Me.txtGUIDZentrale.Location = New System.Drawing.Point(3, 9)
        Me.txtGUIDZentrale.MaxLength = 200
        Me.txtGUIDZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDZentrale.Name = "txtGUIDZentrale"
        Me.txtGUIDZentrale.OLEDBConnection = Nothing
        Me.txtGUIDZentrale.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDZentrale.SelectOnFocus = True
        Me.txtGUIDZentrale.SelectSQL = ""
        Me.txtGUIDZentrale.Size = New System.Drawing.Size(475, 21)
        Me.txtGUIDZentrale.TabIndex = 0
        Me.txtGUIDZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDZentrale.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDZentrale.TextBackColor = System.Drawing.SystemColors.Control
        Me.txtGUIDZentrale.TextColor = System.Drawing.Color.Black
        Me.txtGUIDZentrale.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGUIDZentrale.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDZentrale.Value = ""
        Me.txtGUIDZentrale.ValueMember = ""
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
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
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
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(7, 252)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(300, 55)
        Me.txtBemerkung.TabIndex = 8
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(926, 31)
        Me.Header.TabIndex = 15
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Zentrale bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.IsSplitterFixed = True
        Me.SplitterMain.Location = New System.Drawing.Point(0, 31)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.KryptonPanel1)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.KryptonPanel2)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.SplitterMain.Size = New System.Drawing.Size(926, 314)
        Me.SplitterMain.SplitterDistance = 604
        Me.SplitterMain.SplitterWidth = 3
        Me.SplitterMain.TabIndex = 14
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.txtAdressierung)
        Me.KryptonPanel2.Controls.Add(Me.txtVerweis)
        Me.KryptonPanel2.Controls.Add(Me.txtAlias)
        Me.KryptonPanel2.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel2.Controls.Add(Me.chkHomeZentrale)
        Me.KryptonPanel2.Controls.Add(Me.lblHomeZentrale)
        Me.KryptonPanel2.Controls.Add(Me.lblAktuell)
        Me.KryptonPanel2.Controls.Add(Me.chkAktuell)
        Me.KryptonPanel2.Controls.Add(Me.txtInschrift)
        Me.KryptonPanel2.Controls.Add(Me.txtEuring)
        Me.KryptonPanel2.Controls.Add(Me.txtLand)
        Me.KryptonPanel2.Controls.Add(Me.txtSprache)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel2.Size = New System.Drawing.Size(319, 314)
        Me.KryptonPanel2.TabIndex = 21
        '
        'txtAdressierung
        '
        Me.txtAdressierung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdressierung.ButtonTabStop = False
        Me.txtAdressierung.ButtonToolTip = ""
        Me.txtAdressierung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdressierung.DataTable = Nothing
        Me.txtAdressierung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAdressierung.DisplayMember = ""
        Me.txtAdressierung.ExcludeSearchColumns = CType(resources.GetObject("txtAdressierung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressierung.IsButtonEnabled = True
        Me.txtAdressierung.IsClosePopupIfNone = True
        Me.txtAdressierung.IsLabelBold = False
        Me.txtAdressierung.IsLabelVisible = True
        Me.txtAdressierung.IsOpenPopupIfNone = True
        Me.txtAdressierung.IsReadOnly = False
        Me.txtAdressierung.IsResetTextOnValidate = True
        Me.txtAdressierung.IsShowActiveBackColor = False
        Me.txtAdressierung.IsShowAllIfNone = True
        Me.txtAdressierung.IsShowAllIfOnlyOneLeft = False
        Me.txtAdressierung.IsShowListToolTips = True
        Me.txtAdressierung.IsSorted = True
        Me.txtAdressierung.Label = "Briefdruck (Adressierung)"
        Me.txtAdressierung.LabelWidth = 150
        Me.txtAdressierung.ListTimerInterval = 400
        Me.txtAdressierung.ListToolTipsDelay = 1000
        Me.txtAdressierung.ListToolTipsPositionDelta_X = 10
        Me.txtAdressierung.ListToolTipsPositionDelta_Y = 24
        Me.txtAdressierung.Location = New System.Drawing.Point(7, 171)
        Me.txtAdressierung.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAdressierung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdressierung.Name = "txtAdressierung"
        Me.txtAdressierung.OnlySearchColumns = CType(resources.GetObject("txtAdressierung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressierung.OwnerForm = Nothing
        Me.txtAdressierung.PopupMinimumWidth = 300
        Me.txtAdressierung.SearchInText = True
        Me.txtAdressierung.SearchInValueMember = True
        Me.txtAdressierung.SearchOnlyDisplayMember = False
        Me.txtAdressierung.SelectOnFocus = True
        Me.txtAdressierung.Size = New System.Drawing.Size(300, 21)
        Me.txtAdressierung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAdressierung.SortedColumn = ""
        Me.txtAdressierung.TabIndex = 22
        Me.txtAdressierung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdressierung.TextBackColor = System.Drawing.Color.White
        Me.txtAdressierung.Ticks = CType(0, Long)
        Me.txtAdressierung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtAdressierung.Value = ""
        Me.txtAdressierung.ValueMember = ""
        Me.txtAdressierung.VisibleColumns = CType(resources.GetObject("txtAdressierung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressierung.WatermarkText = ""
        '
        'txtVerweis
        '
        Me.txtVerweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerweis.ButtonTabStop = False
        Me.txtVerweis.ButtonToolTip = ""
        Me.txtVerweis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerweis.DataTable = Nothing
        Me.txtVerweis.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerweis.DisplayMember = ""
        Me.txtVerweis.ExcludeSearchColumns = CType(resources.GetObject("txtVerweis.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerweis.IsButtonEnabled = True
        Me.txtVerweis.IsClosePopupIfNone = True
        Me.txtVerweis.IsLabelBold = False
        Me.txtVerweis.IsLabelVisible = True
        Me.txtVerweis.IsOpenPopupIfNone = True
        Me.txtVerweis.IsReadOnly = False
        Me.txtVerweis.IsResetTextOnValidate = True
        Me.txtVerweis.IsShowActiveBackColor = False
        Me.txtVerweis.IsShowAllIfNone = True
        Me.txtVerweis.IsShowAllIfOnlyOneLeft = False
        Me.txtVerweis.IsShowListToolTips = True
        Me.txtVerweis.IsSorted = True
        Me.txtVerweis.Label = "Verweis"
        Me.txtVerweis.LabelWidth = 150
        Me.txtVerweis.ListTimerInterval = 400
        Me.txtVerweis.ListToolTipsDelay = 1000
        Me.txtVerweis.ListToolTipsPositionDelta_X = 10
        Me.txtVerweis.ListToolTipsPositionDelta_Y = 24
        Me.txtVerweis.Location = New System.Drawing.Point(7, 36)
        Me.txtVerweis.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerweis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerweis.Name = "txtVerweis"
        Me.txtVerweis.OnlySearchColumns = CType(resources.GetObject("txtVerweis.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerweis.OwnerForm = Nothing
        Me.txtVerweis.PopupMinimumWidth = 300
        Me.txtVerweis.SearchInText = True
        Me.txtVerweis.SearchInValueMember = True
        Me.txtVerweis.SearchOnlyDisplayMember = False
        Me.txtVerweis.SelectOnFocus = True
        Me.txtVerweis.Size = New System.Drawing.Size(300, 21)
        Me.txtVerweis.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerweis.SortedColumn = ""
        Me.txtVerweis.TabIndex = 1
        Me.txtVerweis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerweis.TextBackColor = System.Drawing.Color.White
        Me.txtVerweis.Ticks = CType(0, Long)
        Me.txtVerweis.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtVerweis.Value = ""
        Me.txtVerweis.ValueMember = ""
        Me.txtVerweis.VisibleColumns = CType(resources.GetObject("txtVerweis.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerweis.WatermarkText = ""
        '
        'txtAlias
        '
        Me.txtAlias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlias.ButtonTabStop = False
        Me.txtAlias.ButtonToolTip = ""
        Me.txtAlias.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlias.DataTable = Nothing
        Me.txtAlias.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAlias.DisplayMember = ""
        Me.txtAlias.ExcludeSearchColumns = CType(resources.GetObject("txtAlias.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlias.IsButtonEnabled = True
        Me.txtAlias.IsClosePopupIfNone = True
        Me.txtAlias.IsLabelBold = False
        Me.txtAlias.IsLabelVisible = True
        Me.txtAlias.IsOpenPopupIfNone = True
        Me.txtAlias.IsReadOnly = False
        Me.txtAlias.IsResetTextOnValidate = True
        Me.txtAlias.IsShowActiveBackColor = False
        Me.txtAlias.IsShowAllIfNone = True
        Me.txtAlias.IsShowAllIfOnlyOneLeft = False
        Me.txtAlias.IsShowListToolTips = True
        Me.txtAlias.IsSorted = True
        Me.txtAlias.Label = "Alias"
        Me.txtAlias.LabelWidth = 150
        Me.txtAlias.ListTimerInterval = 400
        Me.txtAlias.ListToolTipsDelay = 1000
        Me.txtAlias.ListToolTipsPositionDelta_X = 10
        Me.txtAlias.ListToolTipsPositionDelta_Y = 24
        Me.txtAlias.Location = New System.Drawing.Point(7, 9)
        Me.txtAlias.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAlias.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.OnlySearchColumns = CType(resources.GetObject("txtAlias.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlias.OwnerForm = Nothing
        Me.txtAlias.PopupMinimumWidth = 300
        Me.txtAlias.SearchInText = True
        Me.txtAlias.SearchInValueMember = True
        Me.txtAlias.SearchOnlyDisplayMember = False
        Me.txtAlias.SelectOnFocus = True
        Me.txtAlias.Size = New System.Drawing.Size(300, 21)
        Me.txtAlias.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAlias.SortedColumn = ""
        Me.txtAlias.TabIndex = 0
        Me.txtAlias.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlias.TextBackColor = System.Drawing.Color.White
        Me.txtAlias.Ticks = CType(0, Long)
        Me.txtAlias.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtAlias.Value = ""
        Me.txtAlias.ValueMember = ""
        Me.txtAlias.VisibleColumns = CType(resources.GetObject("txtAlias.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAlias.WatermarkText = ""
        '
        'chkHomeZentrale
        '
        Me.chkHomeZentrale.Location = New System.Drawing.Point(156, 227)
        Me.chkHomeZentrale.Name = "chkHomeZentrale"
        Me.chkHomeZentrale.Size = New System.Drawing.Size(19, 13)
        Me.chkHomeZentrale.TabIndex = 7
        Me.chkHomeZentrale.Values.Text = ""
        '
        'lblHomeZentrale
        '
        Me.lblHomeZentrale.Location = New System.Drawing.Point(9, 225)
        Me.lblHomeZentrale.Name = "lblHomeZentrale"
        Me.lblHomeZentrale.Size = New System.Drawing.Size(93, 20)
        Me.lblHomeZentrale.TabIndex = 20
        Me.lblHomeZentrale.Values.Text = "Heimatzentrale"
        '
        'lblAktuell
        '
        Me.lblAktuell.Location = New System.Drawing.Point(9, 198)
        Me.lblAktuell.Name = "lblAktuell"
        Me.lblAktuell.Size = New System.Drawing.Size(48, 20)
        Me.lblAktuell.TabIndex = 18
        Me.lblAktuell.Values.Text = "Aktuell"
        '
        'chkAktuell
        '
        Me.chkAktuell.Location = New System.Drawing.Point(156, 200)
        Me.chkAktuell.Name = "chkAktuell"
        Me.chkAktuell.Size = New System.Drawing.Size(19, 13)
        Me.chkAktuell.TabIndex = 6
        Me.chkAktuell.Values.Text = ""
        '
        'txtInschrift
        '
        Me.txtInschrift.AllowedChars = ""
        Me.txtInschrift.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInschrift.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInschrift.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtInschrift.BackGroundColor = System.Drawing.Color.Empty
        Me.txtInschrift.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtInschrift.ButtonTabStop = False
        Me.txtInschrift.ButtonToolTip = ""
        Me.txtInschrift.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtInschrift.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtInschrift.ContextMenuInt = Nothing
        Me.txtInschrift.DisplayMember = ""
        Me.txtInschrift.DisplayText = ""
        Me.txtInschrift.DropDownWidth = 80
        Me.txtInschrift.EingabeToolTip = ""
        Me.txtInschrift.Einheit = "Label1"
        Me.txtInschrift.EinheitWidth = 30
        Me.txtInschrift.ForeColor = System.Drawing.Color.Coral
        Me.txtInschrift.IsButtonEnabled = True
        Me.txtInschrift.IsButtonVisible = False
        Me.txtInschrift.IsCheckForDistinctValues = True
        Me.txtInschrift.IsCheckForListItems = False
        Me.txtInschrift.IsDisableEvents = False
        Me.txtInschrift.IsEinheitVisible = False
        Me.txtInschrift.IsLabelBold = False
        Me.txtInschrift.IsLabelVisible = True
        Me.txtInschrift.IsMultiLine = False
        Me.txtInschrift.IsReadOnly = False
        Me.txtInschrift.IsShowActiveBackColor = False
        Me.txtInschrift.IsSorted = True
        Me.txtInschrift.IsUseAdjustWidthComboBox = True
        Me.txtInschrift.Label = "Inschrift"
        Me.txtInschrift.LabelWidth = 150
        Me.txtInschrift.Location = New System.Drawing.Point(7, 144)
        Me.txtInschrift.MaxLength = 255
        Me.txtInschrift.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtInschrift.Name = "txtInschrift"
        Me.txtInschrift.OLEDBConnection = Nothing
        Me.txtInschrift.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtInschrift.SelectOnFocus = True
        Me.txtInschrift.SelectSQL = ""
        Me.txtInschrift.Size = New System.Drawing.Size(300, 21)
        Me.txtInschrift.TabIndex = 5
        Me.txtInschrift.TextActiveBackColor = System.Drawing.Color.White
        Me.txtInschrift.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInschrift.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtInschrift.TextColor = System.Drawing.Color.Black
        Me.txtInschrift.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtInschrift.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtInschrift.Value = ""
        Me.txtInschrift.ValueMember = ""
        '
        'txtEuring
        '
        Me.txtEuring.AllowedChars = ""
        Me.txtEuring.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEuring.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEuring.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEuring.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEuring.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtEuring.ButtonTabStop = False
        Me.txtEuring.ButtonToolTip = ""
        Me.txtEuring.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEuring.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEuring.ContextMenuInt = Nothing
        Me.txtEuring.DisplayMember = ""
        Me.txtEuring.DisplayText = ""
        Me.txtEuring.DropDownWidth = 80
        Me.txtEuring.EingabeToolTip = ""
        Me.txtEuring.Einheit = "Label1"
        Me.txtEuring.EinheitWidth = 30
        Me.txtEuring.ForeColor = System.Drawing.Color.Coral
        Me.txtEuring.IsButtonEnabled = True
        Me.txtEuring.IsButtonVisible = False
        Me.txtEuring.IsCheckForDistinctValues = True
        Me.txtEuring.IsCheckForListItems = False
        Me.txtEuring.IsDisableEvents = False
        Me.txtEuring.IsEinheitVisible = False
        Me.txtEuring.IsLabelBold = False
        Me.txtEuring.IsLabelVisible = True
        Me.txtEuring.IsMultiLine = False
        Me.txtEuring.IsReadOnly = False
        Me.txtEuring.IsShowActiveBackColor = False
        Me.txtEuring.IsSorted = True
        Me.txtEuring.IsUseAdjustWidthComboBox = True
        Me.txtEuring.Label = "Euring"
        Me.txtEuring.LabelWidth = 150
        Me.txtEuring.Location = New System.Drawing.Point(7, 117)
        Me.txtEuring.MaxLength = 255
        Me.txtEuring.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEuring.Name = "txtEuring"
        Me.txtEuring.OLEDBConnection = Nothing
        Me.txtEuring.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEuring.SelectOnFocus = True
        Me.txtEuring.SelectSQL = ""
        Me.txtEuring.Size = New System.Drawing.Size(300, 21)
        Me.txtEuring.TabIndex = 4
        Me.txtEuring.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEuring.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEuring.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtEuring.TextColor = System.Drawing.Color.Black
        Me.txtEuring.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEuring.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEuring.Value = ""
        Me.txtEuring.ValueMember = ""
        '
        'txtLand
        '
        Me.txtLand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLand.ButtonTabStop = False
        Me.txtLand.ButtonToolTip = ""
        Me.txtLand.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLand.DataTable = Nothing
        Me.txtLand.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtLand.DisplayMember = ""
        Me.txtLand.ExcludeSearchColumns = CType(resources.GetObject("txtLand.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLand.IsButtonEnabled = True
        Me.txtLand.IsClosePopupIfNone = True
        Me.txtLand.IsLabelBold = False
        Me.txtLand.IsLabelVisible = True
        Me.txtLand.IsOpenPopupIfNone = True
        Me.txtLand.IsReadOnly = False
        Me.txtLand.IsResetTextOnValidate = True
        Me.txtLand.IsShowActiveBackColor = False
        Me.txtLand.IsShowAllIfNone = True
        Me.txtLand.IsShowAllIfOnlyOneLeft = False
        Me.txtLand.IsShowListToolTips = True
        Me.txtLand.IsSorted = True
        Me.txtLand.Label = "Land"
        Me.txtLand.LabelWidth = 150
        Me.txtLand.ListTimerInterval = 400
        Me.txtLand.ListToolTipsDelay = 1000
        Me.txtLand.ListToolTipsPositionDelta_X = 10
        Me.txtLand.ListToolTipsPositionDelta_Y = 24
        Me.txtLand.Location = New System.Drawing.Point(7, 90)
        Me.txtLand.Margin = New System.Windows.Forms.Padding(1)
        Me.txtLand.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLand.Name = "txtLand"
        Me.txtLand.OnlySearchColumns = CType(resources.GetObject("txtLand.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtLand.OwnerForm = Nothing
        Me.txtLand.PopupMinimumWidth = 300
        Me.txtLand.SearchInText = True
        Me.txtLand.SearchInValueMember = True
        Me.txtLand.SearchOnlyDisplayMember = False
        Me.txtLand.SelectOnFocus = True
        Me.txtLand.Size = New System.Drawing.Size(300, 21)
        Me.txtLand.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtLand.SortedColumn = ""
        Me.txtLand.TabIndex = 3
        Me.txtLand.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLand.TextBackColor = System.Drawing.Color.White
        Me.txtLand.Ticks = CType(0, Long)
        Me.txtLand.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtLand.Value = ""
        Me.txtLand.ValueMember = ""
        Me.txtLand.VisibleColumns = CType(resources.GetObject("txtLand.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtLand.WatermarkText = ""
        '
        'txtSprache
        '
        Me.txtSprache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSprache.ButtonTabStop = False
        Me.txtSprache.ButtonToolTip = ""
        Me.txtSprache.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSprache.DataTable = Nothing
        Me.txtSprache.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSprache.DisplayMember = ""
        Me.txtSprache.ExcludeSearchColumns = CType(resources.GetObject("txtSprache.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSprache.IsButtonEnabled = True
        Me.txtSprache.IsClosePopupIfNone = True
        Me.txtSprache.IsLabelBold = False
        Me.txtSprache.IsLabelVisible = True
        Me.txtSprache.IsOpenPopupIfNone = True
        Me.txtSprache.IsReadOnly = False
        Me.txtSprache.IsResetTextOnValidate = True
        Me.txtSprache.IsShowActiveBackColor = False
        Me.txtSprache.IsShowAllIfNone = True
        Me.txtSprache.IsShowAllIfOnlyOneLeft = False
        Me.txtSprache.IsShowListToolTips = True
        Me.txtSprache.IsSorted = True
        Me.txtSprache.Label = "Sprache"
        Me.txtSprache.LabelWidth = 150
        Me.txtSprache.ListTimerInterval = 400
        Me.txtSprache.ListToolTipsDelay = 1000
        Me.txtSprache.ListToolTipsPositionDelta_X = 10
        Me.txtSprache.ListToolTipsPositionDelta_Y = 24
        Me.txtSprache.Location = New System.Drawing.Point(7, 63)
        Me.txtSprache.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSprache.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSprache.Name = "txtSprache"
        Me.txtSprache.OnlySearchColumns = CType(resources.GetObject("txtSprache.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSprache.OwnerForm = Nothing
        Me.txtSprache.PopupMinimumWidth = 300
        Me.txtSprache.SearchInText = True
        Me.txtSprache.SearchInValueMember = True
        Me.txtSprache.SearchOnlyDisplayMember = False
        Me.txtSprache.SelectOnFocus = True
        Me.txtSprache.Size = New System.Drawing.Size(300, 21)
        Me.txtSprache.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSprache.SortedColumn = ""
        Me.txtSprache.TabIndex = 2
        Me.txtSprache.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSprache.TextBackColor = System.Drawing.Color.White
        Me.txtSprache.Ticks = CType(0, Long)
        Me.txtSprache.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
        Me.txtSprache.Value = ""
        Me.txtSprache.ValueMember = ""
        Me.txtSprache.VisibleColumns = CType(resources.GetObject("txtSprache.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSprache.WatermarkText = ""
        '
        'frmEditZentrale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 383)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditZentrale"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtNamenszusatz As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txteMail As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMobiltelefon As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtTelefon As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStrasse As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtOrt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPLZ As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkIsVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtBeringungszentrale As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGUIDZentrale As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents txtKuerzel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSprache As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtKontakt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFax As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLand As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblAktuell As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkAktuell As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtInschrift As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtEuring As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblHomeZentrale As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkHomeZentrale As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtVerweis As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAlias As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAdressierung As NORNERIO.Standard.Controls.FilterTextBox
End Class
