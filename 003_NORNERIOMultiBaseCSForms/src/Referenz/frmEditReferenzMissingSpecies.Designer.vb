Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditReferenzMissingSpecies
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
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtUserTelefon = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUserEMail = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUserName = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.txtBemerkungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGruppe = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKategorie = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAutor = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtEditorBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtUserTelefon)
        Me.PanelMain.Controls.Add(Me.txtUserEMail)
        Me.PanelMain.Controls.Add(Me.txtUserName)
        Me.PanelMain.Controls.Add(Me.Header2)
        Me.PanelMain.Controls.Add(Me.txtBemerkungen)
        Me.PanelMain.Controls.Add(Me.txtGruppe)
        Me.PanelMain.Controls.Add(Me.txtKategorie)
        Me.PanelMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.PanelMain.Controls.Add(Me.txtAutor)
        Me.PanelMain.Controls.Add(Me.txtArtDeutsch)
        Me.PanelMain.Controls.Add(Me.txtArt)
        Me.PanelMain.Controls.Add(Me.FormFooter)
        Me.PanelMain.Controls.Add(Me.txtEditorBemerkung)
        Me.PanelMain.Controls.Add(Me.HeaderAllgemein)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelMain.Size = New System.Drawing.Size(813, 588)
        Me.PanelMain.TabIndex = 4
        '
        'txtUserTelefon
        '
        Me.txtUserTelefon.AllowedChars = ""
        Me.txtUserTelefon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserTelefon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserTelefon.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserTelefon.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserTelefon.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUserTelefon.ButtonImageUser = Nothing
        Me.txtUserTelefon.ButtonTabStop = False
        Me.txtUserTelefon.ButtonToolTip = ""
        Me.txtUserTelefon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserTelefon.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUserTelefon.ContextMenuInt = Nothing
        Me.txtUserTelefon.DisplayMember = ""
        Me.txtUserTelefon.DisplayText = ""
        Me.txtUserTelefon.DropDownWidth = 80
        Me.txtUserTelefon.EingabeToolTip = ""
        Me.txtUserTelefon.Einheit = "Label1"
        Me.txtUserTelefon.EinheitWidth = 30
        Me.txtUserTelefon.ForeColor = System.Drawing.Color.Coral
        Me.txtUserTelefon.IsButtonEnabled = True
        Me.txtUserTelefon.IsButtonVisible = False
        Me.txtUserTelefon.IsCheckForDistinctValues = True
        Me.txtUserTelefon.IsCheckForListItems = False
        Me.txtUserTelefon.IsDisableEvents = False
        Me.txtUserTelefon.IsEinheitVisible = False
        Me.txtUserTelefon.IsLabelBold = False
        Me.txtUserTelefon.IsLabelVisible = True
        Me.txtUserTelefon.IsMultiLine = False
        Me.txtUserTelefon.IsReadOnly = True
        Me.txtUserTelefon.IsShowActiveBackColor = False
        Me.txtUserTelefon.IsShowReadOnlyBackColor = True
        Me.txtUserTelefon.IsSorted = True
        Me.txtUserTelefon.IsUseAdjustWidthComboBox = True
        Me.txtUserTelefon.Label = "Melder: Telefon"
        Me.txtUserTelefon.LabelWidth = 150
        Me.txtUserTelefon.Location = New System.Drawing.Point(12, 329)
        Me.txtUserTelefon.MaxLength = 32767
        Me.txtUserTelefon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserTelefon.Name = "txtUserTelefon"
        Me.txtUserTelefon.OLEDBConnection = Nothing
        Me.txtUserTelefon.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserTelefon.SelectOnFocus = True
        Me.txtUserTelefon.SelectSQL = ""
        Me.txtUserTelefon.Size = New System.Drawing.Size(789, 21)
        Me.txtUserTelefon.TabIndex = 9
        Me.txtUserTelefon.TagExt = Nothing
        Me.txtUserTelefon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserTelefon.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserTelefon.TextBackColor = System.Drawing.Color.White
        Me.txtUserTelefon.TextBorderColor = Nothing
        Me.txtUserTelefon.TextColor = System.Drawing.Color.Black
        Me.txtUserTelefon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserTelefon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUserTelefon.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserTelefon.Value = ""
        Me.txtUserTelefon.ValueMember = ""
        '
        'txtUserEMail
        '
        Me.txtUserEMail.AllowedChars = ""
        Me.txtUserEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserEMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserEMail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserEMail.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserEMail.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUserEMail.ButtonImageUser = Nothing
        Me.txtUserEMail.ButtonTabStop = False
        Me.txtUserEMail.ButtonToolTip = ""
        Me.txtUserEMail.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserEMail.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUserEMail.ContextMenuInt = Nothing
        Me.txtUserEMail.DisplayMember = ""
        Me.txtUserEMail.DisplayText = ""
        Me.txtUserEMail.DropDownWidth = 80
        Me.txtUserEMail.EingabeToolTip = ""
        Me.txtUserEMail.Einheit = "Label1"
        Me.txtUserEMail.EinheitWidth = 30
        Me.txtUserEMail.ForeColor = System.Drawing.Color.Coral
        Me.txtUserEMail.IsButtonEnabled = True
        Me.txtUserEMail.IsButtonVisible = False
        Me.txtUserEMail.IsCheckForDistinctValues = True
        Me.txtUserEMail.IsCheckForListItems = False
        Me.txtUserEMail.IsDisableEvents = False
        Me.txtUserEMail.IsEinheitVisible = False
        Me.txtUserEMail.IsLabelBold = False
        Me.txtUserEMail.IsLabelVisible = True
        Me.txtUserEMail.IsMultiLine = False
        Me.txtUserEMail.IsReadOnly = True
        Me.txtUserEMail.IsShowActiveBackColor = False
        Me.txtUserEMail.IsShowReadOnlyBackColor = True
        Me.txtUserEMail.IsSorted = True
        Me.txtUserEMail.IsUseAdjustWidthComboBox = True
        Me.txtUserEMail.Label = "Melder: E-Mail"
        Me.txtUserEMail.LabelWidth = 150
        Me.txtUserEMail.Location = New System.Drawing.Point(12, 302)
        Me.txtUserEMail.MaxLength = 32767
        Me.txtUserEMail.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserEMail.Name = "txtUserEMail"
        Me.txtUserEMail.OLEDBConnection = Nothing
        Me.txtUserEMail.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserEMail.SelectOnFocus = True
        Me.txtUserEMail.SelectSQL = ""
        Me.txtUserEMail.Size = New System.Drawing.Size(789, 21)
        Me.txtUserEMail.TabIndex = 8
        Me.txtUserEMail.TagExt = Nothing
        Me.txtUserEMail.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserEMail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserEMail.TextBackColor = System.Drawing.Color.White
        Me.txtUserEMail.TextBorderColor = Nothing
        Me.txtUserEMail.TextColor = System.Drawing.Color.Black
        Me.txtUserEMail.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserEMail.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUserEMail.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserEMail.Value = ""
        Me.txtUserEMail.ValueMember = ""
        '
        'txtUserName
        '
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUserName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUserName.ButtonImageUser = Nothing
        Me.txtUserName.ButtonTabStop = False
        Me.txtUserName.ButtonToolTip = ""
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUserName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtUserName.ContextMenuInt = Nothing
        Me.txtUserName.DisplayMember = ""
        Me.txtUserName.DisplayText = ""
        Me.txtUserName.DropDownWidth = 80
        Me.txtUserName.EingabeToolTip = ""
        Me.txtUserName.Einheit = "Label1"
        Me.txtUserName.EinheitWidth = 30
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
        Me.txtUserName.IsReadOnly = True
        Me.txtUserName.IsShowActiveBackColor = False
        Me.txtUserName.IsShowReadOnlyBackColor = True
        Me.txtUserName.IsSorted = True
        Me.txtUserName.IsUseAdjustWidthComboBox = True
        Me.txtUserName.Label = "Melder: Name"
        Me.txtUserName.LabelWidth = 150
        Me.txtUserName.Location = New System.Drawing.Point(12, 275)
        Me.txtUserName.MaxLength = 32767
        Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.OLEDBConnection = Nothing
        Me.txtUserName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUserName.SelectOnFocus = True
        Me.txtUserName.SelectSQL = ""
        Me.txtUserName.Size = New System.Drawing.Size(789, 21)
        Me.txtUserName.TabIndex = 7
        Me.txtUserName.TagExt = Nothing
        Me.txtUserName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.TextBackColor = System.Drawing.Color.White
        Me.txtUserName.TextBorderColor = Nothing
        Me.txtUserName.TextColor = System.Drawing.Color.Black
        Me.txtUserName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUserName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtUserName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUserName.Value = ""
        Me.txtUserName.ValueMember = ""
        '
        'Header2
        '
        Me.Header2.AllowButtonSpecToolTips = True
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny2})
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 356)
        Me.Header2.Name = "Header2"
        Me.Header2.Size = New System.Drawing.Size(813, 26)
        Me.Header2.TabIndex = 40
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Kommentar des Bearbeiters"
        Me.Header2.Values.Image = Nothing
        '
        'ButtonSpecAny2
        '
        Me.ButtonSpecAny2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny2.Image = My.Resources.Resources.[Empty]
        Me.ButtonSpecAny2.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AllowedChars = ""
        Me.txtBemerkungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkungen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkungen.ButtonImageUser = Nothing
        Me.txtBemerkungen.ButtonTabStop = False
        Me.txtBemerkungen.ButtonToolTip = ""
        Me.txtBemerkungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkungen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBemerkungen.ContextMenuInt = Nothing
        Me.txtBemerkungen.DisplayMember = ""
        Me.txtBemerkungen.DisplayText = ""
        Me.txtBemerkungen.DropDownWidth = 80
        Me.txtBemerkungen.EingabeToolTip = ""
        Me.txtBemerkungen.Einheit = "Label1"
        Me.txtBemerkungen.EinheitWidth = 30
        Me.txtBemerkungen.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkungen.IsButtonEnabled = True
        Me.txtBemerkungen.IsButtonVisible = False
        Me.txtBemerkungen.IsCheckForDistinctValues = True
        Me.txtBemerkungen.IsCheckForListItems = False
        Me.txtBemerkungen.IsDisableEvents = False
        Me.txtBemerkungen.IsEinheitVisible = False
        Me.txtBemerkungen.IsLabelBold = False
        Me.txtBemerkungen.IsLabelVisible = True
        Me.txtBemerkungen.IsMultiLine = True
        Me.txtBemerkungen.IsReadOnly = True
        Me.txtBemerkungen.IsShowActiveBackColor = False
        Me.txtBemerkungen.IsShowReadOnlyBackColor = True
        Me.txtBemerkungen.IsSorted = True
        Me.txtBemerkungen.IsUseAdjustWidthComboBox = True
        Me.txtBemerkungen.Label = "Bemerkungen"
        Me.txtBemerkungen.LabelWidth = 150
        Me.txtBemerkungen.Location = New System.Drawing.Point(12, 167)
        Me.txtBemerkungen.MaxLength = 32767
        Me.txtBemerkungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.OLEDBConnection = Nothing
        Me.txtBemerkungen.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkungen.SelectOnFocus = True
        Me.txtBemerkungen.SelectSQL = ""
        Me.txtBemerkungen.Size = New System.Drawing.Size(789, 100)
        Me.txtBemerkungen.TabIndex = 6
        Me.txtBemerkungen.TagExt = Nothing
        Me.txtBemerkungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkungen.TextBackColor = System.Drawing.Color.White
        Me.txtBemerkungen.TextBorderColor = Nothing
        Me.txtBemerkungen.TextColor = System.Drawing.Color.Black
        Me.txtBemerkungen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkungen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkungen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkungen.Value = ""
        Me.txtBemerkungen.ValueMember = ""
        '
        'txtGruppe
        '
        Me.txtGruppe.AllowedChars = ""
        Me.txtGruppe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGruppe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGruppe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGruppe.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGruppe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGruppe.ButtonImageUser = Nothing
        Me.txtGruppe.ButtonTabStop = False
        Me.txtGruppe.ButtonToolTip = ""
        Me.txtGruppe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGruppe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGruppe.ContextMenuInt = Nothing
        Me.txtGruppe.DisplayMember = ""
        Me.txtGruppe.DisplayText = ""
        Me.txtGruppe.DropDownWidth = 80
        Me.txtGruppe.EingabeToolTip = ""
        Me.txtGruppe.Einheit = "Label1"
        Me.txtGruppe.EinheitWidth = 30
        Me.txtGruppe.ForeColor = System.Drawing.Color.Coral
        Me.txtGruppe.IsButtonEnabled = True
        Me.txtGruppe.IsButtonVisible = False
        Me.txtGruppe.IsCheckForDistinctValues = True
        Me.txtGruppe.IsCheckForListItems = False
        Me.txtGruppe.IsDisableEvents = False
        Me.txtGruppe.IsEinheitVisible = False
        Me.txtGruppe.IsLabelBold = False
        Me.txtGruppe.IsLabelVisible = True
        Me.txtGruppe.IsMultiLine = False
        Me.txtGruppe.IsReadOnly = True
        Me.txtGruppe.IsShowActiveBackColor = False
        Me.txtGruppe.IsShowReadOnlyBackColor = True
        Me.txtGruppe.IsSorted = True
        Me.txtGruppe.IsUseAdjustWidthComboBox = True
        Me.txtGruppe.Label = "Artengruppe"
        Me.txtGruppe.LabelWidth = 150
        Me.txtGruppe.Location = New System.Drawing.Point(12, 140)
        Me.txtGruppe.MaxLength = 32767
        Me.txtGruppe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGruppe.Name = "txtGruppe"
        Me.txtGruppe.OLEDBConnection = Nothing
        Me.txtGruppe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGruppe.SelectOnFocus = True
        Me.txtGruppe.SelectSQL = ""
        Me.txtGruppe.Size = New System.Drawing.Size(789, 21)
        Me.txtGruppe.TabIndex = 4
        Me.txtGruppe.TagExt = Nothing
        Me.txtGruppe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGruppe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGruppe.TextBackColor = System.Drawing.Color.White
        Me.txtGruppe.TextBorderColor = Nothing
        Me.txtGruppe.TextColor = System.Drawing.Color.Black
        Me.txtGruppe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGruppe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGruppe.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGruppe.Value = ""
        Me.txtGruppe.ValueMember = ""
        '
        'txtKategorie
        '
        Me.txtKategorie.AllowedChars = ""
        Me.txtKategorie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKategorie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKategorie.ButtonImageUser = Nothing
        Me.txtKategorie.ButtonTabStop = False
        Me.txtKategorie.ButtonToolTip = ""
        Me.txtKategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKategorie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKategorie.ContextMenuInt = Nothing
        Me.txtKategorie.DisplayMember = ""
        Me.txtKategorie.DisplayText = ""
        Me.txtKategorie.DropDownWidth = 80
        Me.txtKategorie.EingabeToolTip = ""
        Me.txtKategorie.Einheit = "Label1"
        Me.txtKategorie.EinheitWidth = 30
        Me.txtKategorie.ForeColor = System.Drawing.Color.Coral
        Me.txtKategorie.IsButtonEnabled = True
        Me.txtKategorie.IsButtonVisible = False
        Me.txtKategorie.IsCheckForDistinctValues = True
        Me.txtKategorie.IsCheckForListItems = False
        Me.txtKategorie.IsDisableEvents = False
        Me.txtKategorie.IsEinheitVisible = False
        Me.txtKategorie.IsLabelBold = False
        Me.txtKategorie.IsLabelVisible = True
        Me.txtKategorie.IsMultiLine = False
        Me.txtKategorie.IsReadOnly = True
        Me.txtKategorie.IsShowActiveBackColor = False
        Me.txtKategorie.IsShowReadOnlyBackColor = True
        Me.txtKategorie.IsSorted = True
        Me.txtKategorie.IsUseAdjustWidthComboBox = True
        Me.txtKategorie.Label = "Kategorie"
        Me.txtKategorie.LabelWidth = 150
        Me.txtKategorie.Location = New System.Drawing.Point(12, 113)
        Me.txtKategorie.MaxLength = 32767
        Me.txtKategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKategorie.Name = "txtKategorie"
        Me.txtKategorie.OLEDBConnection = Nothing
        Me.txtKategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKategorie.SelectOnFocus = True
        Me.txtKategorie.SelectSQL = ""
        Me.txtKategorie.Size = New System.Drawing.Size(789, 21)
        Me.txtKategorie.TabIndex = 3
        Me.txtKategorie.TagExt = Nothing
        Me.txtKategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKategorie.TextBackColor = System.Drawing.Color.White
        Me.txtKategorie.TextBorderColor = Nothing
        Me.txtKategorie.TextColor = System.Drawing.Color.Black
        Me.txtKategorie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKategorie.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtKategorie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKategorie.Value = ""
        Me.txtKategorie.ValueMember = ""
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AllowedChars = ""
        Me.txtArtWissenschaftlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtWissenschaftlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtWissenschaftlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtWissenschaftlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtWissenschaftlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtWissenschaftlich.ButtonImageUser = Nothing
        Me.txtArtWissenschaftlich.ButtonTabStop = False
        Me.txtArtWissenschaftlich.ButtonToolTip = ""
        Me.txtArtWissenschaftlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtWissenschaftlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtWissenschaftlich.ContextMenuInt = Nothing
        Me.txtArtWissenschaftlich.DisplayMember = ""
        Me.txtArtWissenschaftlich.DisplayText = ""
        Me.txtArtWissenschaftlich.DropDownWidth = 80
        Me.txtArtWissenschaftlich.EingabeToolTip = ""
        Me.txtArtWissenschaftlich.Einheit = "Label1"
        Me.txtArtWissenschaftlich.EinheitWidth = 30
        Me.txtArtWissenschaftlich.ForeColor = System.Drawing.Color.Coral
        Me.txtArtWissenschaftlich.IsButtonEnabled = True
        Me.txtArtWissenschaftlich.IsButtonVisible = False
        Me.txtArtWissenschaftlich.IsCheckForDistinctValues = True
        Me.txtArtWissenschaftlich.IsCheckForListItems = False
        Me.txtArtWissenschaftlich.IsDisableEvents = False
        Me.txtArtWissenschaftlich.IsEinheitVisible = False
        Me.txtArtWissenschaftlich.IsLabelBold = False
        Me.txtArtWissenschaftlich.IsLabelVisible = True
        Me.txtArtWissenschaftlich.IsMultiLine = False
        Me.txtArtWissenschaftlich.IsReadOnly = True
        Me.txtArtWissenschaftlich.IsShowActiveBackColor = False
        Me.txtArtWissenschaftlich.IsShowReadOnlyBackColor = True
        Me.txtArtWissenschaftlich.IsSorted = True
        Me.txtArtWissenschaftlich.IsUseAdjustWidthComboBox = True
        Me.txtArtWissenschaftlich.Label = "Art-Wissenschaftlich"
        Me.txtArtWissenschaftlich.LabelWidth = 150
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(12, 32)
        Me.txtArtWissenschaftlich.MaxLength = 32767
        Me.txtArtWissenschaftlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.OLEDBConnection = Nothing
        Me.txtArtWissenschaftlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.SelectSQL = ""
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(789, 21)
        Me.txtArtWissenschaftlich.TabIndex = 0
        Me.txtArtWissenschaftlich.TagExt = Nothing
        Me.txtArtWissenschaftlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtWissenschaftlich.TextBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextBorderColor = Nothing
        Me.txtArtWissenschaftlich.TextColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtWissenschaftlich.Value = ""
        Me.txtArtWissenschaftlich.ValueMember = ""
        '
        'txtAutor
        '
        Me.txtAutor.AllowedChars = ""
        Me.txtAutor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAutor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAutor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAutor.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAutor.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAutor.ButtonImageUser = Nothing
        Me.txtAutor.ButtonTabStop = False
        Me.txtAutor.ButtonToolTip = ""
        Me.txtAutor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAutor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAutor.ContextMenuInt = Nothing
        Me.txtAutor.DisplayMember = ""
        Me.txtAutor.DisplayText = ""
        Me.txtAutor.DropDownWidth = 80
        Me.txtAutor.EingabeToolTip = ""
        Me.txtAutor.Einheit = "Label1"
        Me.txtAutor.EinheitWidth = 30
        Me.txtAutor.ForeColor = System.Drawing.Color.Coral
        Me.txtAutor.IsButtonEnabled = True
        Me.txtAutor.IsButtonVisible = False
        Me.txtAutor.IsCheckForDistinctValues = True
        Me.txtAutor.IsCheckForListItems = False
        Me.txtAutor.IsDisableEvents = False
        Me.txtAutor.IsEinheitVisible = False
        Me.txtAutor.IsLabelBold = False
        Me.txtAutor.IsLabelVisible = True
        Me.txtAutor.IsMultiLine = False
        Me.txtAutor.IsReadOnly = True
        Me.txtAutor.IsShowActiveBackColor = False
        Me.txtAutor.IsShowReadOnlyBackColor = True
        Me.txtAutor.IsSorted = True
        Me.txtAutor.IsUseAdjustWidthComboBox = True
        Me.txtAutor.Label = "Autor"
        Me.txtAutor.LabelWidth = 150
        Me.txtAutor.Location = New System.Drawing.Point(12, 59)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.OLEDBConnection = Nothing
        Me.txtAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.SelectSQL = ""
        Me.txtAutor.Size = New System.Drawing.Size(789, 21)
        Me.txtAutor.TabIndex = 1
        Me.txtAutor.TagExt = Nothing
        Me.txtAutor.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAutor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAutor.TextBackColor = System.Drawing.Color.White
        Me.txtAutor.TextBorderColor = Nothing
        Me.txtAutor.TextColor = System.Drawing.Color.Black
        Me.txtAutor.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAutor.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAutor.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAutor.Value = ""
        Me.txtAutor.ValueMember = ""
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AllowedChars = ""
        Me.txtArtDeutsch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtDeutsch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtDeutsch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtDeutsch.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtDeutsch.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtDeutsch.ButtonImageUser = Nothing
        Me.txtArtDeutsch.ButtonTabStop = False
        Me.txtArtDeutsch.ButtonToolTip = ""
        Me.txtArtDeutsch.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtDeutsch.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtDeutsch.ContextMenuInt = Nothing
        Me.txtArtDeutsch.DisplayMember = ""
        Me.txtArtDeutsch.DisplayText = ""
        Me.txtArtDeutsch.DropDownWidth = 80
        Me.txtArtDeutsch.EingabeToolTip = ""
        Me.txtArtDeutsch.Einheit = "Label1"
        Me.txtArtDeutsch.EinheitWidth = 30
        Me.txtArtDeutsch.ForeColor = System.Drawing.Color.Coral
        Me.txtArtDeutsch.IsButtonEnabled = True
        Me.txtArtDeutsch.IsButtonVisible = False
        Me.txtArtDeutsch.IsCheckForDistinctValues = True
        Me.txtArtDeutsch.IsCheckForListItems = False
        Me.txtArtDeutsch.IsDisableEvents = False
        Me.txtArtDeutsch.IsEinheitVisible = False
        Me.txtArtDeutsch.IsLabelBold = False
        Me.txtArtDeutsch.IsLabelVisible = True
        Me.txtArtDeutsch.IsMultiLine = False
        Me.txtArtDeutsch.IsReadOnly = True
        Me.txtArtDeutsch.IsShowActiveBackColor = False
        Me.txtArtDeutsch.IsShowReadOnlyBackColor = True
        Me.txtArtDeutsch.IsSorted = True
        Me.txtArtDeutsch.IsUseAdjustWidthComboBox = True
        Me.txtArtDeutsch.Label = "Art-Deutsch"
        Me.txtArtDeutsch.LabelWidth = 150
        Me.txtArtDeutsch.Location = New System.Drawing.Point(12, 86)
        Me.txtArtDeutsch.MaxLength = 32767
        Me.txtArtDeutsch.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.OLEDBConnection = Nothing
        Me.txtArtDeutsch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.SelectSQL = ""
        Me.txtArtDeutsch.Size = New System.Drawing.Size(789, 21)
        Me.txtArtDeutsch.TabIndex = 2
        Me.txtArtDeutsch.TagExt = Nothing
        Me.txtArtDeutsch.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtDeutsch.TextBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextBorderColor = Nothing
        Me.txtArtDeutsch.TextColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtDeutsch.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtDeutsch.Value = ""
        Me.txtArtDeutsch.ValueMember = ""
        '
        'txtArt
        '
        Me.txtArt.AllowedChars = ""
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArt.ButtonImageUser = Nothing
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = ""
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArt.ContextMenuInt = Nothing
        Me.txtArt.DisplayMember = ""
        Me.txtArt.DisplayText = ""
        Me.txtArt.DropDownWidth = 80
        Me.txtArt.EingabeToolTip = ""
        Me.txtArt.Einheit = "Label1"
        Me.txtArt.EinheitWidth = 30
        Me.txtArt.ForeColor = System.Drawing.Color.Coral
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsButtonVisible = True
        Me.txtArt.IsCheckForDistinctValues = True
        Me.txtArt.IsCheckForListItems = False
        Me.txtArt.IsDisableEvents = False
        Me.txtArt.IsEinheitVisible = False
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = True
        Me.txtArt.IsMultiLine = False
        Me.txtArt.IsReadOnly = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.IsUseAdjustWidthComboBox = True
        Me.txtArt.Label = "Vorhandene Art"
        Me.txtArt.LabelWidth = 150
        Me.txtArt.Location = New System.Drawing.Point(12, 521)
        Me.txtArt.MaxLength = 32767
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OLEDBConnection = Nothing
        Me.txtArt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.SelectSQL = ""
        Me.txtArt.Size = New System.Drawing.Size(789, 21)
        Me.txtArt.TabIndex = 11
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 550)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Bearbeitung abschließen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(813, 38)
        Me.FormFooter.TabIndex = 12
        '
        'txtEditorBemerkung
        '
        Me.txtEditorBemerkung.AllowedChars = ""
        Me.txtEditorBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEditorBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEditorBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEditorBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEditorBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEditorBemerkung.ButtonImageUser = Nothing
        Me.txtEditorBemerkung.ButtonTabStop = False
        Me.txtEditorBemerkung.ButtonToolTip = ""
        Me.txtEditorBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEditorBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEditorBemerkung.ContextMenuInt = Nothing
        Me.txtEditorBemerkung.DisplayMember = ""
        Me.txtEditorBemerkung.DisplayText = ""
        Me.txtEditorBemerkung.DropDownWidth = 80
        Me.txtEditorBemerkung.EingabeToolTip = ""
        Me.txtEditorBemerkung.Einheit = "Label1"
        Me.txtEditorBemerkung.EinheitWidth = 30
        Me.txtEditorBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtEditorBemerkung.IsButtonEnabled = True
        Me.txtEditorBemerkung.IsButtonVisible = False
        Me.txtEditorBemerkung.IsCheckForDistinctValues = True
        Me.txtEditorBemerkung.IsCheckForListItems = False
        Me.txtEditorBemerkung.IsDisableEvents = False
        Me.txtEditorBemerkung.IsEinheitVisible = False
        Me.txtEditorBemerkung.IsLabelBold = False
        Me.txtEditorBemerkung.IsLabelVisible = True
        Me.txtEditorBemerkung.IsMultiLine = True
        Me.txtEditorBemerkung.IsReadOnly = False
        Me.txtEditorBemerkung.IsShowActiveBackColor = False
        Me.txtEditorBemerkung.IsShowReadOnlyBackColor = True
        Me.txtEditorBemerkung.IsSorted = True
        Me.txtEditorBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtEditorBemerkung.Label = "Kommentar"
        Me.txtEditorBemerkung.LabelWidth = 150
        Me.txtEditorBemerkung.Location = New System.Drawing.Point(12, 388)
        Me.txtEditorBemerkung.MaxLength = 255
        Me.txtEditorBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEditorBemerkung.Name = "txtEditorBemerkung"
        Me.txtEditorBemerkung.OLEDBConnection = Nothing
        Me.txtEditorBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEditorBemerkung.SelectOnFocus = True
        Me.txtEditorBemerkung.SelectSQL = ""
        Me.txtEditorBemerkung.Size = New System.Drawing.Size(789, 127)
        Me.txtEditorBemerkung.TabIndex = 10
        Me.txtEditorBemerkung.TagExt = Nothing
        Me.txtEditorBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEditorBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEditorBemerkung.TextBackColor = System.Drawing.Color.White
        Me.txtEditorBemerkung.TextBorderColor = Nothing
        Me.txtEditorBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtEditorBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEditorBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEditorBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEditorBemerkung.Value = ""
        Me.txtEditorBemerkung.ValueMember = ""
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        Me.HeaderAllgemein.Size = New System.Drawing.Size(813, 26)
        Me.HeaderAllgemein.TabIndex = 24
        Me.HeaderAllgemein.Values.Description = ""
        Me.HeaderAllgemein.Values.Heading = "Daten zur Artmeldung"
        Me.HeaderAllgemein.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny1.Image = My.Resources.Resources.[Empty]
        Me.ButtonSpecAny1.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'frmEditReferenzMissingSpecies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(813, 588)
        Me.Controls.Add(Me.PanelMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditReferenzMissingSpecies"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtEditorBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBemerkungen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGruppe As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtUserTelefon As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtUserEMail As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny2 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
End Namespace
