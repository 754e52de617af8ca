Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzAddArt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReferenzAddArt))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtTaxaStatus = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArtenTyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtSecundum = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtArtKuerzel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAutor = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.txtParent = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Schließen"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 253)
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
        Me.FormFooter.Size = New System.Drawing.Size(514, 38)
        Me.FormFooter.TabIndex = 1
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtParent)
        Me.PanelMain.Controls.Add(Me.txtTaxaStatus)
        Me.PanelMain.Controls.Add(Me.txtArtenTyp)
        Me.PanelMain.Controls.Add(Me.txtSecundum)
        Me.PanelMain.Controls.Add(Me.txtArtKuerzel)
        Me.PanelMain.Controls.Add(Me.txtArtDeutsch)
        Me.PanelMain.Controls.Add(Me.txtAutor)
        Me.PanelMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.PanelMain.Controls.Add(Me.HeaderAllgemein)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.PanelMain.Size = New System.Drawing.Size(514, 253)
        Me.PanelMain.TabIndex = 0
        '
        'txtTaxaStatus
        '
        Me.txtTaxaStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTaxaStatus.ButtonTabStop = False
        Me.txtTaxaStatus.ButtonToolTip = "Taxon-Status auswählen..."
        Me.txtTaxaStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTaxaStatus.DataFilter = ""
        Me.txtTaxaStatus.DataTable = Nothing
        Me.txtTaxaStatus.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtTaxaStatus.DisplayMember = ""
        Me.txtTaxaStatus.ExcludeSearchColumns = CType(resources.GetObject("txtTaxaStatus.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTaxaStatus.InfoText = ""
        Me.txtTaxaStatus.IsButtonEnabled = True
        Me.txtTaxaStatus.IsClosePopupIfNone = True
        Me.txtTaxaStatus.IsLabelBold = False
        Me.txtTaxaStatus.IsLabelVisible = True
        Me.txtTaxaStatus.IsOpenPopupIfNone = True
        Me.txtTaxaStatus.IsReadOnly = False
        Me.txtTaxaStatus.IsResetTextOnValidate = True
        Me.txtTaxaStatus.IsShowActiveBackColor = False
        Me.txtTaxaStatus.IsShowAllIfNone = True
        Me.txtTaxaStatus.IsShowAllIfOnlyOneLeft = True
        Me.txtTaxaStatus.IsShowInfoTextTooltip = False
        Me.txtTaxaStatus.IsShowListToolTips = True
        Me.txtTaxaStatus.IsShowReadOnlyBackColor = True
        Me.txtTaxaStatus.IsSorted = True
        Me.txtTaxaStatus.Label = "Taxon-Status"
        Me.txtTaxaStatus.LabelWidth = 160
        Me.txtTaxaStatus.ListTimerInterval = 400
        Me.txtTaxaStatus.ListToolTipsDelay = 1000
        Me.txtTaxaStatus.ListToolTipsPositionDelta_X = 10
        Me.txtTaxaStatus.ListToolTipsPositionDelta_Y = 24
        Me.txtTaxaStatus.Location = New System.Drawing.Point(12, 219)
        Me.txtTaxaStatus.Margin = New System.Windows.Forms.Padding(1)
        Me.txtTaxaStatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTaxaStatus.Name = "txtTaxaStatus"
        Me.txtTaxaStatus.OnlySearchColumns = CType(resources.GetObject("txtTaxaStatus.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtTaxaStatus.OwnerForm = Nothing
        Me.txtTaxaStatus.PopupMinimumWidth = 300
        Me.txtTaxaStatus.SearchInText = True
        Me.txtTaxaStatus.SearchInValueMember = True
        Me.txtTaxaStatus.SearchOnlyDisplayMember = False
        Me.txtTaxaStatus.SelectOnFocus = True
        Me.txtTaxaStatus.Size = New System.Drawing.Size(490, 24)
        Me.txtTaxaStatus.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtTaxaStatus.SortedColumn = ""
        Me.txtTaxaStatus.TabIndex = 6
        Me.txtTaxaStatus.TagExt = Nothing
        Me.txtTaxaStatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTaxaStatus.TextBackColor = System.Drawing.Color.White
        Me.txtTaxaStatus.TextBorderColor = Nothing
        Me.txtTaxaStatus.TextColor = System.Drawing.Color.Black
        Me.txtTaxaStatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTaxaStatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtTaxaStatus.Ticks = CType(0, Long)
        Me.txtTaxaStatus.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtTaxaStatus.Value = ""
        Me.txtTaxaStatus.ValueMember = ""
        Me.txtTaxaStatus.VisibleColumns = CType(resources.GetObject("txtTaxaStatus.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtTaxaStatus.WatermarkText = ""
        '
        'txtArtenTyp
        '
        Me.txtArtenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtenTyp.ButtonTabStop = False
        Me.txtArtenTyp.ButtonToolTip = "Taxon auswählen..."
        Me.txtArtenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtenTyp.DataFilter = ""
        Me.txtArtenTyp.DataTable = Nothing
        Me.txtArtenTyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArtenTyp.DisplayMember = ""
        Me.txtArtenTyp.ExcludeSearchColumns = CType(resources.GetObject("txtArtenTyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.InfoText = ""
        Me.txtArtenTyp.IsButtonEnabled = True
        Me.txtArtenTyp.IsClosePopupIfNone = True
        Me.txtArtenTyp.IsLabelBold = False
        Me.txtArtenTyp.IsLabelVisible = True
        Me.txtArtenTyp.IsOpenPopupIfNone = True
        Me.txtArtenTyp.IsReadOnly = False
        Me.txtArtenTyp.IsResetTextOnValidate = True
        Me.txtArtenTyp.IsShowActiveBackColor = False
        Me.txtArtenTyp.IsShowAllIfNone = True
        Me.txtArtenTyp.IsShowAllIfOnlyOneLeft = True
        Me.txtArtenTyp.IsShowInfoTextTooltip = False
        Me.txtArtenTyp.IsShowListToolTips = True
        Me.txtArtenTyp.IsShowReadOnlyBackColor = True
        Me.txtArtenTyp.IsSorted = True
        Me.txtArtenTyp.Label = "Taxon-Typ"
        Me.txtArtenTyp.LabelWidth = 160
        Me.txtArtenTyp.ListTimerInterval = 400
        Me.txtArtenTyp.ListToolTipsDelay = 1000
        Me.txtArtenTyp.ListToolTipsPositionDelta_X = 10
        Me.txtArtenTyp.ListToolTipsPositionDelta_Y = 24
        Me.txtArtenTyp.Location = New System.Drawing.Point(12, 192)
        Me.txtArtenTyp.Margin = New System.Windows.Forms.Padding(1)
        Me.txtArtenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtenTyp.Name = "txtArtenTyp"
        Me.txtArtenTyp.OnlySearchColumns = CType(resources.GetObject("txtArtenTyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.OwnerForm = Nothing
        Me.txtArtenTyp.PopupMinimumWidth = 300
        Me.txtArtenTyp.SearchInText = True
        Me.txtArtenTyp.SearchInValueMember = True
        Me.txtArtenTyp.SearchOnlyDisplayMember = False
        Me.txtArtenTyp.SelectOnFocus = True
        Me.txtArtenTyp.Size = New System.Drawing.Size(490, 24)
        Me.txtArtenTyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArtenTyp.SortedColumn = ""
        Me.txtArtenTyp.TabIndex = 5
        Me.txtArtenTyp.TagExt = Nothing
        Me.txtArtenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtenTyp.TextBackColor = System.Drawing.Color.White
        Me.txtArtenTyp.TextBorderColor = Nothing
        Me.txtArtenTyp.TextColor = System.Drawing.Color.Black
        Me.txtArtenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtenTyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArtenTyp.Ticks = CType(0, Long)
        Me.txtArtenTyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtArtenTyp.Value = ""
        Me.txtArtenTyp.ValueMember = ""
        Me.txtArtenTyp.VisibleColumns = CType(resources.GetObject("txtArtenTyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArtenTyp.WatermarkText = ""
        '
        'txtSecundum
        '
        Me.txtSecundum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSecundum.ButtonTabStop = False
        Me.txtSecundum.ButtonToolTip = "Secundum auswählen..."
        Me.txtSecundum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSecundum.DataFilter = ""
        Me.txtSecundum.DataTable = Nothing
        Me.txtSecundum.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSecundum.DisplayMember = ""
        Me.txtSecundum.ExcludeSearchColumns = CType(resources.GetObject("txtSecundum.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSecundum.InfoText = ""
        Me.txtSecundum.IsButtonEnabled = True
        Me.txtSecundum.IsClosePopupIfNone = True
        Me.txtSecundum.IsLabelBold = False
        Me.txtSecundum.IsLabelVisible = True
        Me.txtSecundum.IsOpenPopupIfNone = True
        Me.txtSecundum.IsReadOnly = False
        Me.txtSecundum.IsResetTextOnValidate = True
        Me.txtSecundum.IsShowActiveBackColor = False
        Me.txtSecundum.IsShowAllIfNone = True
        Me.txtSecundum.IsShowAllIfOnlyOneLeft = True
        Me.txtSecundum.IsShowInfoTextTooltip = False
        Me.txtSecundum.IsShowListToolTips = True
        Me.txtSecundum.IsShowReadOnlyBackColor = True
        Me.txtSecundum.IsSorted = True
        Me.txtSecundum.Label = "Secundum"
        Me.txtSecundum.LabelWidth = 160
        Me.txtSecundum.ListTimerInterval = 400
        Me.txtSecundum.ListToolTipsDelay = 1000
        Me.txtSecundum.ListToolTipsPositionDelta_X = 10
        Me.txtSecundum.ListToolTipsPositionDelta_Y = 24
        Me.txtSecundum.Location = New System.Drawing.Point(12, 165)
        Me.txtSecundum.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSecundum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSecundum.Name = "txtSecundum"
        Me.txtSecundum.OnlySearchColumns = CType(resources.GetObject("txtSecundum.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSecundum.OwnerForm = Nothing
        Me.txtSecundum.PopupMinimumWidth = 300
        Me.txtSecundum.SearchInText = True
        Me.txtSecundum.SearchInValueMember = True
        Me.txtSecundum.SearchOnlyDisplayMember = False
        Me.txtSecundum.SelectOnFocus = True
        Me.txtSecundum.Size = New System.Drawing.Size(490, 24)
        Me.txtSecundum.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSecundum.SortedColumn = ""
        Me.txtSecundum.TabIndex = 4
        Me.txtSecundum.TagExt = Nothing
        Me.txtSecundum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSecundum.TextBackColor = System.Drawing.Color.White
        Me.txtSecundum.TextBorderColor = Nothing
        Me.txtSecundum.TextColor = System.Drawing.Color.Black
        Me.txtSecundum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSecundum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSecundum.Ticks = CType(0, Long)
        Me.txtSecundum.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtSecundum.Value = ""
        Me.txtSecundum.ValueMember = ""
        Me.txtSecundum.VisibleColumns = CType(resources.GetObject("txtSecundum.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSecundum.WatermarkText = ""
        '
        'txtArtKuerzel
        '
        Me.txtArtKuerzel.AllowedChars = ""
        Me.txtArtKuerzel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArtKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtKuerzel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtArtKuerzel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtArtKuerzel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtArtKuerzel.ButtonImageUser = Nothing
        Me.txtArtKuerzel.ButtonTabStop = False
        Me.txtArtKuerzel.ButtonToolTip = ""
        Me.txtArtKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArtKuerzel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtArtKuerzel.ContextMenuInt = Nothing
        Me.txtArtKuerzel.DisplayMember = ""
        Me.txtArtKuerzel.DisplayText = ""
        Me.txtArtKuerzel.DropDownWidth = 80
        Me.txtArtKuerzel.EingabeToolTip = ""
        Me.txtArtKuerzel.Einheit = "Label1"
        Me.txtArtKuerzel.EinheitWidth = 30
        Me.txtArtKuerzel.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtKuerzel.FileDialog_FilterIndex = 1
        Me.txtArtKuerzel.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtKuerzel.FileDialog_ShowNewFolderButton = True
        Me.txtArtKuerzel.ForeColor = System.Drawing.Color.Coral
        Me.txtArtKuerzel.IsButtonEnabled = True
        Me.txtArtKuerzel.IsButtonVisible = False
        Me.txtArtKuerzel.IsCheckForDistinctValues = True
        Me.txtArtKuerzel.IsCheckForListItems = False
        Me.txtArtKuerzel.IsDisableEvents = False
        Me.txtArtKuerzel.IsEinheitVisible = False
        Me.txtArtKuerzel.IsLabelBold = False
        Me.txtArtKuerzel.IsLabelVisible = True
        Me.txtArtKuerzel.IsMultiLine = False
        Me.txtArtKuerzel.IsReadOnly = False
        Me.txtArtKuerzel.IsShowActiveBackColor = False
        Me.txtArtKuerzel.IsShowReadOnlyBackColor = True
        Me.txtArtKuerzel.IsSorted = True
        Me.txtArtKuerzel.IsUseAdjustWidthComboBox = True
        Me.txtArtKuerzel.Label = "Art Kürzel"
        Me.txtArtKuerzel.LabelWidth = 160
        Me.txtArtKuerzel.Location = New System.Drawing.Point(12, 140)
        Me.txtArtKuerzel.MaxLength = 32767
        Me.txtArtKuerzel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtKuerzel.Name = "txtArtKuerzel"
        Me.txtArtKuerzel.OLEDBConnection = Nothing
        Me.txtArtKuerzel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtKuerzel.SelectOnFocus = True
        Me.txtArtKuerzel.SelectSQL = ""
        Me.txtArtKuerzel.Size = New System.Drawing.Size(490, 21)
        Me.txtArtKuerzel.TabIndex = 3
        Me.txtArtKuerzel.TagExt = Nothing
        Me.txtArtKuerzel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtKuerzel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtKuerzel.TextBackColor = System.Drawing.Color.White
        Me.txtArtKuerzel.TextBorderColor = Nothing
        Me.txtArtKuerzel.TextColor = System.Drawing.Color.Black
        Me.txtArtKuerzel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtKuerzel.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtKuerzel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtKuerzel.Value = ""
        Me.txtArtKuerzel.ValueMember = ""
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
        Me.txtArtDeutsch.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtDeutsch.FileDialog_FilterIndex = 1
        Me.txtArtDeutsch.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtDeutsch.FileDialog_ShowNewFolderButton = True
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
        Me.txtArtDeutsch.IsReadOnly = False
        Me.txtArtDeutsch.IsShowActiveBackColor = False
        Me.txtArtDeutsch.IsShowReadOnlyBackColor = True
        Me.txtArtDeutsch.IsSorted = True
        Me.txtArtDeutsch.IsUseAdjustWidthComboBox = True
        Me.txtArtDeutsch.Label = "Art Deutsch"
        Me.txtArtDeutsch.LabelWidth = 160
        Me.txtArtDeutsch.Location = New System.Drawing.Point(12, 113)
        Me.txtArtDeutsch.MaxLength = 32767
        Me.txtArtDeutsch.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.OLEDBConnection = Nothing
        Me.txtArtDeutsch.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.SelectSQL = ""
        Me.txtArtDeutsch.Size = New System.Drawing.Size(490, 21)
        Me.txtArtDeutsch.TabIndex = 2
        Me.txtArtDeutsch.TagExt = Nothing
        Me.txtArtDeutsch.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtDeutsch.TextBackColor = System.Drawing.Color.White
        Me.txtArtDeutsch.TextBorderColor = Nothing
        Me.txtArtDeutsch.TextColor = System.Drawing.Color.Black
        Me.txtArtDeutsch.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtDeutsch.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtDeutsch.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtDeutsch.Value = ""
        Me.txtArtDeutsch.ValueMember = ""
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
        Me.txtAutor.LabelWidth = 160
        Me.txtAutor.Location = New System.Drawing.Point(12, 86)
        Me.txtAutor.MaxLength = 32767
        Me.txtAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.OLEDBConnection = Nothing
        Me.txtAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.SelectSQL = ""
        Me.txtAutor.Size = New System.Drawing.Size(490, 21)
        Me.txtAutor.TabIndex = 1
        Me.txtAutor.TagExt = Nothing
        Me.txtAutor.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAutor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAutor.TextBackColor = System.Drawing.Color.White
        Me.txtAutor.TextBorderColor = Nothing
        Me.txtAutor.TextColor = System.Drawing.Color.Black
        Me.txtAutor.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAutor.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAutor.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAutor.Value = ""
        Me.txtAutor.ValueMember = ""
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
        Me.txtArtWissenschaftlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtArtWissenschaftlich.FileDialog_FilterIndex = 1
        Me.txtArtWissenschaftlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtArtWissenschaftlich.FileDialog_ShowNewFolderButton = True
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
        Me.txtArtWissenschaftlich.IsReadOnly = False
        Me.txtArtWissenschaftlich.IsShowActiveBackColor = False
        Me.txtArtWissenschaftlich.IsShowReadOnlyBackColor = True
        Me.txtArtWissenschaftlich.IsSorted = True
        Me.txtArtWissenschaftlich.IsUseAdjustWidthComboBox = True
        Me.txtArtWissenschaftlich.Label = "Art Wissenschaftlich"
        Me.txtArtWissenschaftlich.LabelWidth = 160
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(12, 59)
        Me.txtArtWissenschaftlich.MaxLength = 32767
        Me.txtArtWissenschaftlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.OLEDBConnection = Nothing
        Me.txtArtWissenschaftlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.SelectSQL = ""
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(490, 21)
        Me.txtArtWissenschaftlich.TabIndex = 0
        Me.txtArtWissenschaftlich.TagExt = Nothing
        Me.txtArtWissenschaftlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArtWissenschaftlich.TextBackColor = System.Drawing.Color.White
        Me.txtArtWissenschaftlich.TextBorderColor = Nothing
        Me.txtArtWissenschaftlich.TextColor = System.Drawing.Color.Black
        Me.txtArtWissenschaftlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArtWissenschaftlich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtArtWissenschaftlich.Value = ""
        Me.txtArtWissenschaftlich.ValueMember = ""
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        Me.HeaderAllgemein.Size = New System.Drawing.Size(514, 26)
        Me.HeaderAllgemein.TabIndex = 24
        Me.HeaderAllgemein.Values.Description = ""
        Me.HeaderAllgemein.Values.Heading = "Neue Art hinzufügen"
        Me.HeaderAllgemein.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny1.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'txtParent
        '
        Me.txtParent.AllowedChars = ""
        Me.txtParent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtParent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtParent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtParent.BackGroundColor = System.Drawing.Color.Empty
        Me.txtParent.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtParent.ButtonImageUser = Nothing
        Me.txtParent.ButtonTabStop = False
        Me.txtParent.ButtonToolTip = ""
        Me.txtParent.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtParent.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtParent.ContextMenuInt = Nothing
        Me.txtParent.DisplayMember = ""
        Me.txtParent.DisplayText = ""
        Me.txtParent.DropDownWidth = 80
        Me.txtParent.EingabeToolTip = ""
        Me.txtParent.Einheit = "Label1"
        Me.txtParent.EinheitWidth = 30
        Me.txtParent.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtParent.FileDialog_FilterIndex = 1
        Me.txtParent.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtParent.FileDialog_ShowNewFolderButton = True
        Me.txtParent.ForeColor = System.Drawing.Color.Coral
        Me.txtParent.IsButtonEnabled = True
        Me.txtParent.IsButtonVisible = False
        Me.txtParent.IsCheckForDistinctValues = True
        Me.txtParent.IsCheckForListItems = False
        Me.txtParent.IsDisableEvents = False
        Me.txtParent.IsEinheitVisible = False
        Me.txtParent.IsLabelBold = False
        Me.txtParent.IsLabelVisible = True
        Me.txtParent.IsMultiLine = False
        Me.txtParent.IsReadOnly = True
        Me.txtParent.IsShowActiveBackColor = False
        Me.txtParent.IsShowReadOnlyBackColor = True
        Me.txtParent.IsSorted = True
        Me.txtParent.IsUseAdjustWidthComboBox = True
        Me.txtParent.Label = "Elternelement"
        Me.txtParent.LabelWidth = 160
        Me.txtParent.Location = New System.Drawing.Point(12, 32)
        Me.txtParent.MaxLength = 32767
        Me.txtParent.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtParent.Name = "txtParent"
        Me.txtParent.OLEDBConnection = Nothing
        Me.txtParent.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtParent.SelectOnFocus = True
        Me.txtParent.SelectSQL = ""
        Me.txtParent.Size = New System.Drawing.Size(490, 21)
        Me.txtParent.TabIndex = 25
        Me.txtParent.TagExt = Nothing
        Me.txtParent.TextActiveBackColor = System.Drawing.Color.White
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtParent.TextBackColor = System.Drawing.Color.White
        Me.txtParent.TextBorderColor = Nothing
        Me.txtParent.TextColor = System.Drawing.Color.Black
        Me.txtParent.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtParent.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtParent.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtParent.Value = ""
        Me.txtParent.ValueMember = ""
        '
        'frmReferenzAddArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 291)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzAddArt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Taxa hinzufügen"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtArtKuerzel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArtenTyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtSecundum As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtTaxaStatus As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtParent As NORNERIO.Standard.Controls.Eingabe
End Class
End Namespace
