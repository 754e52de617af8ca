<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditJournalItem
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditJournalItem))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.FileViewer()
        Me.KryptonHeaderFiles = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdFiles_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFiles_Select = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFiles_SaveZip = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonPanelData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtDetailTyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtStatusMaßnahme = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtDatumEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtKostenMaßnahme = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.KryptonPanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelMain.SuspendLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.KryptonPanelData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelData.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 568)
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
        Me.FormFooter.Size = New System.Drawing.Size(560, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonPanelMain
        '
        Me.KryptonPanelMain.Controls.Add(Me.KryptonPanel)
        Me.KryptonPanelMain.Controls.Add(Me.KryptonPanelData)
        Me.KryptonPanelMain.Controls.Add(Me.KryptonHeaderMain)
        Me.KryptonPanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanelMain.Name = "KryptonPanelMain"
        Me.KryptonPanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanelMain.Size = New System.Drawing.Size(560, 568)
        Me.KryptonPanelMain.TabIndex = 9
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.FileViewer)
        Me.KryptonPanel.Controls.Add(Me.KryptonHeaderFiles)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 282)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel.Size = New System.Drawing.Size(560, 286)
        Me.KryptonPanel.TabIndex = 19
        '
        'FileViewer
        '
        Me.FileViewer.Application = Nothing
        Me.FileViewer.CanEdit = True
        Me.FileViewer.DisplayMode = NORNERIO.MultiBaseCS.UserControls.FileViewer.eDisplayMode.ImagesAndFiles
        Me.FileViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileViewer.HeaderText = "Bilder und Dokumente"
        Me.FileViewer.IsShowHeader = False
        Me.FileViewer.Location = New System.Drawing.Point(0, 22)
        Me.FileViewer.Name = "FileViewer"
        Me.FileViewer.Size = New System.Drawing.Size(560, 264)
        Me.FileViewer.TabIndex = 0
        '
        'KryptonHeaderFiles
        '
        Me.KryptonHeaderFiles.AllowButtonSpecToolTips = True
        Me.KryptonHeaderFiles.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdFiles_Add, Me.cmdFiles_Select, Me.cmdFiles_SaveZip})
        Me.KryptonHeaderFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderFiles.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderFiles.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderFiles.Name = "KryptonHeaderFiles"
        Me.KryptonHeaderFiles.Size = New System.Drawing.Size(560, 22)
        Me.KryptonHeaderFiles.TabIndex = 18
        Me.KryptonHeaderFiles.Values.Description = ""
        Me.KryptonHeaderFiles.Values.Heading = "Zugeordnete Dateien"
        Me.KryptonHeaderFiles.Values.Image = Nothing
        '
        'cmdFiles_Add
        '
        Me.cmdFiles_Add.ToolTipTitle = "Dateien hinzufügen"
        Me.cmdFiles_Add.UniqueName = "A7B7F761D3014D642D810167F8818802"
        '
        'cmdFiles_Select
        '
        Me.cmdFiles_Select.UniqueName = "250B16116F3A4165C896865C4CFF0965"
        '
        'cmdFiles_SaveZip
        '
        Me.cmdFiles_SaveZip.ToolTipTitle = "Bemerkung bearbeiten"
        Me.cmdFiles_SaveZip.UniqueName = "22A6D3068E39428551BC59ECCB4E5AC1"
        '
        'KryptonPanelData
        '
        Me.KryptonPanelData.Controls.Add(Me.txtDetailTyp)
        Me.KryptonPanelData.Controls.Add(Me.txtStatusMaßnahme)
        Me.KryptonPanelData.Controls.Add(Me.txtDatumEnde)
        Me.KryptonPanelData.Controls.Add(Me.txtDatum)
        Me.KryptonPanelData.Controls.Add(Me.txtKostenMaßnahme)
        Me.KryptonPanelData.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanelData.Controls.Add(Me.txtBeschreibung)
        Me.KryptonPanelData.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanelData.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanelData.Name = "KryptonPanelData"
        Me.KryptonPanelData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanelData.Size = New System.Drawing.Size(560, 251)
        Me.KryptonPanelData.TabIndex = 20
        '
        'txtDetailTyp
        '
        Me.txtDetailTyp.ButtonTabStop = False
        Me.txtDetailTyp.ButtonToolTip = "Bestimmer suchen..."
        Me.txtDetailTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDetailTyp.DataFilter = ""
        Me.txtDetailTyp.DataTable = Nothing
        Me.txtDetailTyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtDetailTyp.DisplayMember = ""
        Me.txtDetailTyp.ExcludeSearchColumns = CType(resources.GetObject("txtDetailTyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDetailTyp.InfoText = ""
        Me.txtDetailTyp.IsButtonEnabled = True
        Me.txtDetailTyp.IsClosePopupIfNone = True
        Me.txtDetailTyp.IsLabelBold = False
        Me.txtDetailTyp.IsLabelVisible = True
        Me.txtDetailTyp.IsOpenPopupIfNone = True
        Me.txtDetailTyp.IsReadOnly = False
        Me.txtDetailTyp.IsResetTextOnValidate = True
        Me.txtDetailTyp.IsShowActiveBackColor = False
        Me.txtDetailTyp.IsShowAllIfNone = True
        Me.txtDetailTyp.IsShowAllIfOnlyOneLeft = False
        Me.txtDetailTyp.IsShowInfoTextTooltip = False
        Me.txtDetailTyp.IsShowListToolTips = True
        Me.txtDetailTyp.IsShowReadOnlyBackColor = True
        Me.txtDetailTyp.IsSorted = True
        Me.txtDetailTyp.Label = "Detail-Typ"
        Me.txtDetailTyp.LabelWidth = 150
        Me.txtDetailTyp.ListTimerInterval = 200
        Me.txtDetailTyp.ListToolTipsDelay = 1000
        Me.txtDetailTyp.ListToolTipsPositionDelta_X = 10
        Me.txtDetailTyp.ListToolTipsPositionDelta_Y = 24
        Me.txtDetailTyp.Location = New System.Drawing.Point(6, 33)
        Me.txtDetailTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDetailTyp.Name = "txtDetailTyp"
        Me.txtDetailTyp.OnlySearchColumns = CType(resources.GetObject("txtDetailTyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtDetailTyp.OwnerForm = Nothing
        Me.txtDetailTyp.PopupMinimumWidth = 300
        Me.txtDetailTyp.SearchInText = True
        Me.txtDetailTyp.SearchInValueMember = True
        Me.txtDetailTyp.SearchOnlyDisplayMember = False
        Me.txtDetailTyp.SelectOnFocus = True
        Me.txtDetailTyp.Size = New System.Drawing.Size(542, 24)
        Me.txtDetailTyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtDetailTyp.SortedColumn = ""
        Me.txtDetailTyp.TabIndex = 1
        Me.txtDetailTyp.TagExt = Nothing
        Me.txtDetailTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDetailTyp.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtDetailTyp.TextColor = System.Drawing.Color.Black
        Me.txtDetailTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDetailTyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDetailTyp.Ticks = CType(0, Long)
        Me.txtDetailTyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtDetailTyp.Value = ""
        Me.txtDetailTyp.ValueMember = ""
        Me.txtDetailTyp.VisibleColumns = CType(resources.GetObject("txtDetailTyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtDetailTyp.WatermarkText = ""
        '
        'txtStatusMaßnahme
        '
        Me.txtStatusMaßnahme.ButtonTabStop = False
        Me.txtStatusMaßnahme.ButtonToolTip = "Bestimmer suchen..."
        Me.txtStatusMaßnahme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStatusMaßnahme.DataFilter = ""
        Me.txtStatusMaßnahme.DataTable = Nothing
        Me.txtStatusMaßnahme.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.txtStatusMaßnahme.DisplayMember = ""
        Me.txtStatusMaßnahme.ExcludeSearchColumns = CType(resources.GetObject("txtStatusMaßnahme.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatusMaßnahme.InfoText = ""
        Me.txtStatusMaßnahme.IsButtonEnabled = True
        Me.txtStatusMaßnahme.IsClosePopupIfNone = True
        Me.txtStatusMaßnahme.IsLabelBold = False
        Me.txtStatusMaßnahme.IsLabelVisible = True
        Me.txtStatusMaßnahme.IsOpenPopupIfNone = True
        Me.txtStatusMaßnahme.IsReadOnly = False
        Me.txtStatusMaßnahme.IsResetTextOnValidate = True
        Me.txtStatusMaßnahme.IsShowActiveBackColor = False
        Me.txtStatusMaßnahme.IsShowAllIfNone = True
        Me.txtStatusMaßnahme.IsShowAllIfOnlyOneLeft = False
        Me.txtStatusMaßnahme.IsShowInfoTextTooltip = False
        Me.txtStatusMaßnahme.IsShowListToolTips = True
        Me.txtStatusMaßnahme.IsShowReadOnlyBackColor = True
        Me.txtStatusMaßnahme.IsSorted = True
        Me.txtStatusMaßnahme.Label = "Status der Maßnahme"
        Me.txtStatusMaßnahme.LabelWidth = 150
        Me.txtStatusMaßnahme.ListTimerInterval = 200
        Me.txtStatusMaßnahme.ListToolTipsDelay = 1000
        Me.txtStatusMaßnahme.ListToolTipsPositionDelta_X = 10
        Me.txtStatusMaßnahme.ListToolTipsPositionDelta_Y = 24
        Me.txtStatusMaßnahme.Location = New System.Drawing.Point(6, 117)
        Me.txtStatusMaßnahme.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStatusMaßnahme.Name = "txtStatusMaßnahme"
        Me.txtStatusMaßnahme.OnlySearchColumns = CType(resources.GetObject("txtStatusMaßnahme.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatusMaßnahme.OwnerForm = Nothing
        Me.txtStatusMaßnahme.PopupMinimumWidth = 300
        Me.txtStatusMaßnahme.SearchInText = True
        Me.txtStatusMaßnahme.SearchInValueMember = True
        Me.txtStatusMaßnahme.SearchOnlyDisplayMember = False
        Me.txtStatusMaßnahme.SelectOnFocus = True
        Me.txtStatusMaßnahme.Size = New System.Drawing.Size(542, 24)
        Me.txtStatusMaßnahme.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtStatusMaßnahme.SortedColumn = ""
        Me.txtStatusMaßnahme.TabIndex = 4
        Me.txtStatusMaßnahme.TagExt = Nothing
        Me.txtStatusMaßnahme.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStatusMaßnahme.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtStatusMaßnahme.TextColor = System.Drawing.Color.Black
        Me.txtStatusMaßnahme.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStatusMaßnahme.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStatusMaßnahme.Ticks = CType(0, Long)
        Me.txtStatusMaßnahme.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtStatusMaßnahme.Value = ""
        Me.txtStatusMaßnahme.ValueMember = ""
        Me.txtStatusMaßnahme.VisibleColumns = CType(resources.GetObject("txtStatusMaßnahme.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatusMaßnahme.WatermarkText = ""
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AllowedChars = "0123456789.: "
        Me.txtDatumEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumEnde.ButtonTabStop = False
        Me.txtDatumEnde.ButtonToolTip = "Datum auswählen..."
        Me.txtDatumEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumEnde.ContextMenuInt = Nothing
        Me.txtDatumEnde.DisplayMember = ""
        Me.txtDatumEnde.DisplayText = ""
        Me.txtDatumEnde.DropDownWidth = 80
        Me.txtDatumEnde.EingabeToolTip = ""
        Me.txtDatumEnde.Einheit = "Label1"
        Me.txtDatumEnde.EinheitWidth = 30
        Me.txtDatumEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumEnde.IsButtonEnabled = True
        Me.txtDatumEnde.IsButtonVisible = True
        Me.txtDatumEnde.IsCheckForDistinctValues = True
        Me.txtDatumEnde.IsCheckForListItems = False
        Me.txtDatumEnde.IsDisableEvents = False
        Me.txtDatumEnde.IsEinheitVisible = False
        Me.txtDatumEnde.IsLabelBold = False
        Me.txtDatumEnde.IsLabelVisible = True
        Me.txtDatumEnde.IsMultiLine = False
        Me.txtDatumEnde.IsReadOnly = False
        Me.txtDatumEnde.IsShowActiveBackColor = False
        Me.txtDatumEnde.IsShowReadOnlyBackColor = True
        Me.txtDatumEnde.IsSorted = True
        Me.txtDatumEnde.IsUseAdjustWidthComboBox = True
        Me.txtDatumEnde.Label = "Datum (bis)"
        Me.txtDatumEnde.LabelWidth = 150
        Me.txtDatumEnde.Location = New System.Drawing.Point(6, 90)
        Me.txtDatumEnde.MaxLength = 16
        Me.txtDatumEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.OLEDBConnection = Nothing
        Me.txtDatumEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumEnde.SelectOnFocus = True
        Me.txtDatumEnde.SelectSQL = ""
        Me.txtDatumEnde.Size = New System.Drawing.Size(542, 21)
        Me.txtDatumEnde.TabIndex = 3
        Me.txtDatumEnde.TagExt = Nothing
        Me.txtDatumEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumEnde.TextBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextColor = System.Drawing.Color.Black
        Me.txtDatumEnde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatumEnde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumEnde.Value = ""
        Me.txtDatumEnde.ValueMember = ""
        '
        'txtDatum
        '
        Me.txtDatum.AllowedChars = "0123456789.: "
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = "Datum auswählen..."
        Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatum.ContextMenuInt = Nothing
        Me.txtDatum.DisplayMember = ""
        Me.txtDatum.DisplayText = ""
        Me.txtDatum.DropDownWidth = 80
        Me.txtDatum.EingabeToolTip = ""
        Me.txtDatum.Einheit = "Label1"
        Me.txtDatum.EinheitWidth = 30
        Me.txtDatum.ForeColor = System.Drawing.Color.Coral
        Me.txtDatum.IsButtonEnabled = True
        Me.txtDatum.IsButtonVisible = True
        Me.txtDatum.IsCheckForDistinctValues = True
        Me.txtDatum.IsCheckForListItems = False
        Me.txtDatum.IsDisableEvents = False
        Me.txtDatum.IsEinheitVisible = False
        Me.txtDatum.IsLabelBold = False
        Me.txtDatum.IsLabelVisible = True
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = False
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsShowReadOnlyBackColor = True
        Me.txtDatum.IsSorted = True
        Me.txtDatum.IsUseAdjustWidthComboBox = True
        Me.txtDatum.Label = "Datum"
        Me.txtDatum.LabelWidth = 150
        Me.txtDatum.Location = New System.Drawing.Point(6, 63)
        Me.txtDatum.MaxLength = 16
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(542, 21)
        Me.txtDatum.TabIndex = 2
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'txtKostenMaßnahme
        '
        Me.txtKostenMaßnahme.AllowedChars = "0123456789,"
        Me.txtKostenMaßnahme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKostenMaßnahme.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKostenMaßnahme.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKostenMaßnahme.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKostenMaßnahme.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKostenMaßnahme.ButtonTabStop = False
        Me.txtKostenMaßnahme.ButtonToolTip = ""
        Me.txtKostenMaßnahme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKostenMaßnahme.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKostenMaßnahme.ContextMenuInt = Nothing
        Me.txtKostenMaßnahme.DisplayMember = ""
        Me.txtKostenMaßnahme.DisplayText = ""
        Me.txtKostenMaßnahme.DropDownWidth = 80
        Me.txtKostenMaßnahme.EingabeToolTip = ""
        Me.txtKostenMaßnahme.Einheit = "€"
        Me.txtKostenMaßnahme.EinheitWidth = 15
        Me.txtKostenMaßnahme.ForeColor = System.Drawing.Color.Coral
        Me.txtKostenMaßnahme.IsButtonEnabled = True
        Me.txtKostenMaßnahme.IsButtonVisible = False
        Me.txtKostenMaßnahme.IsCheckForDistinctValues = True
        Me.txtKostenMaßnahme.IsCheckForListItems = False
        Me.txtKostenMaßnahme.IsDisableEvents = False
        Me.txtKostenMaßnahme.IsEinheitVisible = True
        Me.txtKostenMaßnahme.IsLabelBold = False
        Me.txtKostenMaßnahme.IsLabelVisible = True
        Me.txtKostenMaßnahme.IsMultiLine = False
        Me.txtKostenMaßnahme.IsReadOnly = False
        Me.txtKostenMaßnahme.IsShowActiveBackColor = False
        Me.txtKostenMaßnahme.IsShowReadOnlyBackColor = True
        Me.txtKostenMaßnahme.IsSorted = True
        Me.txtKostenMaßnahme.IsUseAdjustWidthComboBox = True
        Me.txtKostenMaßnahme.Label = "Kosten der Maßnahme"
        Me.txtKostenMaßnahme.LabelWidth = 150
        Me.txtKostenMaßnahme.Location = New System.Drawing.Point(6, 147)
        Me.txtKostenMaßnahme.MaxLength = 32767
        Me.txtKostenMaßnahme.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKostenMaßnahme.Name = "txtKostenMaßnahme"
        Me.txtKostenMaßnahme.OLEDBConnection = Nothing
        Me.txtKostenMaßnahme.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKostenMaßnahme.SelectOnFocus = True
        Me.txtKostenMaßnahme.SelectSQL = ""
        Me.txtKostenMaßnahme.Size = New System.Drawing.Size(542, 21)
        Me.txtKostenMaßnahme.TabIndex = 5
        Me.txtKostenMaßnahme.TagExt = Nothing
        Me.txtKostenMaßnahme.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKostenMaßnahme.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKostenMaßnahme.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKostenMaßnahme.TextColor = System.Drawing.Color.Black
        Me.txtKostenMaßnahme.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtKostenMaßnahme.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKostenMaßnahme.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKostenMaßnahme.Value = ""
        Me.txtKostenMaßnahme.ValueMember = ""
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
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(6, 174)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(542, 71)
        Me.txtBemerkung.TabIndex = 6
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.AllowedChars = ""
        Me.txtBeschreibung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeschreibung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeschreibung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeschreibung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBeschreibung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBeschreibung.ButtonTabStop = False
        Me.txtBeschreibung.ButtonToolTip = ""
        Me.txtBeschreibung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeschreibung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBeschreibung.ContextMenuInt = Nothing
        Me.txtBeschreibung.DisplayMember = ""
        Me.txtBeschreibung.DisplayText = ""
        Me.txtBeschreibung.DropDownWidth = 80
        Me.txtBeschreibung.EingabeToolTip = ""
        Me.txtBeschreibung.Einheit = "Label1"
        Me.txtBeschreibung.EinheitWidth = 30
        Me.txtBeschreibung.ForeColor = System.Drawing.Color.Coral
        Me.txtBeschreibung.IsButtonEnabled = True
        Me.txtBeschreibung.IsButtonVisible = False
        Me.txtBeschreibung.IsCheckForDistinctValues = True
        Me.txtBeschreibung.IsCheckForListItems = False
        Me.txtBeschreibung.IsDisableEvents = False
        Me.txtBeschreibung.IsEinheitVisible = False
        Me.txtBeschreibung.IsLabelBold = False
        Me.txtBeschreibung.IsLabelVisible = True
        Me.txtBeschreibung.IsMultiLine = False
        Me.txtBeschreibung.IsReadOnly = False
        Me.txtBeschreibung.IsShowActiveBackColor = False
        Me.txtBeschreibung.IsShowReadOnlyBackColor = True
        Me.txtBeschreibung.IsSorted = True
        Me.txtBeschreibung.IsUseAdjustWidthComboBox = True
        Me.txtBeschreibung.Label = "Bezeichnung"
        Me.txtBeschreibung.LabelWidth = 150
        Me.txtBeschreibung.Location = New System.Drawing.Point(6, 6)
        Me.txtBeschreibung.MaxLength = 32767
        Me.txtBeschreibung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.OLEDBConnection = Nothing
        Me.txtBeschreibung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeschreibung.SelectOnFocus = True
        Me.txtBeschreibung.SelectSQL = ""
        Me.txtBeschreibung.Size = New System.Drawing.Size(542, 21)
        Me.txtBeschreibung.TabIndex = 0
        Me.txtBeschreibung.TagExt = Nothing
        Me.txtBeschreibung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeschreibung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeschreibung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeschreibung.TextColor = System.Drawing.Color.Black
        Me.txtBeschreibung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeschreibung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBeschreibung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeschreibung.Value = ""
        Me.txtBeschreibung.ValueMember = ""
        '
        'KryptonHeaderMain
        '
        Me.KryptonHeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderMain.Name = "KryptonHeaderMain"
        Me.KryptonHeaderMain.Size = New System.Drawing.Size(560, 31)
        Me.KryptonHeaderMain.TabIndex = 19
        Me.KryptonHeaderMain.Values.Description = ""
        Me.KryptonHeaderMain.Values.Heading = "Journaleintrag bearbeiten"
        Me.KryptonHeaderMain.Values.Image = Nothing
        '
        'frmEditJournalItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 606)
        Me.Controls.Add(Me.KryptonPanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.MinimizeBox = False
        Me.Name = "frmEditJournalItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelMain.ResumeLayout(False)
        Me.KryptonPanelMain.PerformLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.KryptonPanelData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBeschreibung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderFiles As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdFiles_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdFiles_SaveZip As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonHeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanelData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FileViewer As NORNERIO.MultiBaseCS.UserControls.FileViewer
    Friend WithEvents cmdFiles_Select As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtKostenMaßnahme As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatumEnde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStatusMaßnahme As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtDetailTyp As NORNERIO.Standard.Controls.FilterTextBox
End Class
