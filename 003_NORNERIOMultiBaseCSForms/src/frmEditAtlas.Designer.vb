<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAtlas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditAtlas))
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe
        Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtAtlas = New NORNERIO.Standard.Controls.Eingabe
        Me.txtGUIDAtlas = New NORNERIO.Standard.Controls.Eingabe
        Me.txtZeitraum = New NORNERIO.Standard.Controls.Eingabe
        Me.txtHerausgeber = New NORNERIO.Standard.Controls.Eingabe
        Me.txtISBN = New NORNERIO.Standard.Controls.Eingabe
        Me.txtErscheinungsjahr = New NORNERIO.Standard.Controls.Eingabe
        Me.txtAutor = New NORNERIO.Standard.Controls.Eingabe
        Me.txtMethodik = New NORNERIO.Standard.Controls.Eingabe
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.FilterTextBox
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.cmdOffiziell = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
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
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(9, 225)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(547, 117)
        Me.txtBemerkung.TabIndex = 9
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'chkIsVisible
        '
        Me.chkIsVisible.Location = New System.Drawing.Point(485, 10)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
        Me.chkIsVisible.TabIndex = 1
        Me.chkIsVisible.Values.Text = "Sichtbar"
        '
        'txtAtlas
        '
        Me.txtAtlas.AllowedChars = ""
        Me.txtAtlas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAtlas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAtlas.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAtlas.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAtlas.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAtlas.ButtonTabStop = False
        Me.txtAtlas.ButtonToolTip = ""
        Me.txtAtlas.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAtlas.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtAtlas.ContextMenuInt = Nothing
        Me.txtAtlas.DisplayMember = ""
        Me.txtAtlas.DisplayText = ""
        Me.txtAtlas.EingabeToolTip = ""
        Me.txtAtlas.Einheit = "Label1"
        Me.txtAtlas.EinheitWidth = 30
        Me.txtAtlas.ForeColor = System.Drawing.Color.Coral
        Me.txtAtlas.IsButtonEnabled = True
        Me.txtAtlas.IsButtonVisible = False
        Me.txtAtlas.IsCheckForDistinctValues = True
        Me.txtAtlas.IsCheckForListItems = False
        Me.txtAtlas.IsDisableEvents = False
        Me.txtAtlas.IsEinheitVisible = False
        Me.txtAtlas.IsLabelBold = True
        Me.txtAtlas.IsLabelVisible = True
        Me.txtAtlas.IsMultiLine = False
        Me.txtAtlas.IsReadOnly = False
        Me.txtAtlas.IsShowActiveBackColor = False
        Me.txtAtlas.IsSorted = True
        Me.txtAtlas.Label = "Atlas"
        Me.txtAtlas.LabelWidth = 150
        Me.txtAtlas.Location = New System.Drawing.Point(9, 36)
        Me.txtAtlas.MaxLength = 32767
        Me.txtAtlas.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAtlas.Name = "txtAtlas"
        Me.txtAtlas.OLEDBConnection = Nothing
        Me.txtAtlas.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAtlas.SelectOnFocus = True
        Me.txtAtlas.SelectSQL = ""
        Me.txtAtlas.Size = New System.Drawing.Size(547, 21)
        Me.txtAtlas.TabIndex = 2
        Me.txtAtlas.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAtlas.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAtlas.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAtlas.TextColor = System.Drawing.Color.Black
        Me.txtAtlas.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAtlas.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAtlas.Value = ""
        Me.txtAtlas.ValueMember = ""
        '
        'txtGUIDAtlas
        '
        Me.txtGUIDAtlas.AllowedChars = ""
        Me.txtGUIDAtlas.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDAtlas.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDAtlas.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDAtlas.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDAtlas.ButtonTabStop = False
        Me.txtGUIDAtlas.ButtonToolTip = ""
        Me.txtGUIDAtlas.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDAtlas.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtGUIDAtlas.ContextMenuInt = Nothing
        Me.txtGUIDAtlas.DisplayMember = ""
        Me.txtGUIDAtlas.DisplayText = ""
        Me.txtGUIDAtlas.EingabeToolTip = ""
        Me.txtGUIDAtlas.Einheit = "Label1"
        Me.txtGUIDAtlas.EinheitWidth = 30
        Me.txtGUIDAtlas.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDAtlas.IsButtonEnabled = True
        Me.txtGUIDAtlas.IsButtonVisible = False
        Me.txtGUIDAtlas.IsCheckForDistinctValues = True
        Me.txtGUIDAtlas.IsCheckForListItems = False
        Me.txtGUIDAtlas.IsDisableEvents = False
        Me.txtGUIDAtlas.IsEinheitVisible = False
        Me.txtGUIDAtlas.IsLabelBold = False
        Me.txtGUIDAtlas.IsLabelVisible = True
        Me.txtGUIDAtlas.IsMultiLine = False
        Me.txtGUIDAtlas.IsReadOnly = True
        Me.txtGUIDAtlas.IsShowActiveBackColor = False
        Me.txtGUIDAtlas.IsSorted = True
        Me.txtGUIDAtlas.Label = "GUID-Atlas"
        Me.txtGUIDAtlas.LabelWidth = 150
        Me.txtGUIDAtlas.Location = New System.Drawing.Point(9, 9)
        Me.txtGUIDAtlas.MaxLength = 32767
        Me.txtGUIDAtlas.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDAtlas.Name = "txtGUIDAtlas"
        Me.txtGUIDAtlas.OLEDBConnection = Nothing
        Me.txtGUIDAtlas.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDAtlas.SelectOnFocus = True
        Me.txtGUIDAtlas.SelectSQL = ""
        Me.txtGUIDAtlas.Size = New System.Drawing.Size(470, 21)
        Me.txtGUIDAtlas.TabIndex = 0
        Me.txtGUIDAtlas.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDAtlas.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDAtlas.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGUIDAtlas.TextColor = System.Drawing.Color.Black
        Me.txtGUIDAtlas.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGUIDAtlas.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDAtlas.Value = ""
        Me.txtGUIDAtlas.ValueMember = ""
        '
        'txtZeitraum
        '
        Me.txtZeitraum.AllowedChars = ""
        Me.txtZeitraum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZeitraum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZeitraum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtZeitraum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtZeitraum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtZeitraum.ButtonTabStop = False
        Me.txtZeitraum.ButtonToolTip = ""
        Me.txtZeitraum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtZeitraum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtZeitraum.ContextMenuInt = Nothing
        Me.txtZeitraum.DisplayMember = ""
        Me.txtZeitraum.DisplayText = ""
        Me.txtZeitraum.EingabeToolTip = ""
        Me.txtZeitraum.Einheit = "Label1"
        Me.txtZeitraum.EinheitWidth = 30
        Me.txtZeitraum.ForeColor = System.Drawing.Color.Coral
        Me.txtZeitraum.IsButtonEnabled = True
        Me.txtZeitraum.IsButtonVisible = False
        Me.txtZeitraum.IsCheckForDistinctValues = True
        Me.txtZeitraum.IsCheckForListItems = False
        Me.txtZeitraum.IsDisableEvents = False
        Me.txtZeitraum.IsEinheitVisible = False
        Me.txtZeitraum.IsLabelBold = False
        Me.txtZeitraum.IsLabelVisible = True
        Me.txtZeitraum.IsMultiLine = False
        Me.txtZeitraum.IsReadOnly = False
        Me.txtZeitraum.IsShowActiveBackColor = False
        Me.txtZeitraum.IsSorted = True
        Me.txtZeitraum.Label = "Zeitraum"
        Me.txtZeitraum.LabelWidth = 150
        Me.txtZeitraum.Location = New System.Drawing.Point(9, 63)
        Me.txtZeitraum.MaxLength = 32767
        Me.txtZeitraum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtZeitraum.Name = "txtZeitraum"
        Me.txtZeitraum.OLEDBConnection = Nothing
        Me.txtZeitraum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtZeitraum.SelectOnFocus = True
        Me.txtZeitraum.SelectSQL = ""
        Me.txtZeitraum.Size = New System.Drawing.Size(547, 21)
        Me.txtZeitraum.TabIndex = 3
        Me.txtZeitraum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtZeitraum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZeitraum.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtZeitraum.TextColor = System.Drawing.Color.Black
        Me.txtZeitraum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtZeitraum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtZeitraum.Value = ""
        Me.txtZeitraum.ValueMember = ""
        '
        'txtHerausgeber
        '
        Me.txtHerausgeber.AllowedChars = ""
        Me.txtHerausgeber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerausgeber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHerausgeber.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHerausgeber.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHerausgeber.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtHerausgeber.ButtonTabStop = False
        Me.txtHerausgeber.ButtonToolTip = ""
        Me.txtHerausgeber.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerausgeber.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtHerausgeber.ContextMenuInt = Nothing
        Me.txtHerausgeber.DisplayMember = ""
        Me.txtHerausgeber.DisplayText = ""
        Me.txtHerausgeber.EingabeToolTip = ""
        Me.txtHerausgeber.Einheit = "Label1"
        Me.txtHerausgeber.EinheitWidth = 30
        Me.txtHerausgeber.ForeColor = System.Drawing.Color.Coral
        Me.txtHerausgeber.IsButtonEnabled = True
        Me.txtHerausgeber.IsButtonVisible = False
        Me.txtHerausgeber.IsCheckForDistinctValues = True
        Me.txtHerausgeber.IsCheckForListItems = False
        Me.txtHerausgeber.IsDisableEvents = False
        Me.txtHerausgeber.IsEinheitVisible = False
        Me.txtHerausgeber.IsLabelBold = False
        Me.txtHerausgeber.IsLabelVisible = True
        Me.txtHerausgeber.IsMultiLine = False
        Me.txtHerausgeber.IsReadOnly = False
        Me.txtHerausgeber.IsShowActiveBackColor = False
        Me.txtHerausgeber.IsSorted = True
        Me.txtHerausgeber.Label = "Herausgeber"
        Me.txtHerausgeber.LabelWidth = 150
        Me.txtHerausgeber.Location = New System.Drawing.Point(9, 90)
        Me.txtHerausgeber.MaxLength = 32767
        Me.txtHerausgeber.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerausgeber.Name = "txtHerausgeber"
        Me.txtHerausgeber.OLEDBConnection = Nothing
        Me.txtHerausgeber.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHerausgeber.SelectOnFocus = True
        Me.txtHerausgeber.SelectSQL = ""
        Me.txtHerausgeber.Size = New System.Drawing.Size(547, 21)
        Me.txtHerausgeber.TabIndex = 4
        Me.txtHerausgeber.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerausgeber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHerausgeber.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtHerausgeber.TextColor = System.Drawing.Color.Black
        Me.txtHerausgeber.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerausgeber.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHerausgeber.Value = ""
        Me.txtHerausgeber.ValueMember = ""
        '
        'txtISBN
        '
        Me.txtISBN.AllowedChars = ""
        Me.txtISBN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtISBN.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtISBN.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtISBN.BackGroundColor = System.Drawing.Color.Empty
        Me.txtISBN.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtISBN.ButtonTabStop = False
        Me.txtISBN.ButtonToolTip = ""
        Me.txtISBN.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtISBN.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtISBN.ContextMenuInt = Nothing
        Me.txtISBN.DisplayMember = ""
        Me.txtISBN.DisplayText = ""
        Me.txtISBN.EingabeToolTip = ""
        Me.txtISBN.Einheit = "Label1"
        Me.txtISBN.EinheitWidth = 30
        Me.txtISBN.ForeColor = System.Drawing.Color.Coral
        Me.txtISBN.IsButtonEnabled = True
        Me.txtISBN.IsButtonVisible = False
        Me.txtISBN.IsCheckForDistinctValues = True
        Me.txtISBN.IsCheckForListItems = False
        Me.txtISBN.IsDisableEvents = False
        Me.txtISBN.IsEinheitVisible = False
        Me.txtISBN.IsLabelBold = False
        Me.txtISBN.IsLabelVisible = True
        Me.txtISBN.IsMultiLine = False
        Me.txtISBN.IsReadOnly = False
        Me.txtISBN.IsShowActiveBackColor = False
        Me.txtISBN.IsSorted = True
        Me.txtISBN.Label = "ISBN-Nummer"
        Me.txtISBN.LabelWidth = 150
        Me.txtISBN.Location = New System.Drawing.Point(9, 117)
        Me.txtISBN.MaxLength = 32767
        Me.txtISBN.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtISBN.Name = "txtISBN"
        Me.txtISBN.OLEDBConnection = Nothing
        Me.txtISBN.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtISBN.SelectOnFocus = True
        Me.txtISBN.SelectSQL = ""
        Me.txtISBN.Size = New System.Drawing.Size(547, 21)
        Me.txtISBN.TabIndex = 5
        Me.txtISBN.TextActiveBackColor = System.Drawing.Color.White
        Me.txtISBN.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtISBN.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtISBN.TextColor = System.Drawing.Color.Black
        Me.txtISBN.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtISBN.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtISBN.Value = ""
        Me.txtISBN.ValueMember = ""
        '
        'txtErscheinungsjahr
        '
        Me.txtErscheinungsjahr.AllowedChars = "0123456789"
        Me.txtErscheinungsjahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErscheinungsjahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtErscheinungsjahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtErscheinungsjahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtErscheinungsjahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtErscheinungsjahr.ButtonTabStop = False
        Me.txtErscheinungsjahr.ButtonToolTip = ""
        Me.txtErscheinungsjahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtErscheinungsjahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtErscheinungsjahr.ContextMenuInt = Nothing
        Me.txtErscheinungsjahr.DisplayMember = ""
        Me.txtErscheinungsjahr.DisplayText = ""
        Me.txtErscheinungsjahr.EingabeToolTip = ""
        Me.txtErscheinungsjahr.Einheit = "Label1"
        Me.txtErscheinungsjahr.EinheitWidth = 30
        Me.txtErscheinungsjahr.ForeColor = System.Drawing.Color.Coral
        Me.txtErscheinungsjahr.IsButtonEnabled = True
        Me.txtErscheinungsjahr.IsButtonVisible = False
        Me.txtErscheinungsjahr.IsCheckForDistinctValues = True
        Me.txtErscheinungsjahr.IsCheckForListItems = False
        Me.txtErscheinungsjahr.IsDisableEvents = False
        Me.txtErscheinungsjahr.IsEinheitVisible = False
        Me.txtErscheinungsjahr.IsLabelBold = False
        Me.txtErscheinungsjahr.IsLabelVisible = True
        Me.txtErscheinungsjahr.IsMultiLine = False
        Me.txtErscheinungsjahr.IsReadOnly = False
        Me.txtErscheinungsjahr.IsShowActiveBackColor = False
        Me.txtErscheinungsjahr.IsSorted = True
        Me.txtErscheinungsjahr.Label = "Erscheinungsjahr"
        Me.txtErscheinungsjahr.LabelWidth = 150
        Me.txtErscheinungsjahr.Location = New System.Drawing.Point(9, 144)
        Me.txtErscheinungsjahr.MaxLength = 32767
        Me.txtErscheinungsjahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErscheinungsjahr.Name = "txtErscheinungsjahr"
        Me.txtErscheinungsjahr.OLEDBConnection = Nothing
        Me.txtErscheinungsjahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtErscheinungsjahr.SelectOnFocus = True
        Me.txtErscheinungsjahr.SelectSQL = ""
        Me.txtErscheinungsjahr.Size = New System.Drawing.Size(547, 21)
        Me.txtErscheinungsjahr.TabIndex = 6
        Me.txtErscheinungsjahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErscheinungsjahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtErscheinungsjahr.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtErscheinungsjahr.TextColor = System.Drawing.Color.Black
        Me.txtErscheinungsjahr.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtErscheinungsjahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtErscheinungsjahr.Value = ""
        Me.txtErscheinungsjahr.ValueMember = ""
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
        Me.txtAutor.ButtonTabStop = False
        Me.txtAutor.ButtonToolTip = ""
        Me.txtAutor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAutor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtAutor.ContextMenuInt = Nothing
        Me.txtAutor.DisplayMember = ""
        Me.txtAutor.DisplayText = ""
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
        Me.txtAutor.IsReadOnly = False
        Me.txtAutor.IsShowActiveBackColor = False
        Me.txtAutor.IsSorted = True
        Me.txtAutor.Label = "Autor"
        Me.txtAutor.LabelWidth = 150
        Me.txtAutor.Location = New System.Drawing.Point(9, 171)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.OLEDBConnection = Nothing
        Me.txtAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.SelectSQL = ""
        Me.txtAutor.Size = New System.Drawing.Size(547, 21)
        Me.txtAutor.TabIndex = 7
        Me.txtAutor.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAutor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAutor.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAutor.TextColor = System.Drawing.Color.Black
        Me.txtAutor.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAutor.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAutor.Value = ""
        Me.txtAutor.ValueMember = ""
        '
        'txtMethodik
        '
        Me.txtMethodik.AllowedChars = ""
        Me.txtMethodik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMethodik.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMethodik.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMethodik.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMethodik.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMethodik.ButtonTabStop = False
        Me.txtMethodik.ButtonToolTip = ""
        Me.txtMethodik.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMethodik.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtMethodik.ContextMenuInt = Nothing
        Me.txtMethodik.DisplayMember = ""
        Me.txtMethodik.DisplayText = ""
        Me.txtMethodik.EingabeToolTip = ""
        Me.txtMethodik.Einheit = "Label1"
        Me.txtMethodik.EinheitWidth = 30
        Me.txtMethodik.ForeColor = System.Drawing.Color.Coral
        Me.txtMethodik.IsButtonEnabled = True
        Me.txtMethodik.IsButtonVisible = False
        Me.txtMethodik.IsCheckForDistinctValues = True
        Me.txtMethodik.IsCheckForListItems = False
        Me.txtMethodik.IsDisableEvents = False
        Me.txtMethodik.IsEinheitVisible = False
        Me.txtMethodik.IsLabelBold = False
        Me.txtMethodik.IsLabelVisible = True
        Me.txtMethodik.IsMultiLine = False
        Me.txtMethodik.IsReadOnly = False
        Me.txtMethodik.IsShowActiveBackColor = False
        Me.txtMethodik.IsSorted = True
        Me.txtMethodik.Label = "Methodik"
        Me.txtMethodik.LabelWidth = 150
        Me.txtMethodik.Location = New System.Drawing.Point(9, 198)
        Me.txtMethodik.MaxLength = 32767
        Me.txtMethodik.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMethodik.Name = "txtMethodik"
        Me.txtMethodik.OLEDBConnection = Nothing
        Me.txtMethodik.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMethodik.SelectOnFocus = True
        Me.txtMethodik.SelectSQL = ""
        Me.txtMethodik.Size = New System.Drawing.Size(547, 21)
        Me.txtMethodik.TabIndex = 8
        Me.txtMethodik.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMethodik.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMethodik.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMethodik.TextColor = System.Drawing.Color.Black
        Me.txtMethodik.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMethodik.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMethodik.Value = ""
        Me.txtMethodik.ValueMember = ""
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 375)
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
        Me.FormFooter.Size = New System.Drawing.Size(565, 38)
        Me.FormFooter.TabIndex = 10
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtSynchronisation)
        Me.KryptonPanel1.Controls.Add(Me.txtGUIDAtlas)
        Me.KryptonPanel1.Controls.Add(Me.txtAtlas)
        Me.KryptonPanel1.Controls.Add(Me.chkIsVisible)
        Me.KryptonPanel1.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanel1.Controls.Add(Me.txtZeitraum)
        Me.KryptonPanel1.Controls.Add(Me.txtHerausgeber)
        Me.KryptonPanel1.Controls.Add(Me.txtISBN)
        Me.KryptonPanel1.Controls.Add(Me.txtErscheinungsjahr)
        Me.KryptonPanel1.Controls.Add(Me.FormFooter)
        Me.KryptonPanel1.Controls.Add(Me.txtAutor)
        Me.KryptonPanel1.Controls.Add(Me.txtMethodik)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(565, 413)
        Me.KryptonPanel1.TabIndex = 12
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSynchronisation.ButtonTabStop = False
        Me.txtSynchronisation.ButtonToolTip = ""
        Me.txtSynchronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSynchronisation.DataTable = Nothing
        Me.txtSynchronisation.DisplayMember = ""
        Me.txtSynchronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSynchronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.IsButtonEnabled = True
        Me.txtSynchronisation.IsLabelBold = False
        Me.txtSynchronisation.IsLabelVisible = True
        Me.txtSynchronisation.IsReadOnly = False
        Me.txtSynchronisation.IsResetTextOnValidate = True
        Me.txtSynchronisation.IsShowActiveBackColor = False
        Me.txtSynchronisation.IsShowAllIfOnlyOneLeft = False
        Me.txtSynchronisation.IsShowListToolTips = True
        Me.txtSynchronisation.Label = "Synchronisation"
        Me.txtSynchronisation.LabelWidth = 150
        Me.txtSynchronisation.ListTimerInterval = 400
        Me.txtSynchronisation.ListToolTipsDelay = 1000
        Me.txtSynchronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSynchronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSynchronisation.Location = New System.Drawing.Point(9, 348)
        Me.txtSynchronisation.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSynchronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.IsOpenPopupIfNone = True
        Me.txtSynchronisation.OwnerForm = Nothing
        Me.txtSynchronisation.PopupMinimumWidth = 300
        Me.txtSynchronisation.SearchInText = True
        Me.txtSynchronisation.SearchOnlyDisplayMember = False
        Me.txtSynchronisation.SelectOnFocus = True
        Me.txtSynchronisation.Size = New System.Drawing.Size(546, 21)
        Me.txtSynchronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSynchronisation.SortedColumn = ""
        Me.txtSynchronisation.TabIndex = 10
        Me.txtSynchronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.Ticks = 0
        Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSynchronisation.Value = ""
        Me.txtSynchronisation.VisibleColumns = CType(resources.GetObject("txtSynchronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdOffiziell})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(565, 31)
        Me.Header.TabIndex = 16
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Atlas bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'cmdOffiziell
        '
        Me.cmdOffiziell.Image = Global.NORNERIO.MultiBaseCS.Forms.My.Resources.Resources.add
        Me.cmdOffiziell.UniqueName = "567CF70ACBF946DCEDB6A022CE5E22C7"
        '
        'frmEditAtlas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 444)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditAtlas"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkIsVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtAtlas As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGUIDAtlas As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtZeitraum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHerausgeber As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtISBN As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtErscheinungsjahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMethodik As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdOffiziell As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.FilterTextBox
End Class
