Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRingserie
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.txtGUIDRingserie = New NORNERIO.Standard.Controls.Eingabe
        Me.txtRingserie = New NORNERIO.Standard.Controls.Eingabe
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe
        Me.txtZentrale = New NORNERIO.Standard.Controls.Eingabe
        Me.txtMinDigits = New NORNERIO.Standard.Controls.Eingabe
        Me.txtMaxDigits = New NORNERIO.Standard.Controls.Eingabe
        Me.txtDurchmesser = New NORNERIO.Standard.Controls.Eingabe
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.txtHoehe = New NORNERIO.Standard.Controls.Eingabe
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtGUIDRingserie)
        Me.KryptonPanel1.Controls.Add(Me.txtRingserie)
        Me.KryptonPanel1.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel1.Controls.Add(Me.txtZentrale)
        Me.KryptonPanel1.Controls.Add(Me.txtMinDigits)
        Me.KryptonPanel1.Controls.Add(Me.txtMaxDigits)
        Me.KryptonPanel1.Controls.Add(Me.txtDurchmesser)
        Me.KryptonPanel1.Controls.Add(Me.FormFooter)
        Me.KryptonPanel1.Controls.Add(Me.txtHoehe)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(611, 415)
        Me.KryptonPanel1.TabIndex = 13
        '
        'txtGUIDRingserie
        '
        Me.txtGUIDRingserie.AllowedChars = ""
        Me.txtGUIDRingserie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDRingserie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDRingserie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDRingserie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDRingserie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDRingserie.ButtonTabStop = False
        Me.txtGUIDRingserie.ButtonToolTip = ""
        Me.txtGUIDRingserie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDRingserie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGUIDRingserie.ContextMenuInt = Nothing
        Me.txtGUIDRingserie.DisplayMember = ""
        Me.txtGUIDRingserie.DisplayText = ""
        Me.txtGUIDRingserie.EingabeToolTip = ""
        Me.txtGUIDRingserie.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDRingserie.IsButtonEnabled = True
        Me.txtGUIDRingserie.IsButtonVisible = False
        Me.txtGUIDRingserie.IsCheckForDistinctValues = True
        Me.txtGUIDRingserie.IsCheckForListItems = False
        Me.txtGUIDRingserie.IsDisableEvents = False
        Me.txtGUIDRingserie.IsLabelBold = False
        Me.txtGUIDRingserie.IsLabelVisible = True
        Me.txtGUIDRingserie.IsMultiLine = False
        Me.txtGUIDRingserie.IsReadOnly = True
        Me.txtGUIDRingserie.IsShowActiveBackColor = False
        Me.txtGUIDRingserie.IsSorted = True
        Me.txtGUIDRingserie.Label = "GUID-Ringserie"
        Me.txtGUIDRingserie.LabelWidth = 150
        Me.txtGUIDRingserie.Location = New System.Drawing.Point(9, 9)
        Me.txtGUIDRingserie.MaxLength = 32767
        Me.txtGUIDRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDRingserie.Name = "txtGUIDRingserie"
        Me.txtGUIDRingserie.OLEDBConnection = Nothing
        Me.txtGUIDRingserie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDRingserie.SelectOnFocus = True
        Me.txtGUIDRingserie.SelectSQL = ""
        Me.txtGUIDRingserie.Size = New System.Drawing.Size(593, 21)
        Me.txtGUIDRingserie.TabIndex = 0
        Me.txtGUIDRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDRingserie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDRingserie.TextBackColor = System.Drawing.SystemColors.Control
        Me.txtGUIDRingserie.TextColor = System.Drawing.Color.Black
        Me.txtGUIDRingserie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGUIDRingserie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDRingserie.Value = ""
        Me.txtGUIDRingserie.ValueMember = ""
        '
        'txtRingserie
        '
        Me.txtRingserie.AllowedChars = ""
        Me.txtRingserie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRingserie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRingserie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRingserie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRingserie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRingserie.ButtonTabStop = False
        Me.txtRingserie.ButtonToolTip = ""
        Me.txtRingserie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingserie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtRingserie.ContextMenuInt = Nothing
        Me.txtRingserie.DisplayMember = ""
        Me.txtRingserie.DisplayText = ""
        Me.txtRingserie.EingabeToolTip = ""
        Me.txtRingserie.ForeColor = System.Drawing.Color.Coral
        Me.txtRingserie.IsButtonEnabled = True
        Me.txtRingserie.IsButtonVisible = False
        Me.txtRingserie.IsCheckForDistinctValues = True
        Me.txtRingserie.IsCheckForListItems = False
        Me.txtRingserie.IsDisableEvents = False
        Me.txtRingserie.IsLabelBold = True
        Me.txtRingserie.IsLabelVisible = True
        Me.txtRingserie.IsMultiLine = False
        Me.txtRingserie.IsReadOnly = False
        Me.txtRingserie.IsShowActiveBackColor = False
        Me.txtRingserie.IsSorted = True
        Me.txtRingserie.Label = "Ringserie"
        Me.txtRingserie.LabelWidth = 150
        Me.txtRingserie.Location = New System.Drawing.Point(9, 36)
        Me.txtRingserie.MaxLength = 10
        Me.txtRingserie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.OLEDBConnection = Nothing
        Me.txtRingserie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.SelectSQL = ""
        Me.txtRingserie.Size = New System.Drawing.Size(593, 21)
        Me.txtRingserie.TabIndex = 1
        Me.txtRingserie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRingserie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRingserie.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtRingserie.TextColor = System.Drawing.Color.Black
        Me.txtRingserie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtRingserie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRingserie.Value = ""
        Me.txtRingserie.ValueMember = ""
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
        Me.txtBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkung.IsButtonEnabled = True
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsCheckForDistinctValues = True
        Me.txtBemerkung.IsCheckForListItems = False
        Me.txtBemerkung.IsDisableEvents = False
        Me.txtBemerkung.IsLabelBold = False
        Me.txtBemerkung.IsLabelVisible = True
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(9, 198)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(593, 173)
        Me.txtBemerkung.TabIndex = 7
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtZentrale
        '
        Me.txtZentrale.AllowedChars = ""
        Me.txtZentrale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZentrale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZentrale.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZentrale.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZentrale.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZentrale.ButtonTabStop = False
        Me.txtZentrale.ButtonToolTip = ""
        Me.txtZentrale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtZentrale.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtZentrale.ContextMenuInt = Nothing
        Me.txtZentrale.DisplayMember = ""
        Me.txtZentrale.DisplayText = ""
        Me.txtZentrale.EingabeToolTip = ""
        Me.txtZentrale.ForeColor = System.Drawing.Color.Coral
        Me.txtZentrale.IsButtonEnabled = True
        Me.txtZentrale.IsButtonVisible = False
        Me.txtZentrale.IsCheckForDistinctValues = True
        Me.txtZentrale.IsCheckForListItems = False
        Me.txtZentrale.IsDisableEvents = False
        Me.txtZentrale.IsLabelBold = False
        Me.txtZentrale.IsLabelVisible = True
        Me.txtZentrale.IsMultiLine = False
        Me.txtZentrale.IsReadOnly = False
        Me.txtZentrale.IsShowActiveBackColor = False
        Me.txtZentrale.IsSorted = True
        Me.txtZentrale.Label = "Zentrale"
        Me.txtZentrale.LabelWidth = 150
        Me.txtZentrale.Location = New System.Drawing.Point(9, 63)
        Me.txtZentrale.MaxLength = 5
        Me.txtZentrale.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.OLEDBConnection = Nothing
        Me.txtZentrale.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.SelectSQL = ""
        Me.txtZentrale.Size = New System.Drawing.Size(593, 21)
        Me.txtZentrale.TabIndex = 2
        Me.txtZentrale.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZentrale.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZentrale.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZentrale.TextColor = System.Drawing.Color.Black
        Me.txtZentrale.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZentrale.Value = ""
        Me.txtZentrale.ValueMember = ""
        '
        'txtMinDigits
        '
        Me.txtMinDigits.AllowedChars = "0123456789"
        Me.txtMinDigits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMinDigits.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinDigits.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMinDigits.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMinDigits.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMinDigits.ButtonTabStop = False
        Me.txtMinDigits.ButtonToolTip = ""
        Me.txtMinDigits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMinDigits.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMinDigits.ContextMenuInt = Nothing
        Me.txtMinDigits.DisplayMember = ""
        Me.txtMinDigits.DisplayText = ""
        Me.txtMinDigits.EingabeToolTip = ""
        Me.txtMinDigits.ForeColor = System.Drawing.Color.Coral
        Me.txtMinDigits.IsButtonEnabled = True
        Me.txtMinDigits.IsButtonVisible = False
        Me.txtMinDigits.IsCheckForDistinctValues = True
        Me.txtMinDigits.IsCheckForListItems = False
        Me.txtMinDigits.IsDisableEvents = False
        Me.txtMinDigits.IsLabelBold = False
        Me.txtMinDigits.IsLabelVisible = True
        Me.txtMinDigits.IsMultiLine = False
        Me.txtMinDigits.IsReadOnly = False
        Me.txtMinDigits.IsShowActiveBackColor = False
        Me.txtMinDigits.IsSorted = True
        Me.txtMinDigits.Label = "Stellenanzahl (Minimum)"
        Me.txtMinDigits.LabelWidth = 150
        Me.txtMinDigits.Location = New System.Drawing.Point(9, 90)
        Me.txtMinDigits.MaxLength = 32767
        Me.txtMinDigits.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMinDigits.Name = "txtMinDigits"
        Me.txtMinDigits.OLEDBConnection = Nothing
        Me.txtMinDigits.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMinDigits.SelectOnFocus = True
        Me.txtMinDigits.SelectSQL = ""
        Me.txtMinDigits.Size = New System.Drawing.Size(593, 21)
        Me.txtMinDigits.TabIndex = 3
        Me.txtMinDigits.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMinDigits.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMinDigits.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMinDigits.TextColor = System.Drawing.Color.Black
        Me.txtMinDigits.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMinDigits.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMinDigits.Value = ""
        Me.txtMinDigits.ValueMember = ""
        '
        'txtMaxDigits
        '
        Me.txtMaxDigits.AllowedChars = "0123456789"
        Me.txtMaxDigits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMaxDigits.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxDigits.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaxDigits.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxDigits.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMaxDigits.ButtonTabStop = False
        Me.txtMaxDigits.ButtonToolTip = ""
        Me.txtMaxDigits.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMaxDigits.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMaxDigits.ContextMenuInt = Nothing
        Me.txtMaxDigits.DisplayMember = ""
        Me.txtMaxDigits.DisplayText = ""
        Me.txtMaxDigits.EingabeToolTip = ""
        Me.txtMaxDigits.ForeColor = System.Drawing.Color.Coral
        Me.txtMaxDigits.IsButtonEnabled = True
        Me.txtMaxDigits.IsButtonVisible = False
        Me.txtMaxDigits.IsCheckForDistinctValues = True
        Me.txtMaxDigits.IsCheckForListItems = False
        Me.txtMaxDigits.IsDisableEvents = False
        Me.txtMaxDigits.IsLabelBold = False
        Me.txtMaxDigits.IsLabelVisible = True
        Me.txtMaxDigits.IsMultiLine = False
        Me.txtMaxDigits.IsReadOnly = False
        Me.txtMaxDigits.IsShowActiveBackColor = False
        Me.txtMaxDigits.IsSorted = True
        Me.txtMaxDigits.Label = "Stellenanzahl (Maximum)"
        Me.txtMaxDigits.LabelWidth = 150
        Me.txtMaxDigits.Location = New System.Drawing.Point(9, 117)
        Me.txtMaxDigits.MaxLength = 32767
        Me.txtMaxDigits.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxDigits.Name = "txtMaxDigits"
        Me.txtMaxDigits.OLEDBConnection = Nothing
        Me.txtMaxDigits.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxDigits.SelectOnFocus = True
        Me.txtMaxDigits.SelectSQL = ""
        Me.txtMaxDigits.Size = New System.Drawing.Size(593, 21)
        Me.txtMaxDigits.TabIndex = 4
        Me.txtMaxDigits.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxDigits.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaxDigits.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMaxDigits.TextColor = System.Drawing.Color.Black
        Me.txtMaxDigits.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMaxDigits.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMaxDigits.Value = ""
        Me.txtMaxDigits.ValueMember = ""
        '
        'txtDurchmesser
        '
        Me.txtDurchmesser.AllowedChars = "0123456789"
        Me.txtDurchmesser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDurchmesser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDurchmesser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDurchmesser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDurchmesser.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDurchmesser.ButtonTabStop = False
        Me.txtDurchmesser.ButtonToolTip = ""
        Me.txtDurchmesser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDurchmesser.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDurchmesser.ContextMenuInt = Nothing
        Me.txtDurchmesser.DisplayMember = ""
        Me.txtDurchmesser.DisplayText = ""
        Me.txtDurchmesser.EingabeToolTip = ""
        Me.txtDurchmesser.ForeColor = System.Drawing.Color.Coral
        Me.txtDurchmesser.IsButtonEnabled = True
        Me.txtDurchmesser.IsButtonVisible = False
        Me.txtDurchmesser.IsCheckForDistinctValues = True
        Me.txtDurchmesser.IsCheckForListItems = False
        Me.txtDurchmesser.IsDisableEvents = False
        Me.txtDurchmesser.IsLabelBold = False
        Me.txtDurchmesser.IsLabelVisible = True
        Me.txtDurchmesser.IsMultiLine = False
        Me.txtDurchmesser.IsReadOnly = False
        Me.txtDurchmesser.IsShowActiveBackColor = False
        Me.txtDurchmesser.IsSorted = True
        Me.txtDurchmesser.Label = "Durchmesser (mm)"
        Me.txtDurchmesser.LabelWidth = 150
        Me.txtDurchmesser.Location = New System.Drawing.Point(9, 144)
        Me.txtDurchmesser.MaxLength = 32767
        Me.txtDurchmesser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDurchmesser.Name = "txtDurchmesser"
        Me.txtDurchmesser.OLEDBConnection = Nothing
        Me.txtDurchmesser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDurchmesser.SelectOnFocus = True
        Me.txtDurchmesser.SelectSQL = ""
        Me.txtDurchmesser.Size = New System.Drawing.Size(593, 21)
        Me.txtDurchmesser.TabIndex = 5
        Me.txtDurchmesser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDurchmesser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDurchmesser.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtDurchmesser.TextColor = System.Drawing.Color.Black
        Me.txtDurchmesser.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDurchmesser.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDurchmesser.Value = ""
        Me.txtDurchmesser.ValueMember = ""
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 377)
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
        Me.FormFooter.Size = New System.Drawing.Size(611, 38)
        Me.FormFooter.TabIndex = 8
        '
        'txtHoehe
        '
        Me.txtHoehe.AllowedChars = "0123456789"
        Me.txtHoehe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHoehe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHoehe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHoehe.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHoehe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtHoehe.ButtonTabStop = False
        Me.txtHoehe.ButtonToolTip = ""
        Me.txtHoehe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHoehe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtHoehe.ContextMenuInt = Nothing
        Me.txtHoehe.DisplayMember = ""
        Me.txtHoehe.DisplayText = ""
        Me.txtHoehe.EingabeToolTip = ""
        Me.txtHoehe.ForeColor = System.Drawing.Color.Coral
        Me.txtHoehe.IsButtonEnabled = True
        Me.txtHoehe.IsButtonVisible = False
        Me.txtHoehe.IsCheckForDistinctValues = True
        Me.txtHoehe.IsCheckForListItems = False
        Me.txtHoehe.IsDisableEvents = False
        Me.txtHoehe.IsLabelBold = False
        Me.txtHoehe.IsLabelVisible = True
        Me.txtHoehe.IsMultiLine = False
        Me.txtHoehe.IsReadOnly = False
        Me.txtHoehe.IsShowActiveBackColor = False
        Me.txtHoehe.IsSorted = True
        Me.txtHoehe.Label = "Höhe (mm)"
        Me.txtHoehe.LabelWidth = 150
        Me.txtHoehe.Location = New System.Drawing.Point(9, 171)
        Me.txtHoehe.MaxLength = 32767
        Me.txtHoehe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.OLEDBConnection = Nothing
        Me.txtHoehe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHoehe.SelectOnFocus = True
        Me.txtHoehe.SelectSQL = ""
        Me.txtHoehe.Size = New System.Drawing.Size(593, 21)
        Me.txtHoehe.TabIndex = 6
        Me.txtHoehe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHoehe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHoehe.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtHoehe.TextColor = System.Drawing.Color.Black
        Me.txtHoehe.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtHoehe.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHoehe.Value = ""
        Me.txtHoehe.ValueMember = ""
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(611, 31)
        Me.Header.TabIndex = 17
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ringserie bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'frmEditRingserie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 446)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Header)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRingserie"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtGUIDRingserie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMinDigits As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMaxDigits As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDurchmesser As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtHoehe As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
End Namespace
