<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetWMSService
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtBasisURL = New NORNERIO.Standard.Controls.Eingabe()
        Me.PanelInput = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cboSRS = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOpacity = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboLayerGroup = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtScaleHintMin = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtScaleHintMax = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSort = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboStyle = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboLayerType = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboTransparent = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_Bundesland()
        Me.cboLayer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCopyright = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.PanelInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Dienst testen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 424)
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
        Me.FormFooter.Size = New System.Drawing.Size(529, 38)
        Me.FormFooter.TabIndex = 0
        '
        'txtBasisURL
        '
        Me.txtBasisURL.AllowedChars = ""
        Me.txtBasisURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBasisURL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBasisURL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBasisURL.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBasisURL.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBasisURL.ButtonImageUser = Nothing
        Me.txtBasisURL.ButtonTabStop = False
        Me.txtBasisURL.ButtonToolTip = "Layer abfragen..."
        Me.txtBasisURL.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBasisURL.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBasisURL.ContextMenuInt = Nothing
        Me.txtBasisURL.DisplayMember = ""
        Me.txtBasisURL.DisplayText = ""
        Me.txtBasisURL.DropDownWidth = 80
        Me.txtBasisURL.EingabeToolTip = ""
        Me.txtBasisURL.Einheit = "Label1"
        Me.txtBasisURL.EinheitWidth = 30
        Me.txtBasisURL.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBasisURL.FileDialog_FilterIndex = 1
        Me.txtBasisURL.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBasisURL.FileDialog_ShowNewFolderButton = True
        Me.txtBasisURL.ForeColor = System.Drawing.Color.Coral
        Me.txtBasisURL.IsButtonEnabled = True
        Me.txtBasisURL.IsButtonVisible = True
        Me.txtBasisURL.IsCheckForDistinctValues = True
        Me.txtBasisURL.IsCheckForListItems = False
        Me.txtBasisURL.IsDisableEvents = False
        Me.txtBasisURL.IsEinheitVisible = False
        Me.txtBasisURL.IsLabelBold = False
        Me.txtBasisURL.IsLabelVisible = True
        Me.txtBasisURL.IsMultiLine = False
        Me.txtBasisURL.IsReadOnly = False
        Me.txtBasisURL.IsShowActiveBackColor = False
        Me.txtBasisURL.IsShowReadOnlyBackColor = True
        Me.txtBasisURL.IsSorted = True
        Me.txtBasisURL.IsUseAdjustWidthComboBox = True
        Me.txtBasisURL.Label = "Basis-URL"
        Me.txtBasisURL.LabelWidth = 120
        Me.txtBasisURL.Location = New System.Drawing.Point(7, 6)
        Me.txtBasisURL.MaxLength = 0
        Me.txtBasisURL.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBasisURL.Name = "txtBasisURL"
        Me.txtBasisURL.OLEDBConnection = Nothing
        Me.txtBasisURL.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBasisURL.SelectOnFocus = True
        Me.txtBasisURL.SelectSQL = ""
        Me.txtBasisURL.Size = New System.Drawing.Size(510, 21)
        Me.txtBasisURL.TabIndex = 0
        Me.txtBasisURL.TagExt = Nothing
        Me.txtBasisURL.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBasisURL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBasisURL.TextBackColor = System.Drawing.Color.White
        Me.txtBasisURL.TextBorderColor = Nothing
        Me.txtBasisURL.TextColor = System.Drawing.Color.Black
        Me.txtBasisURL.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBasisURL.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBasisURL.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBasisURL.Value = ""
        Me.txtBasisURL.ValueMember = ""
        '
        'PanelInput
        '
        Me.PanelInput.Controls.Add(Me.cboSRS)
        Me.PanelInput.Controls.Add(Me.txtOpacity)
        Me.PanelInput.Controls.Add(Me.cboLayerGroup)
        Me.PanelInput.Controls.Add(Me.txtScaleHintMin)
        Me.PanelInput.Controls.Add(Me.txtScaleHintMax)
        Me.PanelInput.Controls.Add(Me.txtSort)
        Me.PanelInput.Controls.Add(Me.cboStyle)
        Me.PanelInput.Controls.Add(Me.cboLayerType)
        Me.PanelInput.Controls.Add(Me.cboTransparent)
        Me.PanelInput.Controls.Add(Me.txtBezeichnung)
        Me.PanelInput.Controls.Add(Me.cboBundesland)
        Me.PanelInput.Controls.Add(Me.cboLayer)
        Me.PanelInput.Controls.Add(Me.txtCopyright)
        Me.PanelInput.Controls.Add(Me.txtBasisURL)
        Me.PanelInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInput.Location = New System.Drawing.Point(0, 31)
        Me.PanelInput.Name = "PanelInput"
        Me.PanelInput.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelInput.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelInput.Size = New System.Drawing.Size(529, 393)
        Me.PanelInput.TabIndex = 6
        '
        'cboSRS
        '
        Me.cboSRS.AllowedChars = ""
        Me.cboSRS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSRS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSRS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSRS.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSRS.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboSRS.ButtonImageUser = Nothing
        Me.cboSRS.ButtonTabStop = False
        Me.cboSRS.ButtonToolTip = ""
        Me.cboSRS.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSRS.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboSRS.ContextMenuInt = Nothing
        Me.cboSRS.DisplayMember = ""
        Me.cboSRS.DisplayText = ""
        Me.cboSRS.DropDownWidth = 80
        Me.cboSRS.EingabeToolTip = ""
        Me.cboSRS.Einheit = "Label1"
        Me.cboSRS.EinheitWidth = 30
        Me.cboSRS.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboSRS.FileDialog_FilterIndex = 1
        Me.cboSRS.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboSRS.FileDialog_ShowNewFolderButton = True
        Me.cboSRS.ForeColor = System.Drawing.Color.Coral
        Me.cboSRS.IsButtonEnabled = True
        Me.cboSRS.IsButtonVisible = False
        Me.cboSRS.IsCheckForDistinctValues = True
        Me.cboSRS.IsCheckForListItems = False
        Me.cboSRS.IsDisableEvents = False
        Me.cboSRS.IsEinheitVisible = False
        Me.cboSRS.IsLabelBold = False
        Me.cboSRS.IsLabelVisible = True
        Me.cboSRS.IsMultiLine = False
        Me.cboSRS.IsReadOnly = False
        Me.cboSRS.IsShowActiveBackColor = False
        Me.cboSRS.IsShowReadOnlyBackColor = True
        Me.cboSRS.IsSorted = True
        Me.cboSRS.IsUseAdjustWidthComboBox = True
        Me.cboSRS.Label = "Referenzsystem"
        Me.cboSRS.LabelWidth = 120
        Me.cboSRS.Location = New System.Drawing.Point(7, 87)
        Me.cboSRS.MaxLength = 0
        Me.cboSRS.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSRS.Name = "cboSRS"
        Me.cboSRS.OLEDBConnection = Nothing
        Me.cboSRS.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSRS.SelectOnFocus = True
        Me.cboSRS.SelectSQL = ""
        Me.cboSRS.Size = New System.Drawing.Size(510, 21)
        Me.cboSRS.TabIndex = 3
        Me.cboSRS.TagExt = Nothing
        Me.cboSRS.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSRS.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSRS.TextBackColor = System.Drawing.Color.White
        Me.cboSRS.TextBorderColor = Nothing
        Me.cboSRS.TextColor = System.Drawing.Color.Black
        Me.cboSRS.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboSRS.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboSRS.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboSRS.Value = ""
        Me.cboSRS.ValueMember = ""
        '
        'txtOpacity
        '
        Me.txtOpacity.AllowedChars = "0123456789"
        Me.txtOpacity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpacity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOpacity.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOpacity.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOpacity.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOpacity.ButtonImageUser = Nothing
        Me.txtOpacity.ButtonTabStop = False
        Me.txtOpacity.ButtonToolTip = "Layer abfragen..."
        Me.txtOpacity.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOpacity.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtOpacity.ContextMenuInt = Nothing
        Me.txtOpacity.DisplayMember = ""
        Me.txtOpacity.DisplayText = ""
        Me.txtOpacity.DropDownWidth = 80
        Me.txtOpacity.EingabeToolTip = ""
        Me.txtOpacity.Einheit = "Label1"
        Me.txtOpacity.EinheitWidth = 30
        Me.txtOpacity.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtOpacity.FileDialog_FilterIndex = 1
        Me.txtOpacity.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtOpacity.FileDialog_ShowNewFolderButton = True
        Me.txtOpacity.ForeColor = System.Drawing.Color.Coral
        Me.txtOpacity.IsButtonEnabled = True
        Me.txtOpacity.IsButtonVisible = False
        Me.txtOpacity.IsCheckForDistinctValues = True
        Me.txtOpacity.IsCheckForListItems = False
        Me.txtOpacity.IsDisableEvents = False
        Me.txtOpacity.IsEinheitVisible = False
        Me.txtOpacity.IsLabelBold = False
        Me.txtOpacity.IsLabelVisible = True
        Me.txtOpacity.IsMultiLine = False
        Me.txtOpacity.IsReadOnly = False
        Me.txtOpacity.IsShowActiveBackColor = False
        Me.txtOpacity.IsShowReadOnlyBackColor = True
        Me.txtOpacity.IsSorted = False
        Me.txtOpacity.IsUseAdjustWidthComboBox = True
        Me.txtOpacity.Label = "Füllintensität (%)"
        Me.txtOpacity.LabelWidth = 120
        Me.txtOpacity.Location = New System.Drawing.Point(7, 359)
        Me.txtOpacity.MaxLength = 3
        Me.txtOpacity.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOpacity.Name = "txtOpacity"
        Me.txtOpacity.OLEDBConnection = Nothing
        Me.txtOpacity.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOpacity.SelectOnFocus = True
        Me.txtOpacity.SelectSQL = ""
        Me.txtOpacity.Size = New System.Drawing.Size(510, 21)
        Me.txtOpacity.TabIndex = 13
        Me.txtOpacity.TagExt = Nothing
        Me.txtOpacity.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOpacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOpacity.TextBackColor = System.Drawing.Color.White
        Me.txtOpacity.TextBorderColor = Nothing
        Me.txtOpacity.TextColor = System.Drawing.Color.Black
        Me.txtOpacity.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOpacity.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOpacity.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOpacity.Value = ""
        Me.txtOpacity.ValueMember = ""
        '
        'cboLayerGroup
        '
        Me.cboLayerGroup.AllowedChars = ""
        Me.cboLayerGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLayerGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLayerGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLayerGroup.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLayerGroup.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboLayerGroup.ButtonImageUser = Nothing
        Me.cboLayerGroup.ButtonTabStop = False
        Me.cboLayerGroup.ButtonToolTip = ""
        Me.cboLayerGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLayerGroup.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboLayerGroup.ContextMenuInt = Nothing
        Me.cboLayerGroup.DisplayMember = ""
        Me.cboLayerGroup.DisplayText = ""
        Me.cboLayerGroup.DropDownWidth = 80
        Me.cboLayerGroup.EingabeToolTip = ""
        Me.cboLayerGroup.Einheit = "Label1"
        Me.cboLayerGroup.EinheitWidth = 30
        Me.cboLayerGroup.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboLayerGroup.FileDialog_FilterIndex = 1
        Me.cboLayerGroup.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboLayerGroup.FileDialog_ShowNewFolderButton = True
        Me.cboLayerGroup.ForeColor = System.Drawing.Color.Coral
        Me.cboLayerGroup.IsButtonEnabled = True
        Me.cboLayerGroup.IsButtonVisible = False
        Me.cboLayerGroup.IsCheckForDistinctValues = True
        Me.cboLayerGroup.IsCheckForListItems = False
        Me.cboLayerGroup.IsDisableEvents = False
        Me.cboLayerGroup.IsEinheitVisible = False
        Me.cboLayerGroup.IsLabelBold = False
        Me.cboLayerGroup.IsLabelVisible = True
        Me.cboLayerGroup.IsMultiLine = False
        Me.cboLayerGroup.IsReadOnly = False
        Me.cboLayerGroup.IsShowActiveBackColor = False
        Me.cboLayerGroup.IsShowReadOnlyBackColor = True
        Me.cboLayerGroup.IsSorted = True
        Me.cboLayerGroup.IsUseAdjustWidthComboBox = True
        Me.cboLayerGroup.Label = "Layer-Gruppe"
        Me.cboLayerGroup.LabelWidth = 120
        Me.cboLayerGroup.Location = New System.Drawing.Point(7, 141)
        Me.cboLayerGroup.MaxLength = 0
        Me.cboLayerGroup.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLayerGroup.Name = "cboLayerGroup"
        Me.cboLayerGroup.OLEDBConnection = Nothing
        Me.cboLayerGroup.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLayerGroup.SelectOnFocus = True
        Me.cboLayerGroup.SelectSQL = ""
        Me.cboLayerGroup.Size = New System.Drawing.Size(510, 21)
        Me.cboLayerGroup.TabIndex = 5
        Me.cboLayerGroup.TagExt = Nothing
        Me.cboLayerGroup.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLayerGroup.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLayerGroup.TextBackColor = System.Drawing.Color.White
        Me.cboLayerGroup.TextBorderColor = Nothing
        Me.cboLayerGroup.TextColor = System.Drawing.Color.Black
        Me.cboLayerGroup.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboLayerGroup.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboLayerGroup.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboLayerGroup.Value = ""
        Me.cboLayerGroup.ValueMember = ""
        '
        'txtScaleHintMin
        '
        Me.txtScaleHintMin.AllowedChars = "0123456789,."
        Me.txtScaleHintMin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScaleHintMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtScaleHintMin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtScaleHintMin.BackGroundColor = System.Drawing.Color.Empty
        Me.txtScaleHintMin.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtScaleHintMin.ButtonImageUser = Nothing
        Me.txtScaleHintMin.ButtonTabStop = False
        Me.txtScaleHintMin.ButtonToolTip = "Layer abfragen..."
        Me.txtScaleHintMin.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtScaleHintMin.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtScaleHintMin.ContextMenuInt = Nothing
        Me.txtScaleHintMin.DisplayMember = ""
        Me.txtScaleHintMin.DisplayText = ""
        Me.txtScaleHintMin.DropDownWidth = 80
        Me.txtScaleHintMin.EingabeToolTip = ""
        Me.txtScaleHintMin.Einheit = "Label1"
        Me.txtScaleHintMin.EinheitWidth = 30
        Me.txtScaleHintMin.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtScaleHintMin.FileDialog_FilterIndex = 1
        Me.txtScaleHintMin.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtScaleHintMin.FileDialog_ShowNewFolderButton = True
        Me.txtScaleHintMin.ForeColor = System.Drawing.Color.Coral
        Me.txtScaleHintMin.IsButtonEnabled = True
        Me.txtScaleHintMin.IsButtonVisible = False
        Me.txtScaleHintMin.IsCheckForDistinctValues = True
        Me.txtScaleHintMin.IsCheckForListItems = False
        Me.txtScaleHintMin.IsDisableEvents = False
        Me.txtScaleHintMin.IsEinheitVisible = False
        Me.txtScaleHintMin.IsLabelBold = False
        Me.txtScaleHintMin.IsLabelVisible = True
        Me.txtScaleHintMin.IsMultiLine = False
        Me.txtScaleHintMin.IsReadOnly = False
        Me.txtScaleHintMin.IsShowActiveBackColor = False
        Me.txtScaleHintMin.IsShowReadOnlyBackColor = True
        Me.txtScaleHintMin.IsSorted = False
        Me.txtScaleHintMin.IsUseAdjustWidthComboBox = True
        Me.txtScaleHintMin.Label = "Scale-Hint (Min)"
        Me.txtScaleHintMin.LabelWidth = 120
        Me.txtScaleHintMin.Location = New System.Drawing.Point(7, 332)
        Me.txtScaleHintMin.MaxLength = 6
        Me.txtScaleHintMin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtScaleHintMin.Name = "txtScaleHintMin"
        Me.txtScaleHintMin.OLEDBConnection = Nothing
        Me.txtScaleHintMin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtScaleHintMin.SelectOnFocus = True
        Me.txtScaleHintMin.SelectSQL = ""
        Me.txtScaleHintMin.Size = New System.Drawing.Size(510, 21)
        Me.txtScaleHintMin.TabIndex = 12
        Me.txtScaleHintMin.TagExt = Nothing
        Me.txtScaleHintMin.TextActiveBackColor = System.Drawing.Color.White
        Me.txtScaleHintMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtScaleHintMin.TextBackColor = System.Drawing.Color.White
        Me.txtScaleHintMin.TextBorderColor = Nothing
        Me.txtScaleHintMin.TextColor = System.Drawing.Color.Black
        Me.txtScaleHintMin.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtScaleHintMin.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtScaleHintMin.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtScaleHintMin.Value = ""
        Me.txtScaleHintMin.ValueMember = ""
        '
        'txtScaleHintMax
        '
        Me.txtScaleHintMax.AllowedChars = "0123456789,."
        Me.txtScaleHintMax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScaleHintMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtScaleHintMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtScaleHintMax.BackGroundColor = System.Drawing.Color.Empty
        Me.txtScaleHintMax.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtScaleHintMax.ButtonImageUser = Nothing
        Me.txtScaleHintMax.ButtonTabStop = False
        Me.txtScaleHintMax.ButtonToolTip = "Layer abfragen..."
        Me.txtScaleHintMax.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtScaleHintMax.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtScaleHintMax.ContextMenuInt = Nothing
        Me.txtScaleHintMax.DisplayMember = ""
        Me.txtScaleHintMax.DisplayText = ""
        Me.txtScaleHintMax.DropDownWidth = 80
        Me.txtScaleHintMax.EingabeToolTip = ""
        Me.txtScaleHintMax.Einheit = "Label1"
        Me.txtScaleHintMax.EinheitWidth = 30
        Me.txtScaleHintMax.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtScaleHintMax.FileDialog_FilterIndex = 1
        Me.txtScaleHintMax.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtScaleHintMax.FileDialog_ShowNewFolderButton = True
        Me.txtScaleHintMax.ForeColor = System.Drawing.Color.Coral
        Me.txtScaleHintMax.IsButtonEnabled = True
        Me.txtScaleHintMax.IsButtonVisible = False
        Me.txtScaleHintMax.IsCheckForDistinctValues = True
        Me.txtScaleHintMax.IsCheckForListItems = False
        Me.txtScaleHintMax.IsDisableEvents = False
        Me.txtScaleHintMax.IsEinheitVisible = False
        Me.txtScaleHintMax.IsLabelBold = False
        Me.txtScaleHintMax.IsLabelVisible = True
        Me.txtScaleHintMax.IsMultiLine = False
        Me.txtScaleHintMax.IsReadOnly = False
        Me.txtScaleHintMax.IsShowActiveBackColor = False
        Me.txtScaleHintMax.IsShowReadOnlyBackColor = True
        Me.txtScaleHintMax.IsSorted = False
        Me.txtScaleHintMax.IsUseAdjustWidthComboBox = True
        Me.txtScaleHintMax.Label = "Scale-Hint (Max)"
        Me.txtScaleHintMax.LabelWidth = 120
        Me.txtScaleHintMax.Location = New System.Drawing.Point(7, 305)
        Me.txtScaleHintMax.MaxLength = 6
        Me.txtScaleHintMax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtScaleHintMax.Name = "txtScaleHintMax"
        Me.txtScaleHintMax.OLEDBConnection = Nothing
        Me.txtScaleHintMax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtScaleHintMax.SelectOnFocus = True
        Me.txtScaleHintMax.SelectSQL = ""
        Me.txtScaleHintMax.Size = New System.Drawing.Size(510, 21)
        Me.txtScaleHintMax.TabIndex = 11
        Me.txtScaleHintMax.TagExt = Nothing
        Me.txtScaleHintMax.TextActiveBackColor = System.Drawing.Color.White
        Me.txtScaleHintMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtScaleHintMax.TextBackColor = System.Drawing.Color.White
        Me.txtScaleHintMax.TextBorderColor = Nothing
        Me.txtScaleHintMax.TextColor = System.Drawing.Color.Black
        Me.txtScaleHintMax.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtScaleHintMax.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtScaleHintMax.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtScaleHintMax.Value = ""
        Me.txtScaleHintMax.ValueMember = ""
        '
        'txtSort
        '
        Me.txtSort.AllowedChars = "0123456789"
        Me.txtSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSort.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSort.ButtonImageUser = Nothing
        Me.txtSort.ButtonTabStop = False
        Me.txtSort.ButtonToolTip = "Layer abfragen..."
        Me.txtSort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSort.ContextMenuInt = Nothing
        Me.txtSort.DisplayMember = ""
        Me.txtSort.DisplayText = ""
        Me.txtSort.DropDownWidth = 80
        Me.txtSort.EingabeToolTip = ""
        Me.txtSort.Einheit = "Label1"
        Me.txtSort.EinheitWidth = 30
        Me.txtSort.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtSort.FileDialog_FilterIndex = 1
        Me.txtSort.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtSort.FileDialog_ShowNewFolderButton = True
        Me.txtSort.ForeColor = System.Drawing.Color.Coral
        Me.txtSort.IsButtonEnabled = True
        Me.txtSort.IsButtonVisible = False
        Me.txtSort.IsCheckForDistinctValues = True
        Me.txtSort.IsCheckForListItems = False
        Me.txtSort.IsDisableEvents = False
        Me.txtSort.IsEinheitVisible = False
        Me.txtSort.IsLabelBold = False
        Me.txtSort.IsLabelVisible = True
        Me.txtSort.IsMultiLine = False
        Me.txtSort.IsReadOnly = False
        Me.txtSort.IsShowActiveBackColor = False
        Me.txtSort.IsShowReadOnlyBackColor = True
        Me.txtSort.IsSorted = False
        Me.txtSort.IsUseAdjustWidthComboBox = True
        Me.txtSort.Label = "Sortierung"
        Me.txtSort.LabelWidth = 120
        Me.txtSort.Location = New System.Drawing.Point(7, 278)
        Me.txtSort.MaxLength = 4
        Me.txtSort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSort.Name = "txtSort"
        Me.txtSort.OLEDBConnection = Nothing
        Me.txtSort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSort.SelectOnFocus = True
        Me.txtSort.SelectSQL = ""
        Me.txtSort.Size = New System.Drawing.Size(510, 21)
        Me.txtSort.TabIndex = 10
        Me.txtSort.TagExt = Nothing
        Me.txtSort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSort.TextBackColor = System.Drawing.Color.White
        Me.txtSort.TextBorderColor = Nothing
        Me.txtSort.TextColor = System.Drawing.Color.Black
        Me.txtSort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSort.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSort.Value = ""
        Me.txtSort.ValueMember = ""
        '
        'cboStyle
        '
        Me.cboStyle.AllowedChars = ""
        Me.cboStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStyle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStyle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboStyle.BackGroundColor = System.Drawing.Color.Empty
        Me.cboStyle.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboStyle.ButtonImageUser = Nothing
        Me.cboStyle.ButtonTabStop = False
        Me.cboStyle.ButtonToolTip = ""
        Me.cboStyle.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboStyle.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboStyle.ContextMenuInt = Nothing
        Me.cboStyle.DisplayMember = ""
        Me.cboStyle.DisplayText = ""
        Me.cboStyle.DropDownWidth = 80
        Me.cboStyle.EingabeToolTip = ""
        Me.cboStyle.Einheit = "Label1"
        Me.cboStyle.EinheitWidth = 30
        Me.cboStyle.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboStyle.FileDialog_FilterIndex = 1
        Me.cboStyle.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboStyle.FileDialog_ShowNewFolderButton = True
        Me.cboStyle.ForeColor = System.Drawing.Color.Coral
        Me.cboStyle.IsButtonEnabled = True
        Me.cboStyle.IsButtonVisible = False
        Me.cboStyle.IsCheckForDistinctValues = True
        Me.cboStyle.IsCheckForListItems = False
        Me.cboStyle.IsDisableEvents = False
        Me.cboStyle.IsEinheitVisible = False
        Me.cboStyle.IsLabelBold = False
        Me.cboStyle.IsLabelVisible = True
        Me.cboStyle.IsMultiLine = False
        Me.cboStyle.IsReadOnly = False
        Me.cboStyle.IsShowActiveBackColor = False
        Me.cboStyle.IsShowReadOnlyBackColor = True
        Me.cboStyle.IsSorted = True
        Me.cboStyle.IsUseAdjustWidthComboBox = True
        Me.cboStyle.Label = "Style"
        Me.cboStyle.LabelWidth = 120
        Me.cboStyle.Location = New System.Drawing.Point(7, 195)
        Me.cboStyle.MaxLength = 0
        Me.cboStyle.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.OLEDBConnection = Nothing
        Me.cboStyle.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboStyle.SelectOnFocus = True
        Me.cboStyle.SelectSQL = ""
        Me.cboStyle.Size = New System.Drawing.Size(510, 21)
        Me.cboStyle.TabIndex = 7
        Me.cboStyle.TagExt = Nothing
        Me.cboStyle.TextActiveBackColor = System.Drawing.Color.White
        Me.cboStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboStyle.TextBackColor = System.Drawing.Color.White
        Me.cboStyle.TextBorderColor = Nothing
        Me.cboStyle.TextColor = System.Drawing.Color.Black
        Me.cboStyle.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboStyle.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboStyle.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboStyle.Value = ""
        Me.cboStyle.ValueMember = ""
        '
        'cboLayerType
        '
        Me.cboLayerType.AllowedChars = ""
        Me.cboLayerType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLayerType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLayerType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLayerType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLayerType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboLayerType.ButtonImageUser = Nothing
        Me.cboLayerType.ButtonTabStop = False
        Me.cboLayerType.ButtonToolTip = ""
        Me.cboLayerType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLayerType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboLayerType.ContextMenuInt = Nothing
        Me.cboLayerType.DisplayMember = ""
        Me.cboLayerType.DisplayText = ""
        Me.cboLayerType.DropDownWidth = 80
        Me.cboLayerType.EingabeToolTip = ""
        Me.cboLayerType.Einheit = "Label1"
        Me.cboLayerType.EinheitWidth = 30
        Me.cboLayerType.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboLayerType.FileDialog_FilterIndex = 1
        Me.cboLayerType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboLayerType.FileDialog_ShowNewFolderButton = True
        Me.cboLayerType.ForeColor = System.Drawing.Color.Coral
        Me.cboLayerType.IsButtonEnabled = True
        Me.cboLayerType.IsButtonVisible = False
        Me.cboLayerType.IsCheckForDistinctValues = True
        Me.cboLayerType.IsCheckForListItems = False
        Me.cboLayerType.IsDisableEvents = False
        Me.cboLayerType.IsEinheitVisible = False
        Me.cboLayerType.IsLabelBold = False
        Me.cboLayerType.IsLabelVisible = True
        Me.cboLayerType.IsMultiLine = False
        Me.cboLayerType.IsReadOnly = False
        Me.cboLayerType.IsShowActiveBackColor = False
        Me.cboLayerType.IsShowReadOnlyBackColor = True
        Me.cboLayerType.IsSorted = True
        Me.cboLayerType.IsUseAdjustWidthComboBox = True
        Me.cboLayerType.Label = "Layer-Typ"
        Me.cboLayerType.LabelWidth = 120
        Me.cboLayerType.Location = New System.Drawing.Point(7, 114)
        Me.cboLayerType.MaxLength = 0
        Me.cboLayerType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLayerType.Name = "cboLayerType"
        Me.cboLayerType.OLEDBConnection = Nothing
        Me.cboLayerType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLayerType.SelectOnFocus = True
        Me.cboLayerType.SelectSQL = ""
        Me.cboLayerType.Size = New System.Drawing.Size(510, 21)
        Me.cboLayerType.TabIndex = 4
        Me.cboLayerType.TagExt = Nothing
        Me.cboLayerType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLayerType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLayerType.TextBackColor = System.Drawing.Color.White
        Me.cboLayerType.TextBorderColor = Nothing
        Me.cboLayerType.TextColor = System.Drawing.Color.Black
        Me.cboLayerType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboLayerType.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboLayerType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboLayerType.Value = ""
        Me.cboLayerType.ValueMember = ""
        '
        'cboTransparent
        '
        Me.cboTransparent.AllowedChars = ""
        Me.cboTransparent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTransparent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTransparent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboTransparent.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTransparent.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboTransparent.ButtonImageUser = Nothing
        Me.cboTransparent.ButtonTabStop = False
        Me.cboTransparent.ButtonToolTip = ""
        Me.cboTransparent.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTransparent.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboTransparent.ContextMenuInt = Nothing
        Me.cboTransparent.DisplayMember = ""
        Me.cboTransparent.DisplayText = ""
        Me.cboTransparent.DropDownWidth = 80
        Me.cboTransparent.EingabeToolTip = ""
        Me.cboTransparent.Einheit = "Label1"
        Me.cboTransparent.EinheitWidth = 30
        Me.cboTransparent.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboTransparent.FileDialog_FilterIndex = 1
        Me.cboTransparent.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboTransparent.FileDialog_ShowNewFolderButton = True
        Me.cboTransparent.ForeColor = System.Drawing.Color.Coral
        Me.cboTransparent.IsButtonEnabled = True
        Me.cboTransparent.IsButtonVisible = False
        Me.cboTransparent.IsCheckForDistinctValues = True
        Me.cboTransparent.IsCheckForListItems = False
        Me.cboTransparent.IsDisableEvents = False
        Me.cboTransparent.IsEinheitVisible = False
        Me.cboTransparent.IsLabelBold = False
        Me.cboTransparent.IsLabelVisible = True
        Me.cboTransparent.IsMultiLine = False
        Me.cboTransparent.IsReadOnly = False
        Me.cboTransparent.IsShowActiveBackColor = False
        Me.cboTransparent.IsShowReadOnlyBackColor = True
        Me.cboTransparent.IsSorted = True
        Me.cboTransparent.IsUseAdjustWidthComboBox = True
        Me.cboTransparent.Label = "Transparent"
        Me.cboTransparent.LabelWidth = 120
        Me.cboTransparent.Location = New System.Drawing.Point(7, 168)
        Me.cboTransparent.MaxLength = 0
        Me.cboTransparent.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTransparent.Name = "cboTransparent"
        Me.cboTransparent.OLEDBConnection = Nothing
        Me.cboTransparent.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTransparent.SelectOnFocus = True
        Me.cboTransparent.SelectSQL = ""
        Me.cboTransparent.Size = New System.Drawing.Size(510, 21)
        Me.cboTransparent.TabIndex = 6
        Me.cboTransparent.TagExt = Nothing
        Me.cboTransparent.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTransparent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTransparent.TextBackColor = System.Drawing.Color.White
        Me.cboTransparent.TextBorderColor = Nothing
        Me.cboTransparent.TextColor = System.Drawing.Color.Black
        Me.cboTransparent.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboTransparent.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboTransparent.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboTransparent.Value = ""
        Me.cboTransparent.ValueMember = ""
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.AllowedChars = ""
        Me.txtBezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBezeichnung.ButtonImageUser = Nothing
        Me.txtBezeichnung.ButtonTabStop = False
        Me.txtBezeichnung.ButtonToolTip = "Layer abfragen..."
        Me.txtBezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBezeichnung.ContextMenuInt = Nothing
        Me.txtBezeichnung.DisplayMember = ""
        Me.txtBezeichnung.DisplayText = ""
        Me.txtBezeichnung.DropDownWidth = 80
        Me.txtBezeichnung.EingabeToolTip = ""
        Me.txtBezeichnung.Einheit = "Label1"
        Me.txtBezeichnung.EinheitWidth = 30
        Me.txtBezeichnung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBezeichnung.FileDialog_FilterIndex = 1
        Me.txtBezeichnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBezeichnung.FileDialog_ShowNewFolderButton = True
        Me.txtBezeichnung.ForeColor = System.Drawing.Color.Coral
        Me.txtBezeichnung.IsButtonEnabled = True
        Me.txtBezeichnung.IsButtonVisible = False
        Me.txtBezeichnung.IsCheckForDistinctValues = True
        Me.txtBezeichnung.IsCheckForListItems = False
        Me.txtBezeichnung.IsDisableEvents = False
        Me.txtBezeichnung.IsEinheitVisible = False
        Me.txtBezeichnung.IsLabelBold = False
        Me.txtBezeichnung.IsLabelVisible = True
        Me.txtBezeichnung.IsMultiLine = False
        Me.txtBezeichnung.IsReadOnly = False
        Me.txtBezeichnung.IsShowActiveBackColor = False
        Me.txtBezeichnung.IsShowReadOnlyBackColor = True
        Me.txtBezeichnung.IsSorted = False
        Me.txtBezeichnung.IsUseAdjustWidthComboBox = True
        Me.txtBezeichnung.Label = "Bezeichnung"
        Me.txtBezeichnung.LabelWidth = 120
        Me.txtBezeichnung.Location = New System.Drawing.Point(7, 60)
        Me.txtBezeichnung.MaxLength = 16
        Me.txtBezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.OLEDBConnection = Nothing
        Me.txtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBezeichnung.SelectOnFocus = True
        Me.txtBezeichnung.SelectSQL = ""
        Me.txtBezeichnung.Size = New System.Drawing.Size(510, 21)
        Me.txtBezeichnung.TabIndex = 2
        Me.txtBezeichnung.TagExt = Nothing
        Me.txtBezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBezeichnung.TextBackColor = System.Drawing.Color.White
        Me.txtBezeichnung.TextBorderColor = Nothing
        Me.txtBezeichnung.TextColor = System.Drawing.Color.Black
        Me.txtBezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBezeichnung.Value = ""
        Me.txtBezeichnung.ValueMember = ""
        '
        'cboBundesland
        '
        Me.cboBundesland.Bundesland = CType(0, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
        Me.cboBundesland.IncludeAWZ = False
        Me.cboBundesland.IncludeDL = True
        Me.cboBundesland.IncludeNoItem = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = True
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.LabelWidth = 120
        Me.cboBundesland.Location = New System.Drawing.Point(7, 222)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(510, 23)
        Me.cboBundesland.TabIndex = 8
        '
        'cboLayer
        '
        Me.cboLayer.AllowedChars = ""
        Me.cboLayer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLayer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLayer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLayer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboLayer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboLayer.ButtonImageUser = Nothing
        Me.cboLayer.ButtonTabStop = False
        Me.cboLayer.ButtonToolTip = ""
        Me.cboLayer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLayer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboLayer.ContextMenuInt = Nothing
        Me.cboLayer.DisplayMember = ""
        Me.cboLayer.DisplayText = ""
        Me.cboLayer.DropDownWidth = 80
        Me.cboLayer.EingabeToolTip = ""
        Me.cboLayer.Einheit = "Label1"
        Me.cboLayer.EinheitWidth = 30
        Me.cboLayer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboLayer.FileDialog_FilterIndex = 1
        Me.cboLayer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboLayer.FileDialog_ShowNewFolderButton = True
        Me.cboLayer.ForeColor = System.Drawing.Color.Coral
        Me.cboLayer.IsButtonEnabled = True
        Me.cboLayer.IsButtonVisible = False
        Me.cboLayer.IsCheckForDistinctValues = True
        Me.cboLayer.IsCheckForListItems = False
        Me.cboLayer.IsDisableEvents = False
        Me.cboLayer.IsEinheitVisible = False
        Me.cboLayer.IsLabelBold = False
        Me.cboLayer.IsLabelVisible = True
        Me.cboLayer.IsMultiLine = False
        Me.cboLayer.IsReadOnly = False
        Me.cboLayer.IsShowActiveBackColor = False
        Me.cboLayer.IsShowReadOnlyBackColor = True
        Me.cboLayer.IsSorted = True
        Me.cboLayer.IsUseAdjustWidthComboBox = True
        Me.cboLayer.Label = "Layer"
        Me.cboLayer.LabelWidth = 120
        Me.cboLayer.Location = New System.Drawing.Point(7, 33)
        Me.cboLayer.MaxLength = 0
        Me.cboLayer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLayer.Name = "cboLayer"
        Me.cboLayer.OLEDBConnection = Nothing
        Me.cboLayer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboLayer.SelectOnFocus = True
        Me.cboLayer.SelectSQL = ""
        Me.cboLayer.Size = New System.Drawing.Size(510, 21)
        Me.cboLayer.TabIndex = 1
        Me.cboLayer.TagExt = Nothing
        Me.cboLayer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLayer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboLayer.TextBackColor = System.Drawing.Color.White
        Me.cboLayer.TextBorderColor = Nothing
        Me.cboLayer.TextColor = System.Drawing.Color.Black
        Me.cboLayer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboLayer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboLayer.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboLayer.Value = ""
        Me.cboLayer.ValueMember = ""
        '
        'txtCopyright
        '
        Me.txtCopyright.AllowedChars = ""
        Me.txtCopyright.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCopyright.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCopyright.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCopyright.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCopyright.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtCopyright.ButtonImageUser = Nothing
        Me.txtCopyright.ButtonTabStop = False
        Me.txtCopyright.ButtonToolTip = ""
        Me.txtCopyright.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCopyright.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtCopyright.ContextMenuInt = Nothing
        Me.txtCopyright.DisplayMember = ""
        Me.txtCopyright.DisplayText = ""
        Me.txtCopyright.DropDownWidth = 80
        Me.txtCopyright.EingabeToolTip = ""
        Me.txtCopyright.Einheit = "Label1"
        Me.txtCopyright.EinheitWidth = 30
        Me.txtCopyright.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtCopyright.FileDialog_FilterIndex = 1
        Me.txtCopyright.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtCopyright.FileDialog_ShowNewFolderButton = True
        Me.txtCopyright.ForeColor = System.Drawing.Color.Coral
        Me.txtCopyright.IsButtonEnabled = True
        Me.txtCopyright.IsButtonVisible = False
        Me.txtCopyright.IsCheckForDistinctValues = True
        Me.txtCopyright.IsCheckForListItems = False
        Me.txtCopyright.IsDisableEvents = False
        Me.txtCopyright.IsEinheitVisible = False
        Me.txtCopyright.IsLabelBold = False
        Me.txtCopyright.IsLabelVisible = True
        Me.txtCopyright.IsMultiLine = False
        Me.txtCopyright.IsReadOnly = False
        Me.txtCopyright.IsShowActiveBackColor = False
        Me.txtCopyright.IsShowReadOnlyBackColor = True
        Me.txtCopyright.IsSorted = True
        Me.txtCopyright.IsUseAdjustWidthComboBox = True
        Me.txtCopyright.Label = "Copyright"
        Me.txtCopyright.LabelWidth = 120
        Me.txtCopyright.Location = New System.Drawing.Point(7, 251)
        Me.txtCopyright.MaxLength = 0
        Me.txtCopyright.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.OLEDBConnection = Nothing
        Me.txtCopyright.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCopyright.SelectOnFocus = True
        Me.txtCopyright.SelectSQL = ""
        Me.txtCopyright.Size = New System.Drawing.Size(510, 21)
        Me.txtCopyright.TabIndex = 9
        Me.txtCopyright.TagExt = Nothing
        Me.txtCopyright.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCopyright.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCopyright.TextBackColor = System.Drawing.Color.White
        Me.txtCopyright.TextBorderColor = Nothing
        Me.txtCopyright.TextColor = System.Drawing.Color.Black
        Me.txtCopyright.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtCopyright.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtCopyright.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCopyright.Value = ""
        Me.txtCopyright.ValueMember = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(529, 31)
        Me.KryptonHeader.TabIndex = 12
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "WMS-Dienst hinzufügen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'frmGetWMSService
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 462)
        Me.Controls.Add(Me.PanelInput)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGetWMSService"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInput.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtBasisURL As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelInput As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtScaleHintMin As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtScaleHintMax As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSort As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboStyle As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboLayerType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboTransparent As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBezeichnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Combo_Bundesland
    Friend WithEvents cboLayer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtCopyright As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboLayerGroup As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtOpacity As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboSRS As NORNERIO.Standard.Controls.Eingabe
End Class
