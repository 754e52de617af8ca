<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditFile))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.panData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtDateRecording = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtTitel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAutor = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCopyright = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFileURL = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSynchronisation = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFilename = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtAutorOeffentlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMotivbeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAuftragnehmer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMotiv = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtFreigabe = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.panData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 535)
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
        Me.FormFooter.Size = New System.Drawing.Size(538, 38)
        Me.FormFooter.TabIndex = 1
        '
        'panData
        '
        Me.panData.Controls.Add(Me.txtFreigabe)
        Me.panData.Controls.Add(Me.txtMotiv)
        Me.panData.Controls.Add(Me.txtAuftragnehmer)
        Me.panData.Controls.Add(Me.txtMotivbeschreibung)
        Me.panData.Controls.Add(Me.txtAutorOeffentlich)
        Me.panData.Controls.Add(Me.txtDateRecording)
        Me.panData.Controls.Add(Me.txtTitel)
        Me.panData.Controls.Add(Me.txtAutor)
        Me.panData.Controls.Add(Me.txtCopyright)
        Me.panData.Controls.Add(Me.txtFileURL)
        Me.panData.Controls.Add(Me.txtSynchronisation)
        Me.panData.Controls.Add(Me.txtBemerkung)
        Me.panData.Controls.Add(Me.txtFilename)
        Me.panData.Controls.Add(Me.txtGUIDFile)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 31)
        Me.panData.Name = "panData"
        Me.panData.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panData.Size = New System.Drawing.Size(538, 504)
        Me.panData.TabIndex = 0
        '
        'txtDateRecording
        '
        Me.txtDateRecording.AllowedChars = "0123456789."
        Me.txtDateRecording.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDateRecording.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDateRecording.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDateRecording.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDateRecording.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDateRecording.ButtonImageUser = Nothing
        Me.txtDateRecording.ButtonTabStop = False
        Me.txtDateRecording.ButtonToolTip = "Datum auswählen ..."
        Me.txtDateRecording.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDateRecording.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDateRecording.ContextMenuInt = Nothing
        Me.txtDateRecording.DisplayMember = ""
        Me.txtDateRecording.DisplayText = ""
        Me.txtDateRecording.DropDownWidth = 80
        Me.txtDateRecording.EingabeToolTip = ""
        Me.txtDateRecording.Einheit = "Label1"
        Me.txtDateRecording.EinheitWidth = 30
        Me.txtDateRecording.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDateRecording.FileDialog_FilterIndex = 1
        Me.txtDateRecording.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDateRecording.FileDialog_ShowNewFolderButton = True
        Me.txtDateRecording.ForeColor = System.Drawing.Color.Coral
        Me.txtDateRecording.IsButtonEnabled = True
        Me.txtDateRecording.IsButtonVisible = True
        Me.txtDateRecording.IsCheckForDistinctValues = True
        Me.txtDateRecording.IsCheckForListItems = False
        Me.txtDateRecording.IsDisableEvents = False
        Me.txtDateRecording.IsEinheitVisible = False
        Me.txtDateRecording.IsLabelBold = False
        Me.txtDateRecording.IsLabelVisible = True
        Me.txtDateRecording.IsMultiLine = False
        Me.txtDateRecording.IsReadOnly = False
        Me.txtDateRecording.IsShowActiveBackColor = False
        Me.txtDateRecording.IsShowReadOnlyBackColor = True
        Me.txtDateRecording.IsSorted = True
        Me.txtDateRecording.IsUseAdjustWidthComboBox = True
        Me.txtDateRecording.Label = "Aufnahmedatum"
        Me.txtDateRecording.LabelWidth = 150
        Me.txtDateRecording.Location = New System.Drawing.Point(3, 114)
        Me.txtDateRecording.MaxLength = 10
        Me.txtDateRecording.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDateRecording.Name = "txtDateRecording"
        Me.txtDateRecording.OLEDBConnection = Nothing
        Me.txtDateRecording.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDateRecording.SelectOnFocus = True
        Me.txtDateRecording.SelectSQL = ""
        Me.txtDateRecording.Size = New System.Drawing.Size(523, 21)
        Me.txtDateRecording.TabIndex = 4
        Me.txtDateRecording.TagExt = Nothing
        Me.txtDateRecording.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDateRecording.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDateRecording.TextBackColor = System.Drawing.Color.White
        Me.txtDateRecording.TextBorderColor = Nothing
        Me.txtDateRecording.TextColor = System.Drawing.Color.Black
        Me.txtDateRecording.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDateRecording.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDateRecording.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDateRecording.Value = ""
        Me.txtDateRecording.ValueMember = ""
        '
        'txtTitel
        '
        Me.txtTitel.AllowedChars = ""
        Me.txtTitel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTitel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTitel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtTitel.ButtonImageUser = Nothing
        Me.txtTitel.ButtonTabStop = False
        Me.txtTitel.ButtonToolTip = ""
        Me.txtTitel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTitel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtTitel.ContextMenuInt = Nothing
        Me.txtTitel.DisplayMember = ""
        Me.txtTitel.DisplayText = ""
        Me.txtTitel.DropDownWidth = 80
        Me.txtTitel.EingabeToolTip = ""
        Me.txtTitel.Einheit = "Label1"
        Me.txtTitel.EinheitWidth = 30
        Me.txtTitel.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtTitel.FileDialog_FilterIndex = 1
        Me.txtTitel.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtTitel.FileDialog_ShowNewFolderButton = True
        Me.txtTitel.ForeColor = System.Drawing.Color.Coral
        Me.txtTitel.IsButtonEnabled = True
        Me.txtTitel.IsButtonVisible = False
        Me.txtTitel.IsCheckForDistinctValues = True
        Me.txtTitel.IsCheckForListItems = False
        Me.txtTitel.IsDisableEvents = False
        Me.txtTitel.IsEinheitVisible = False
        Me.txtTitel.IsLabelBold = False
        Me.txtTitel.IsLabelVisible = True
        Me.txtTitel.IsMultiLine = False
        Me.txtTitel.IsReadOnly = False
        Me.txtTitel.IsShowActiveBackColor = False
        Me.txtTitel.IsShowReadOnlyBackColor = True
        Me.txtTitel.IsSorted = True
        Me.txtTitel.IsUseAdjustWidthComboBox = True
        Me.txtTitel.Label = "Titel"
        Me.txtTitel.LabelWidth = 150
        Me.txtTitel.Location = New System.Drawing.Point(3, 87)
        Me.txtTitel.MaxLength = 32767
        Me.txtTitel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTitel.Name = "txtTitel"
        Me.txtTitel.OLEDBConnection = Nothing
        Me.txtTitel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTitel.SelectOnFocus = True
        Me.txtTitel.SelectSQL = ""
        Me.txtTitel.Size = New System.Drawing.Size(523, 21)
        Me.txtTitel.TabIndex = 3
        Me.txtTitel.TagExt = Nothing
        Me.txtTitel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTitel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitel.TextBackColor = System.Drawing.Color.White
        Me.txtTitel.TextBorderColor = Nothing
        Me.txtTitel.TextColor = System.Drawing.Color.Black
        Me.txtTitel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTitel.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTitel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTitel.Value = ""
        Me.txtTitel.ValueMember = ""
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
        Me.txtAutor.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAutor.FileDialog_FilterIndex = 1
        Me.txtAutor.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAutor.FileDialog_ShowNewFolderButton = True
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
        Me.txtAutor.IsShowReadOnlyBackColor = True
        Me.txtAutor.IsSorted = True
        Me.txtAutor.IsUseAdjustWidthComboBox = True
        Me.txtAutor.Label = "Autor"
        Me.txtAutor.LabelWidth = 150
        Me.txtAutor.Location = New System.Drawing.Point(3, 195)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.OLEDBConnection = Nothing
        Me.txtAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.SelectSQL = ""
        Me.txtAutor.Size = New System.Drawing.Size(523, 21)
        Me.txtAutor.TabIndex = 7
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
        Me.txtCopyright.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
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
        Me.txtCopyright.LabelWidth = 150
        Me.txtCopyright.Location = New System.Drawing.Point(3, 141)
        Me.txtCopyright.MaxLength = 32767
        Me.txtCopyright.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.OLEDBConnection = Nothing
        Me.txtCopyright.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCopyright.SelectOnFocus = True
        Me.txtCopyright.SelectSQL = ""
        Me.txtCopyright.Size = New System.Drawing.Size(523, 21)
        Me.txtCopyright.TabIndex = 5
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
        'txtFileURL
        '
        Me.txtFileURL.AllowedChars = ""
        Me.txtFileURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileURL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileURL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileURL.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileURL.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFileURL.ButtonImageUser = Nothing
        Me.txtFileURL.ButtonTabStop = False
        Me.txtFileURL.ButtonToolTip = ""
        Me.txtFileURL.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileURL.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFileURL.ContextMenuInt = Nothing
        Me.txtFileURL.DisplayMember = ""
        Me.txtFileURL.DisplayText = ""
        Me.txtFileURL.DropDownWidth = 80
        Me.txtFileURL.EingabeToolTip = ""
        Me.txtFileURL.Einheit = "Label1"
        Me.txtFileURL.EinheitWidth = 30
        Me.txtFileURL.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFileURL.FileDialog_FilterIndex = 1
        Me.txtFileURL.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFileURL.FileDialog_ShowNewFolderButton = True
        Me.txtFileURL.ForeColor = System.Drawing.Color.Coral
        Me.txtFileURL.IsButtonEnabled = True
        Me.txtFileURL.IsButtonVisible = False
        Me.txtFileURL.IsCheckForDistinctValues = True
        Me.txtFileURL.IsCheckForListItems = False
        Me.txtFileURL.IsDisableEvents = False
        Me.txtFileURL.IsEinheitVisible = False
        Me.txtFileURL.IsLabelBold = False
        Me.txtFileURL.IsLabelVisible = True
        Me.txtFileURL.IsMultiLine = False
        Me.txtFileURL.IsReadOnly = False
        Me.txtFileURL.IsShowActiveBackColor = False
        Me.txtFileURL.IsShowReadOnlyBackColor = True
        Me.txtFileURL.IsSorted = True
        Me.txtFileURL.IsUseAdjustWidthComboBox = True
        Me.txtFileURL.Label = "Datei-URL"
        Me.txtFileURL.LabelWidth = 150
        Me.txtFileURL.Location = New System.Drawing.Point(3, 60)
        Me.txtFileURL.MaxLength = 32767
        Me.txtFileURL.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileURL.Name = "txtFileURL"
        Me.txtFileURL.OLEDBConnection = Nothing
        Me.txtFileURL.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileURL.SelectOnFocus = True
        Me.txtFileURL.SelectSQL = ""
        Me.txtFileURL.Size = New System.Drawing.Size(523, 21)
        Me.txtFileURL.TabIndex = 2
        Me.txtFileURL.TagExt = Nothing
        Me.txtFileURL.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileURL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileURL.TextBackColor = System.Drawing.Color.White
        Me.txtFileURL.TextBorderColor = Nothing
        Me.txtFileURL.TextColor = System.Drawing.Color.Black
        Me.txtFileURL.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFileURL.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFileURL.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFileURL.Value = ""
        Me.txtFileURL.ValueMember = ""
        '
        'txtSynchronisation
        '
        Me.txtSynchronisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSynchronisation.ButtonTabStop = False
        Me.txtSynchronisation.ButtonToolTip = ""
        Me.txtSynchronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSynchronisation.DataFilter = ""
        Me.txtSynchronisation.DataTable = Nothing
        Me.txtSynchronisation.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSynchronisation.DisplayMember = ""
        Me.txtSynchronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSynchronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.InfoText = ""
        Me.txtSynchronisation.IsButtonEnabled = True
        Me.txtSynchronisation.IsClosePopupIfNone = True
        Me.txtSynchronisation.IsLabelBold = False
        Me.txtSynchronisation.IsLabelVisible = True
        Me.txtSynchronisation.IsOpenPopupIfNone = True
        Me.txtSynchronisation.IsReadOnly = False
        Me.txtSynchronisation.IsResetTextOnValidate = True
        Me.txtSynchronisation.IsShowActiveBackColor = False
        Me.txtSynchronisation.IsShowAllIfNone = True
        Me.txtSynchronisation.IsShowAllIfOnlyOneLeft = False
        Me.txtSynchronisation.IsShowInfoTextTooltip = False
        Me.txtSynchronisation.IsShowListToolTips = True
        Me.txtSynchronisation.IsShowReadOnlyBackColor = True
        Me.txtSynchronisation.IsSorted = True
        Me.txtSynchronisation.Label = "Synchronisation"
        Me.txtSynchronisation.LabelWidth = 150
        Me.txtSynchronisation.ListTimerInterval = 400
        Me.txtSynchronisation.ListToolTipsDelay = 1000
        Me.txtSynchronisation.ListToolTipsPositionDelta_X = 10
        Me.txtSynchronisation.ListToolTipsPositionDelta_Y = 24
        Me.txtSynchronisation.Location = New System.Drawing.Point(3, 476)
        Me.txtSynchronisation.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSynchronisation.Name = "txtSynchronisation"
        Me.txtSynchronisation.OnlySearchColumns = CType(resources.GetObject("txtSynchronisation.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.OwnerForm = Nothing
        Me.txtSynchronisation.PopupMinimumWidth = 300
        Me.txtSynchronisation.SearchInText = True
        Me.txtSynchronisation.SearchInValueMember = True
        Me.txtSynchronisation.SearchOnlyDisplayMember = False
        Me.txtSynchronisation.SelectOnFocus = True
        Me.txtSynchronisation.Size = New System.Drawing.Size(523, 21)
        Me.txtSynchronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSynchronisation.SortedColumn = ""
        Me.txtSynchronisation.TabIndex = 13
        Me.txtSynchronisation.TagExt = Nothing
        Me.txtSynchronisation.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBackColor = System.Drawing.Color.White
        Me.txtSynchronisation.TextBorderColor = Nothing
        Me.txtSynchronisation.TextColor = System.Drawing.Color.Black
        Me.txtSynchronisation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSynchronisation.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSynchronisation.Ticks = CType(0, Long)
        Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtSynchronisation.Value = ""
        Me.txtSynchronisation.ValueMember = ""
        Me.txtSynchronisation.VisibleColumns = CType(resources.GetObject("txtSynchronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSynchronisation.WatermarkText = ""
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
        Me.txtBemerkung.ButtonImageUser = Nothing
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
        Me.txtBemerkung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBemerkung.FileDialog_FilterIndex = 1
        Me.txtBemerkung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBemerkung.FileDialog_ShowNewFolderButton = True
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
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(3, 330)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(523, 140)
        Me.txtBemerkung.TabIndex = 12
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextBorderColor = Nothing
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtFilename
        '
        Me.txtFilename.AllowedChars = ""
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFilename.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFilename.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFilename.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFilename.ButtonImageUser = Nothing
        Me.txtFilename.ButtonTabStop = False
        Me.txtFilename.ButtonToolTip = ""
        Me.txtFilename.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFilename.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFilename.ContextMenuInt = Nothing
        Me.txtFilename.DisplayMember = ""
        Me.txtFilename.DisplayText = ""
        Me.txtFilename.DropDownWidth = 80
        Me.txtFilename.EingabeToolTip = ""
        Me.txtFilename.Einheit = "Label1"
        Me.txtFilename.EinheitWidth = 30
        Me.txtFilename.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFilename.FileDialog_FilterIndex = 1
        Me.txtFilename.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFilename.FileDialog_ShowNewFolderButton = True
        Me.txtFilename.ForeColor = System.Drawing.Color.Coral
        Me.txtFilename.IsButtonEnabled = True
        Me.txtFilename.IsButtonVisible = False
        Me.txtFilename.IsCheckForDistinctValues = True
        Me.txtFilename.IsCheckForListItems = False
        Me.txtFilename.IsDisableEvents = False
        Me.txtFilename.IsEinheitVisible = False
        Me.txtFilename.IsLabelBold = False
        Me.txtFilename.IsLabelVisible = True
        Me.txtFilename.IsMultiLine = False
        Me.txtFilename.IsReadOnly = False
        Me.txtFilename.IsShowActiveBackColor = False
        Me.txtFilename.IsShowReadOnlyBackColor = True
        Me.txtFilename.IsSorted = True
        Me.txtFilename.IsUseAdjustWidthComboBox = True
        Me.txtFilename.Label = "Dateiname"
        Me.txtFilename.LabelWidth = 150
        Me.txtFilename.Location = New System.Drawing.Point(3, 33)
        Me.txtFilename.MaxLength = 32767
        Me.txtFilename.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.OLEDBConnection = Nothing
        Me.txtFilename.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFilename.SelectOnFocus = True
        Me.txtFilename.SelectSQL = ""
        Me.txtFilename.Size = New System.Drawing.Size(523, 21)
        Me.txtFilename.TabIndex = 1
        Me.txtFilename.TagExt = Nothing
        Me.txtFilename.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFilename.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFilename.TextBackColor = System.Drawing.Color.White
        Me.txtFilename.TextBorderColor = Nothing
        Me.txtFilename.TextColor = System.Drawing.Color.Black
        Me.txtFilename.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFilename.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFilename.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFilename.Value = ""
        Me.txtFilename.ValueMember = ""
        '
        'txtGUIDFile
        '
        Me.txtGUIDFile.AllowedChars = ""
        Me.txtGUIDFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDFile.ButtonImageUser = Nothing
        Me.txtGUIDFile.ButtonTabStop = False
        Me.txtGUIDFile.ButtonToolTip = ""
        Me.txtGUIDFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGUIDFile.ContextMenuInt = Nothing
        Me.txtGUIDFile.DisplayMember = ""
        Me.txtGUIDFile.DisplayText = ""
        Me.txtGUIDFile.DropDownWidth = 80
        Me.txtGUIDFile.EingabeToolTip = ""
        Me.txtGUIDFile.Einheit = "Label1"
        Me.txtGUIDFile.EinheitWidth = 30
        Me.txtGUIDFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGUIDFile.FileDialog_FilterIndex = 1
        Me.txtGUIDFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGUIDFile.FileDialog_ShowNewFolderButton = True
        Me.txtGUIDFile.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDFile.IsButtonEnabled = True
        Me.txtGUIDFile.IsButtonVisible = False
        Me.txtGUIDFile.IsCheckForDistinctValues = True
        Me.txtGUIDFile.IsCheckForListItems = False
        Me.txtGUIDFile.IsDisableEvents = False
        Me.txtGUIDFile.IsEinheitVisible = False
        Me.txtGUIDFile.IsLabelBold = False
        Me.txtGUIDFile.IsLabelVisible = True
        Me.txtGUIDFile.IsMultiLine = False
        Me.txtGUIDFile.IsReadOnly = True
        Me.txtGUIDFile.IsShowActiveBackColor = False
        Me.txtGUIDFile.IsShowReadOnlyBackColor = True
        Me.txtGUIDFile.IsSorted = True
        Me.txtGUIDFile.IsUseAdjustWidthComboBox = True
        Me.txtGUIDFile.Label = "GUID-File"
        Me.txtGUIDFile.LabelWidth = 150
        Me.txtGUIDFile.Location = New System.Drawing.Point(3, 6)
        Me.txtGUIDFile.MaxLength = 32767
        Me.txtGUIDFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDFile.Name = "txtGUIDFile"
        Me.txtGUIDFile.OLEDBConnection = Nothing
        Me.txtGUIDFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDFile.SelectOnFocus = True
        Me.txtGUIDFile.SelectSQL = ""
        Me.txtGUIDFile.Size = New System.Drawing.Size(523, 21)
        Me.txtGUIDFile.TabIndex = 0
        Me.txtGUIDFile.TagExt = Nothing
        Me.txtGUIDFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDFile.TextBackColor = System.Drawing.Color.White
        Me.txtGUIDFile.TextBorderColor = Nothing
        Me.txtGUIDFile.TextColor = System.Drawing.Color.Black
        Me.txtGUIDFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGUIDFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGUIDFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDFile.Value = ""
        Me.txtGUIDFile.ValueMember = ""
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(538, 31)
        Me.Header.TabIndex = 17
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Eintrag bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'txtAutorOeffentlich
        '
        Me.txtAutorOeffentlich.AllowedChars = ""
        Me.txtAutorOeffentlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAutorOeffentlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAutorOeffentlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAutorOeffentlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAutorOeffentlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAutorOeffentlich.ButtonImageUser = Nothing
        Me.txtAutorOeffentlich.ButtonTabStop = False
        Me.txtAutorOeffentlich.ButtonToolTip = ""
        Me.txtAutorOeffentlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAutorOeffentlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAutorOeffentlich.ContextMenuInt = Nothing
        Me.txtAutorOeffentlich.DisplayMember = ""
        Me.txtAutorOeffentlich.DisplayText = ""
        Me.txtAutorOeffentlich.DropDownWidth = 80
        Me.txtAutorOeffentlich.EingabeToolTip = ""
        Me.txtAutorOeffentlich.Einheit = "Label1"
        Me.txtAutorOeffentlich.EinheitWidth = 30
        Me.txtAutorOeffentlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAutorOeffentlich.FileDialog_FilterIndex = 1
        Me.txtAutorOeffentlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAutorOeffentlich.FileDialog_ShowNewFolderButton = True
        Me.txtAutorOeffentlich.ForeColor = System.Drawing.Color.Coral
        Me.txtAutorOeffentlich.IsButtonEnabled = True
        Me.txtAutorOeffentlich.IsButtonVisible = False
        Me.txtAutorOeffentlich.IsCheckForDistinctValues = True
        Me.txtAutorOeffentlich.IsCheckForListItems = False
        Me.txtAutorOeffentlich.IsDisableEvents = False
        Me.txtAutorOeffentlich.IsEinheitVisible = False
        Me.txtAutorOeffentlich.IsLabelBold = False
        Me.txtAutorOeffentlich.IsLabelVisible = True
        Me.txtAutorOeffentlich.IsMultiLine = False
        Me.txtAutorOeffentlich.IsReadOnly = False
        Me.txtAutorOeffentlich.IsShowActiveBackColor = False
        Me.txtAutorOeffentlich.IsShowReadOnlyBackColor = True
        Me.txtAutorOeffentlich.IsSorted = True
        Me.txtAutorOeffentlich.IsUseAdjustWidthComboBox = True
        Me.txtAutorOeffentlich.Label = "Autor (Öffentlich)"
        Me.txtAutorOeffentlich.LabelWidth = 150
        Me.txtAutorOeffentlich.Location = New System.Drawing.Point(3, 222)
        Me.txtAutorOeffentlich.MaxLength = 32767
        Me.txtAutorOeffentlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutorOeffentlich.Name = "txtAutorOeffentlich"
        Me.txtAutorOeffentlich.OLEDBConnection = Nothing
        Me.txtAutorOeffentlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutorOeffentlich.SelectOnFocus = True
        Me.txtAutorOeffentlich.SelectSQL = ""
        Me.txtAutorOeffentlich.Size = New System.Drawing.Size(523, 21)
        Me.txtAutorOeffentlich.TabIndex = 8
        Me.txtAutorOeffentlich.TagExt = Nothing
        Me.txtAutorOeffentlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAutorOeffentlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAutorOeffentlich.TextBackColor = System.Drawing.Color.White
        Me.txtAutorOeffentlich.TextBorderColor = Nothing
        Me.txtAutorOeffentlich.TextColor = System.Drawing.Color.Black
        Me.txtAutorOeffentlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAutorOeffentlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAutorOeffentlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAutorOeffentlich.Value = ""
        Me.txtAutorOeffentlich.ValueMember = ""
        '
        'txtMotivbeschreibung
        '
        Me.txtMotivbeschreibung.AllowedChars = ""
        Me.txtMotivbeschreibung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMotivbeschreibung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMotivbeschreibung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMotivbeschreibung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMotivbeschreibung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMotivbeschreibung.ButtonImageUser = Nothing
        Me.txtMotivbeschreibung.ButtonTabStop = False
        Me.txtMotivbeschreibung.ButtonToolTip = ""
        Me.txtMotivbeschreibung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMotivbeschreibung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMotivbeschreibung.ContextMenuInt = Nothing
        Me.txtMotivbeschreibung.DisplayMember = ""
        Me.txtMotivbeschreibung.DisplayText = ""
        Me.txtMotivbeschreibung.DropDownWidth = 80
        Me.txtMotivbeschreibung.EingabeToolTip = ""
        Me.txtMotivbeschreibung.Einheit = "Label1"
        Me.txtMotivbeschreibung.EinheitWidth = 30
        Me.txtMotivbeschreibung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMotivbeschreibung.FileDialog_FilterIndex = 1
        Me.txtMotivbeschreibung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMotivbeschreibung.FileDialog_ShowNewFolderButton = True
        Me.txtMotivbeschreibung.ForeColor = System.Drawing.Color.Coral
        Me.txtMotivbeschreibung.IsButtonEnabled = True
        Me.txtMotivbeschreibung.IsButtonVisible = False
        Me.txtMotivbeschreibung.IsCheckForDistinctValues = True
        Me.txtMotivbeschreibung.IsCheckForListItems = False
        Me.txtMotivbeschreibung.IsDisableEvents = False
        Me.txtMotivbeschreibung.IsEinheitVisible = False
        Me.txtMotivbeschreibung.IsLabelBold = False
        Me.txtMotivbeschreibung.IsLabelVisible = True
        Me.txtMotivbeschreibung.IsMultiLine = False
        Me.txtMotivbeschreibung.IsReadOnly = False
        Me.txtMotivbeschreibung.IsShowActiveBackColor = False
        Me.txtMotivbeschreibung.IsShowReadOnlyBackColor = True
        Me.txtMotivbeschreibung.IsSorted = True
        Me.txtMotivbeschreibung.IsUseAdjustWidthComboBox = True
        Me.txtMotivbeschreibung.Label = "Motivbeschreibung"
        Me.txtMotivbeschreibung.LabelWidth = 150
        Me.txtMotivbeschreibung.Location = New System.Drawing.Point(3, 303)
        Me.txtMotivbeschreibung.MaxLength = 32767
        Me.txtMotivbeschreibung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMotivbeschreibung.Name = "txtMotivbeschreibung"
        Me.txtMotivbeschreibung.OLEDBConnection = Nothing
        Me.txtMotivbeschreibung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMotivbeschreibung.SelectOnFocus = True
        Me.txtMotivbeschreibung.SelectSQL = ""
        Me.txtMotivbeschreibung.Size = New System.Drawing.Size(523, 21)
        Me.txtMotivbeschreibung.TabIndex = 11
        Me.txtMotivbeschreibung.TagExt = Nothing
        Me.txtMotivbeschreibung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMotivbeschreibung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMotivbeschreibung.TextBackColor = System.Drawing.Color.White
        Me.txtMotivbeschreibung.TextBorderColor = Nothing
        Me.txtMotivbeschreibung.TextColor = System.Drawing.Color.Black
        Me.txtMotivbeschreibung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMotivbeschreibung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMotivbeschreibung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMotivbeschreibung.Value = ""
        Me.txtMotivbeschreibung.ValueMember = ""
        '
        'txtAuftragnehmer
        '
        Me.txtAuftragnehmer.AllowedChars = ""
        Me.txtAuftragnehmer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuftragnehmer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAuftragnehmer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAuftragnehmer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAuftragnehmer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAuftragnehmer.ButtonImageUser = Nothing
        Me.txtAuftragnehmer.ButtonTabStop = False
        Me.txtAuftragnehmer.ButtonToolTip = ""
        Me.txtAuftragnehmer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAuftragnehmer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAuftragnehmer.ContextMenuInt = Nothing
        Me.txtAuftragnehmer.DisplayMember = ""
        Me.txtAuftragnehmer.DisplayText = ""
        Me.txtAuftragnehmer.DropDownWidth = 80
        Me.txtAuftragnehmer.EingabeToolTip = ""
        Me.txtAuftragnehmer.Einheit = "Label1"
        Me.txtAuftragnehmer.EinheitWidth = 30
        Me.txtAuftragnehmer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAuftragnehmer.FileDialog_FilterIndex = 1
        Me.txtAuftragnehmer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAuftragnehmer.FileDialog_ShowNewFolderButton = True
        Me.txtAuftragnehmer.ForeColor = System.Drawing.Color.Coral
        Me.txtAuftragnehmer.IsButtonEnabled = True
        Me.txtAuftragnehmer.IsButtonVisible = False
        Me.txtAuftragnehmer.IsCheckForDistinctValues = True
        Me.txtAuftragnehmer.IsCheckForListItems = False
        Me.txtAuftragnehmer.IsDisableEvents = False
        Me.txtAuftragnehmer.IsEinheitVisible = False
        Me.txtAuftragnehmer.IsLabelBold = False
        Me.txtAuftragnehmer.IsLabelVisible = True
        Me.txtAuftragnehmer.IsMultiLine = False
        Me.txtAuftragnehmer.IsReadOnly = False
        Me.txtAuftragnehmer.IsShowActiveBackColor = False
        Me.txtAuftragnehmer.IsShowReadOnlyBackColor = True
        Me.txtAuftragnehmer.IsSorted = True
        Me.txtAuftragnehmer.IsUseAdjustWidthComboBox = True
        Me.txtAuftragnehmer.Label = "Auftragnehmer"
        Me.txtAuftragnehmer.LabelWidth = 150
        Me.txtAuftragnehmer.Location = New System.Drawing.Point(3, 249)
        Me.txtAuftragnehmer.MaxLength = 32767
        Me.txtAuftragnehmer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAuftragnehmer.Name = "txtAuftragnehmer"
        Me.txtAuftragnehmer.OLEDBConnection = Nothing
        Me.txtAuftragnehmer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAuftragnehmer.SelectOnFocus = True
        Me.txtAuftragnehmer.SelectSQL = ""
        Me.txtAuftragnehmer.Size = New System.Drawing.Size(523, 21)
        Me.txtAuftragnehmer.TabIndex = 9
        Me.txtAuftragnehmer.TagExt = Nothing
        Me.txtAuftragnehmer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAuftragnehmer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAuftragnehmer.TextBackColor = System.Drawing.Color.White
        Me.txtAuftragnehmer.TextBorderColor = Nothing
        Me.txtAuftragnehmer.TextColor = System.Drawing.Color.Black
        Me.txtAuftragnehmer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAuftragnehmer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAuftragnehmer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAuftragnehmer.Value = ""
        Me.txtAuftragnehmer.ValueMember = ""
        '
        'txtMotiv
        '
        Me.txtMotiv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMotiv.ButtonTabStop = False
        Me.txtMotiv.ButtonToolTip = ""
        Me.txtMotiv.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMotiv.DataFilter = ""
        Me.txtMotiv.DataTable = Nothing
        Me.txtMotiv.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtMotiv.DisplayMember = ""
        Me.txtMotiv.ExcludeSearchColumns = CType(resources.GetObject("txtMotiv.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtMotiv.InfoText = ""
        Me.txtMotiv.IsButtonEnabled = True
        Me.txtMotiv.IsClosePopupIfNone = True
        Me.txtMotiv.IsLabelBold = False
        Me.txtMotiv.IsLabelVisible = True
        Me.txtMotiv.IsOpenPopupIfNone = True
        Me.txtMotiv.IsReadOnly = False
        Me.txtMotiv.IsResetTextOnValidate = True
        Me.txtMotiv.IsShowActiveBackColor = False
        Me.txtMotiv.IsShowAllIfNone = True
        Me.txtMotiv.IsShowAllIfOnlyOneLeft = False
        Me.txtMotiv.IsShowInfoTextTooltip = False
        Me.txtMotiv.IsShowListToolTips = True
        Me.txtMotiv.IsShowReadOnlyBackColor = True
        Me.txtMotiv.IsSorted = True
        Me.txtMotiv.Label = "Motiv"
        Me.txtMotiv.LabelWidth = 150
        Me.txtMotiv.ListTimerInterval = 400
        Me.txtMotiv.ListToolTipsDelay = 1000
        Me.txtMotiv.ListToolTipsPositionDelta_X = 10
        Me.txtMotiv.ListToolTipsPositionDelta_Y = 24
        Me.txtMotiv.Location = New System.Drawing.Point(3, 276)
        Me.txtMotiv.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMotiv.Name = "txtMotiv"
        Me.txtMotiv.OnlySearchColumns = CType(resources.GetObject("txtMotiv.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtMotiv.OwnerForm = Nothing
        Me.txtMotiv.PopupMinimumWidth = 300
        Me.txtMotiv.SearchInText = True
        Me.txtMotiv.SearchInValueMember = True
        Me.txtMotiv.SearchOnlyDisplayMember = False
        Me.txtMotiv.SelectOnFocus = True
        Me.txtMotiv.Size = New System.Drawing.Size(523, 21)
        Me.txtMotiv.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtMotiv.SortedColumn = ""
        Me.txtMotiv.TabIndex = 10
        Me.txtMotiv.TagExt = Nothing
        Me.txtMotiv.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMotiv.TextBackColor = System.Drawing.Color.White
        Me.txtMotiv.TextBorderColor = Nothing
        Me.txtMotiv.TextColor = System.Drawing.Color.Black
        Me.txtMotiv.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMotiv.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMotiv.Ticks = CType(0, Long)
        Me.txtMotiv.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtMotiv.Value = ""
        Me.txtMotiv.ValueMember = ""
        Me.txtMotiv.VisibleColumns = CType(resources.GetObject("txtMotiv.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtMotiv.WatermarkText = ""
        '
        'txtFreigabe
        '
        Me.txtFreigabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFreigabe.ButtonTabStop = False
        Me.txtFreigabe.ButtonToolTip = ""
        Me.txtFreigabe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFreigabe.DataFilter = ""
        Me.txtFreigabe.DataTable = Nothing
        Me.txtFreigabe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtFreigabe.DisplayMember = ""
        Me.txtFreigabe.ExcludeSearchColumns = CType(resources.GetObject("txtFreigabe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFreigabe.InfoText = ""
        Me.txtFreigabe.IsButtonEnabled = True
        Me.txtFreigabe.IsClosePopupIfNone = True
        Me.txtFreigabe.IsLabelBold = False
        Me.txtFreigabe.IsLabelVisible = True
        Me.txtFreigabe.IsOpenPopupIfNone = True
        Me.txtFreigabe.IsReadOnly = False
        Me.txtFreigabe.IsResetTextOnValidate = True
        Me.txtFreigabe.IsShowActiveBackColor = False
        Me.txtFreigabe.IsShowAllIfNone = True
        Me.txtFreigabe.IsShowAllIfOnlyOneLeft = False
        Me.txtFreigabe.IsShowInfoTextTooltip = False
        Me.txtFreigabe.IsShowListToolTips = True
        Me.txtFreigabe.IsShowReadOnlyBackColor = True
        Me.txtFreigabe.IsSorted = True
        Me.txtFreigabe.Label = "Freigabe"
        Me.txtFreigabe.LabelWidth = 150
        Me.txtFreigabe.ListTimerInterval = 400
        Me.txtFreigabe.ListToolTipsDelay = 1000
        Me.txtFreigabe.ListToolTipsPositionDelta_X = 10
        Me.txtFreigabe.ListToolTipsPositionDelta_Y = 24
        Me.txtFreigabe.Location = New System.Drawing.Point(3, 168)
        Me.txtFreigabe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFreigabe.Name = "txtFreigabe"
        Me.txtFreigabe.OnlySearchColumns = CType(resources.GetObject("txtFreigabe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtFreigabe.OwnerForm = Nothing
        Me.txtFreigabe.PopupMinimumWidth = 300
        Me.txtFreigabe.SearchInText = True
        Me.txtFreigabe.SearchInValueMember = True
        Me.txtFreigabe.SearchOnlyDisplayMember = False
        Me.txtFreigabe.SelectOnFocus = True
        Me.txtFreigabe.Size = New System.Drawing.Size(523, 21)
        Me.txtFreigabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtFreigabe.SortedColumn = ""
        Me.txtFreigabe.TabIndex = 6
        Me.txtFreigabe.TagExt = Nothing
        Me.txtFreigabe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFreigabe.TextBackColor = System.Drawing.Color.White
        Me.txtFreigabe.TextBorderColor = Nothing
        Me.txtFreigabe.TextColor = System.Drawing.Color.Black
        Me.txtFreigabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFreigabe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFreigabe.Ticks = CType(0, Long)
        Me.txtFreigabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtFreigabe.Value = ""
        Me.txtFreigabe.ValueMember = ""
        Me.txtFreigabe.VisibleColumns = CType(resources.GetObject("txtFreigabe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtFreigabe.WatermarkText = ""
        '
        'frmEditFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 573)
        Me.Controls.Add(Me.panData)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents panData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFilename As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGUIDFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtCopyright As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFileURL As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDateRecording As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtTitel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAuftragnehmer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMotivbeschreibung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAutorOeffentlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFreigabe As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtMotiv As NORNERIO.Standard.Controls.FilterTextBox
End Class
