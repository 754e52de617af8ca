<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddFFHBeobachtung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddFFHBeobachtung))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblGenauigkeit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnzahlGenauigkeit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.Anzahl = New NORNERIO.MultiBaseCS.UserControls.Anzahl()
        Me.lblAnzahlWeiblich = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzahlMaennlich = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblJahr = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblArt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtMonat = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblNachweistyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblVerhalten = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblReproduktion = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDetails = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDetails = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblEinheit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtEinheit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.PanelDatum = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtDatum = New ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox()
        Me.cmdDatum = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.PanelData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelData.SuspendLayout()
        CType(Me.PanelDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDatum.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.PanelData)
        Me.KryptonPanel.Controls.Add(Me.PanelDatum)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel.Size = New System.Drawing.Size(650, 518)
        Me.KryptonPanel.TabIndex = 0
        '
        'PanelData
        '
        Me.PanelData.Controls.Add(Me.lblGenauigkeit)
        Me.PanelData.Controls.Add(Me.txtAnzahlGenauigkeit)
        Me.PanelData.Controls.Add(Me.Anzahl)
        Me.PanelData.Controls.Add(Me.lblAnzahlWeiblich)
        Me.PanelData.Controls.Add(Me.txtAnzahlWeiblich)
        Me.PanelData.Controls.Add(Me.lblAnzahlMaennlich)
        Me.PanelData.Controls.Add(Me.txtAnzahlMaennlich)
        Me.PanelData.Controls.Add(Me.txtArt)
        Me.PanelData.Controls.Add(Me.lblJahr)
        Me.PanelData.Controls.Add(Me.lblArt)
        Me.PanelData.Controls.Add(Me.txtMonat)
        Me.PanelData.Controls.Add(Me.txtNachweistyp)
        Me.PanelData.Controls.Add(Me.lblHerkunft)
        Me.PanelData.Controls.Add(Me.lblNachweistyp)
        Me.PanelData.Controls.Add(Me.txtHerkunft)
        Me.PanelData.Controls.Add(Me.txtVerhalten)
        Me.PanelData.Controls.Add(Me.lblBeobachter)
        Me.PanelData.Controls.Add(Me.lblVerhalten)
        Me.PanelData.Controls.Add(Me.txtBeobachter)
        Me.PanelData.Controls.Add(Me.txtReproduktion)
        Me.PanelData.Controls.Add(Me.lblBemerkung)
        Me.PanelData.Controls.Add(Me.lblReproduktion)
        Me.PanelData.Controls.Add(Me.txtBemerkung)
        Me.PanelData.Controls.Add(Me.txtDetails)
        Me.PanelData.Controls.Add(Me.lblAnzahl)
        Me.PanelData.Controls.Add(Me.lblDetails)
        Me.PanelData.Controls.Add(Me.lblEinheit)
        Me.PanelData.Controls.Add(Me.txtEinheit)
        Me.PanelData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelData.Location = New System.Drawing.Point(0, 30)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelData.Size = New System.Drawing.Size(650, 488)
        Me.PanelData.TabIndex = 2
        '
        'lblGenauigkeit
        '
        Me.lblGenauigkeit.Location = New System.Drawing.Point(12, 200)
        Me.lblGenauigkeit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGenauigkeit.Name = "lblGenauigkeit"
        Me.lblGenauigkeit.Size = New System.Drawing.Size(76, 20)
        Me.lblGenauigkeit.TabIndex = 40
        Me.lblGenauigkeit.Values.Text = "Genauigkeit"
        '
        'txtAnzahlGenauigkeit
        '
        Me.txtAnzahlGenauigkeit.AccessibleName = "Beobachter"
        Me.txtAnzahlGenauigkeit.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtAnzahlGenauigkeit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlGenauigkeit.ButtonTabStop = False
        Me.txtAnzahlGenauigkeit.ButtonToolTip = "Qualität suchen..."
        Me.txtAnzahlGenauigkeit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlGenauigkeit.DataFilter = ""
        Me.txtAnzahlGenauigkeit.DataTable = Nothing
        Me.txtAnzahlGenauigkeit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtAnzahlGenauigkeit.DisplayMember = ""
        Me.txtAnzahlGenauigkeit.ExcludeSearchColumns = CType(resources.GetObject("txtAnzahlGenauigkeit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnzahlGenauigkeit.InfoText = ""
        Me.txtAnzahlGenauigkeit.IsButtonEnabled = True
        Me.txtAnzahlGenauigkeit.IsClosePopupIfNone = True
        Me.txtAnzahlGenauigkeit.IsLabelBold = False
        Me.txtAnzahlGenauigkeit.IsLabelVisible = False
        Me.txtAnzahlGenauigkeit.IsOpenPopupIfNone = True
        Me.txtAnzahlGenauigkeit.IsReadOnly = False
        Me.txtAnzahlGenauigkeit.IsResetTextOnValidate = True
        Me.txtAnzahlGenauigkeit.IsShowActiveBackColor = False
        Me.txtAnzahlGenauigkeit.IsShowAllIfNone = True
        Me.txtAnzahlGenauigkeit.IsShowAllIfOnlyOneLeft = False
        Me.txtAnzahlGenauigkeit.IsShowInfoTextTooltip = False
        Me.txtAnzahlGenauigkeit.IsShowListToolTips = True
        Me.txtAnzahlGenauigkeit.IsShowReadOnlyBackColor = True
        Me.txtAnzahlGenauigkeit.IsSorted = True
        Me.txtAnzahlGenauigkeit.Label = "Beobachter"
        Me.txtAnzahlGenauigkeit.LabelWidth = 80
        Me.txtAnzahlGenauigkeit.ListTimerInterval = 200
        Me.txtAnzahlGenauigkeit.ListToolTipsDelay = 1000
        Me.txtAnzahlGenauigkeit.ListToolTipsPositionDelta_X = 10
        Me.txtAnzahlGenauigkeit.ListToolTipsPositionDelta_Y = 24
        Me.txtAnzahlGenauigkeit.Location = New System.Drawing.Point(148, 199)
        Me.txtAnzahlGenauigkeit.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAnzahlGenauigkeit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlGenauigkeit.Name = "txtAnzahlGenauigkeit"
        Me.txtAnzahlGenauigkeit.OnlySearchColumns = CType(resources.GetObject("txtAnzahlGenauigkeit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnzahlGenauigkeit.OwnerForm = Nothing
        Me.txtAnzahlGenauigkeit.PopupMinimumWidth = 300
        Me.txtAnzahlGenauigkeit.SearchInText = True
        Me.txtAnzahlGenauigkeit.SearchInValueMember = True
        Me.txtAnzahlGenauigkeit.SearchOnlyDisplayMember = False
        Me.txtAnzahlGenauigkeit.SelectOnFocus = True
        Me.txtAnzahlGenauigkeit.Size = New System.Drawing.Size(491, 21)
        Me.txtAnzahlGenauigkeit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAnzahlGenauigkeit.SortedColumn = ""
        Me.txtAnzahlGenauigkeit.TabIndex = 10
        Me.txtAnzahlGenauigkeit.TagExt = Nothing
        Me.txtAnzahlGenauigkeit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlGenauigkeit.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlGenauigkeit.TextBorderColor = Nothing
        Me.txtAnzahlGenauigkeit.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlGenauigkeit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlGenauigkeit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlGenauigkeit.Ticks = CType(0, Long)
        Me.txtAnzahlGenauigkeit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtAnzahlGenauigkeit.Value = ""
        Me.txtAnzahlGenauigkeit.ValueMember = ""
        Me.txtAnzahlGenauigkeit.VisibleColumns = CType(resources.GetObject("txtAnzahlGenauigkeit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAnzahlGenauigkeit.WatermarkText = ""
        '
        'Anzahl
        '
        Me.Anzahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Anzahl.AnzahlMax = Nothing
        Me.Anzahl.AnzahlMin = Nothing
        Me.Anzahl.ID_GenauigkeitAnzahl = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGenauigkeit_Anzahl.Keine_Angaben
        Me.Anzahl.IsButtonEnabled = True
        Me.Anzahl.IsReadOnly = False
        Me.Anzahl.IsShowActiveField = False
        Me.Anzahl.Location = New System.Drawing.Point(148, 174)
        Me.Anzahl.Margin = New System.Windows.Forms.Padding(2)
        Me.Anzahl.Name = "Anzahl"
        Me.Anzahl.Size = New System.Drawing.Size(491, 21)
        Me.Anzahl.TabIndex = 9
        Me.Anzahl.TextActiveBackColor = System.Drawing.Color.Empty
        Me.Anzahl.TextBackColor = System.Drawing.Color.Empty
        Me.Anzahl.TextBorderColor = Nothing
        '
        'lblAnzahlWeiblich
        '
        Me.lblAnzahlWeiblich.Location = New System.Drawing.Point(13, 275)
        Me.lblAnzahlWeiblich.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahlWeiblich.Name = "lblAnzahlWeiblich"
        Me.lblAnzahlWeiblich.Size = New System.Drawing.Size(95, 20)
        Me.lblAnzahlWeiblich.TabIndex = 37
        Me.lblAnzahlWeiblich.Values.Text = "Anzahl weiblich"
        '
        'txtAnzahlWeiblich
        '
        Me.txtAnzahlWeiblich.AccessibleName = "Label1"
        Me.txtAnzahlWeiblich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlWeiblich.AllowedChars = "1234567890"
        Me.txtAnzahlWeiblich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlWeiblich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlWeiblich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlWeiblich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlWeiblich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlWeiblich.ButtonImageUser = Nothing
        Me.txtAnzahlWeiblich.ButtonTabStop = False
        Me.txtAnzahlWeiblich.ButtonToolTip = ""
        Me.txtAnzahlWeiblich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlWeiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahlWeiblich.ContextMenuInt = Nothing
        Me.txtAnzahlWeiblich.DisplayMember = ""
        Me.txtAnzahlWeiblich.DisplayText = ""
        Me.txtAnzahlWeiblich.DropDownWidth = 80
        Me.txtAnzahlWeiblich.EingabeToolTip = ""
        Me.txtAnzahlWeiblich.Einheit = "Label1"
        Me.txtAnzahlWeiblich.EinheitWidth = 30
        Me.txtAnzahlWeiblich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlWeiblich.FileDialog_FilterIndex = 1
        Me.txtAnzahlWeiblich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlWeiblich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlWeiblich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlWeiblich.IsButtonEnabled = True
        Me.txtAnzahlWeiblich.IsButtonVisible = False
        Me.txtAnzahlWeiblich.IsCheckForDistinctValues = True
        Me.txtAnzahlWeiblich.IsCheckForListItems = False
        Me.txtAnzahlWeiblich.IsDisableEvents = False
        Me.txtAnzahlWeiblich.IsEinheitVisible = False
        Me.txtAnzahlWeiblich.IsLabelBold = False
        Me.txtAnzahlWeiblich.IsLabelVisible = False
        Me.txtAnzahlWeiblich.IsMultiLine = False
        Me.txtAnzahlWeiblich.IsReadOnly = False
        Me.txtAnzahlWeiblich.IsShowActiveBackColor = False
        Me.txtAnzahlWeiblich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlWeiblich.IsSorted = False
        Me.txtAnzahlWeiblich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlWeiblich.Label = "Label1"
        Me.txtAnzahlWeiblich.LabelWidth = 120
        Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(148, 274)
        Me.txtAnzahlWeiblich.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAnzahlWeiblich.MaxLength = 32767
        Me.txtAnzahlWeiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        Me.txtAnzahlWeiblich.OLEDBConnection = Nothing
        Me.txtAnzahlWeiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlWeiblich.SelectOnFocus = True
        Me.txtAnzahlWeiblich.SelectSQL = ""
        Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(491, 21)
        Me.txtAnzahlWeiblich.TabIndex = 13
        Me.txtAnzahlWeiblich.TagExt = Nothing
        Me.txtAnzahlWeiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlWeiblich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextBorderColor = Nothing
        Me.txtAnzahlWeiblich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlWeiblich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlWeiblich.Value = ""
        Me.txtAnzahlWeiblich.ValueMember = ""
        '
        'lblAnzahlMaennlich
        '
        Me.lblAnzahlMaennlich.Location = New System.Drawing.Point(12, 250)
        Me.lblAnzahlMaennlich.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahlMaennlich.Name = "lblAnzahlMaennlich"
        Me.lblAnzahlMaennlich.Size = New System.Drawing.Size(100, 20)
        Me.lblAnzahlMaennlich.TabIndex = 35
        Me.lblAnzahlMaennlich.Values.Text = "Anzahl männlich"
        '
        'txtAnzahlMaennlich
        '
        Me.txtAnzahlMaennlich.AccessibleName = "Label1"
        Me.txtAnzahlMaennlich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaennlich.AllowedChars = "1234567890"
        Me.txtAnzahlMaennlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaennlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaennlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaennlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaennlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaennlich.ButtonImageUser = Nothing
        Me.txtAnzahlMaennlich.ButtonTabStop = False
        Me.txtAnzahlMaennlich.ButtonToolTip = ""
        Me.txtAnzahlMaennlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahlMaennlich.ContextMenuInt = Nothing
        Me.txtAnzahlMaennlich.DisplayMember = ""
        Me.txtAnzahlMaennlich.DisplayText = ""
        Me.txtAnzahlMaennlich.DropDownWidth = 80
        Me.txtAnzahlMaennlich.EingabeToolTip = ""
        Me.txtAnzahlMaennlich.Einheit = "Label1"
        Me.txtAnzahlMaennlich.EinheitWidth = 30
        Me.txtAnzahlMaennlich.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaennlich.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaennlich.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaennlich.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaennlich.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaennlich.IsButtonEnabled = True
        Me.txtAnzahlMaennlich.IsButtonVisible = False
        Me.txtAnzahlMaennlich.IsCheckForDistinctValues = True
        Me.txtAnzahlMaennlich.IsCheckForListItems = False
        Me.txtAnzahlMaennlich.IsDisableEvents = False
        Me.txtAnzahlMaennlich.IsEinheitVisible = False
        Me.txtAnzahlMaennlich.IsLabelBold = False
        Me.txtAnzahlMaennlich.IsLabelVisible = False
        Me.txtAnzahlMaennlich.IsMultiLine = False
        Me.txtAnzahlMaennlich.IsReadOnly = False
        Me.txtAnzahlMaennlich.IsShowActiveBackColor = False
        Me.txtAnzahlMaennlich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaennlich.IsSorted = False
        Me.txtAnzahlMaennlich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaennlich.Label = "Label1"
        Me.txtAnzahlMaennlich.LabelWidth = 120
        Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(148, 249)
        Me.txtAnzahlMaennlich.Margin = New System.Windows.Forms.Padding(2)
        Me.txtAnzahlMaennlich.MaxLength = 32767
        Me.txtAnzahlMaennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        Me.txtAnzahlMaennlich.OLEDBConnection = Nothing
        Me.txtAnzahlMaennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaennlich.SelectOnFocus = True
        Me.txtAnzahlMaennlich.SelectSQL = ""
        Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(491, 21)
        Me.txtAnzahlMaennlich.TabIndex = 12
        Me.txtAnzahlMaennlich.TagExt = Nothing
        Me.txtAnzahlMaennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaennlich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextBorderColor = Nothing
        Me.txtAnzahlMaennlich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaennlich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaennlich.Value = ""
        Me.txtAnzahlMaennlich.ValueMember = ""
        '
        'txtArt
        '
        Me.txtArt.AccessibleName = "Beobachter"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArt.BackColor = System.Drawing.Color.White
        Me.txtArt.ButtonTabStop = False
        Me.txtArt.ButtonToolTip = "Art suchen..."
        Me.txtArt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtArt.DataFilter = ""
        Me.txtArt.DataTable = Nothing
        Me.txtArt.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtArt.DisplayMember = ""
        Me.txtArt.ExcludeSearchColumns = CType(resources.GetObject("txtArt.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.InfoText = ""
        Me.txtArt.IsButtonEnabled = True
        Me.txtArt.IsClosePopupIfNone = True
        Me.txtArt.IsLabelBold = False
        Me.txtArt.IsLabelVisible = False
        Me.txtArt.IsOpenPopupIfNone = True
        Me.txtArt.IsReadOnly = False
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.IsShowActiveBackColor = False
        Me.txtArt.IsShowAllIfNone = True
        Me.txtArt.IsShowAllIfOnlyOneLeft = False
        Me.txtArt.IsShowInfoTextTooltip = False
        Me.txtArt.IsShowListToolTips = True
        Me.txtArt.IsShowReadOnlyBackColor = True
        Me.txtArt.IsSorted = True
        Me.txtArt.Label = "Beobachter"
        Me.txtArt.LabelWidth = 80
        Me.txtArt.ListTimerInterval = 400
        Me.txtArt.ListToolTipsDelay = 1000
        Me.txtArt.ListToolTipsPositionDelta_X = 10
        Me.txtArt.ListToolTipsPositionDelta_Y = 24
        Me.txtArt.Location = New System.Drawing.Point(148, 74)
        Me.txtArt.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.OnlySearchColumns = CType(resources.GetObject("txtArt.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.OwnerForm = Nothing
        Me.txtArt.PopupMinimumWidth = 300
        Me.txtArt.SearchInText = True
        Me.txtArt.SearchInValueMember = True
        Me.txtArt.SearchOnlyDisplayMember = False
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(491, 21)
        Me.txtArt.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtArt.SortedColumn = ""
        Me.txtArt.TabIndex = 5
        Me.txtArt.TagExt = Nothing
        Me.txtArt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtArt.TextBackColor = System.Drawing.Color.White
        Me.txtArt.TextBorderColor = Nothing
        Me.txtArt.TextColor = System.Drawing.Color.Black
        Me.txtArt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtArt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtArt.Ticks = CType(0, Long)
        Me.txtArt.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtArt.Value = ""
        Me.txtArt.ValueMember = ""
        Me.txtArt.VisibleColumns = CType(resources.GetObject("txtArt.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtArt.WatermarkText = ""
        '
        'lblJahr
        '
        Me.lblJahr.Location = New System.Drawing.Point(12, 1)
        Me.lblJahr.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblJahr.Name = "lblJahr"
        Me.lblJahr.Size = New System.Drawing.Size(73, 20)
        Me.lblJahr.TabIndex = 33
        Me.lblJahr.Values.Text = "Monat/Jahr"
        '
        'lblArt
        '
        Me.lblArt.Location = New System.Drawing.Point(13, 75)
        Me.lblArt.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblArt.Name = "lblArt"
        Me.lblArt.Size = New System.Drawing.Size(27, 20)
        Me.lblArt.TabIndex = 10
        Me.lblArt.Values.Text = "Art"
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleName = "Monat/Jahr"
        Me.txtMonat.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMonat.AllowedChars = ""
        Me.txtMonat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMonat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMonat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMonat.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMonat.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMonat.ButtonImageUser = Nothing
        Me.txtMonat.ButtonTabStop = False
        Me.txtMonat.ButtonToolTip = ""
        Me.txtMonat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMonat.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMonat.ContextMenuInt = Nothing
        Me.txtMonat.DisplayMember = ""
        Me.txtMonat.DisplayText = ""
        Me.txtMonat.DropDownWidth = 80
        Me.txtMonat.EingabeToolTip = ""
        Me.txtMonat.Einheit = "Label1"
        Me.txtMonat.EinheitWidth = 30
        Me.txtMonat.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMonat.FileDialog_FilterIndex = 1
        Me.txtMonat.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMonat.FileDialog_ShowNewFolderButton = True
        Me.txtMonat.ForeColor = System.Drawing.Color.Coral
        Me.txtMonat.IsButtonEnabled = True
        Me.txtMonat.IsButtonVisible = False
        Me.txtMonat.IsCheckForDistinctValues = True
        Me.txtMonat.IsCheckForListItems = False
        Me.txtMonat.IsDisableEvents = False
        Me.txtMonat.IsEinheitVisible = False
        Me.txtMonat.IsLabelBold = False
        Me.txtMonat.IsLabelVisible = False
        Me.txtMonat.IsMultiLine = False
        Me.txtMonat.IsReadOnly = False
        Me.txtMonat.IsShowActiveBackColor = False
        Me.txtMonat.IsShowReadOnlyBackColor = True
        Me.txtMonat.IsSorted = True
        Me.txtMonat.IsUseAdjustWidthComboBox = True
        Me.txtMonat.Label = "Monat/Jahr"
        Me.txtMonat.LabelWidth = 120
        Me.txtMonat.Location = New System.Drawing.Point(148, 0)
        Me.txtMonat.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMonat.MaxLength = 32767
        Me.txtMonat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.OLEDBConnection = Nothing
        Me.txtMonat.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMonat.SelectOnFocus = True
        Me.txtMonat.SelectSQL = ""
        Me.txtMonat.Size = New System.Drawing.Size(491, 21)
        Me.txtMonat.TabIndex = 2
        Me.txtMonat.TagExt = Nothing
        Me.txtMonat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMonat.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMonat.TextBackColor = System.Drawing.Color.White
        Me.txtMonat.TextBorderColor = Nothing
        Me.txtMonat.TextColor = System.Drawing.Color.Black
        Me.txtMonat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMonat.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMonat.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMonat.Value = ""
        Me.txtMonat.ValueMember = ""
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleName = "Beobachter"
        Me.txtNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweistyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachweistyp.ButtonTabStop = False
        Me.txtNachweistyp.ButtonToolTip = "Nachweistyp suchen..."
        Me.txtNachweistyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNachweistyp.DataFilter = ""
        Me.txtNachweistyp.DataTable = Nothing
        Me.txtNachweistyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtNachweistyp.DisplayMember = ""
        Me.txtNachweistyp.ExcludeSearchColumns = CType(resources.GetObject("txtNachweistyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.InfoText = ""
        Me.txtNachweistyp.IsButtonEnabled = True
        Me.txtNachweistyp.IsClosePopupIfNone = True
        Me.txtNachweistyp.IsLabelBold = False
        Me.txtNachweistyp.IsLabelVisible = False
        Me.txtNachweistyp.IsOpenPopupIfNone = True
        Me.txtNachweistyp.IsReadOnly = False
        Me.txtNachweistyp.IsResetTextOnValidate = True
        Me.txtNachweistyp.IsShowActiveBackColor = False
        Me.txtNachweistyp.IsShowAllIfNone = True
        Me.txtNachweistyp.IsShowAllIfOnlyOneLeft = False
        Me.txtNachweistyp.IsShowInfoTextTooltip = False
        Me.txtNachweistyp.IsShowListToolTips = True
        Me.txtNachweistyp.IsShowReadOnlyBackColor = True
        Me.txtNachweistyp.IsSorted = True
        Me.txtNachweistyp.Label = "Beobachter"
        Me.txtNachweistyp.LabelWidth = 80
        Me.txtNachweistyp.ListTimerInterval = 400
        Me.txtNachweistyp.ListToolTipsDelay = 1000
        Me.txtNachweistyp.ListToolTipsPositionDelta_X = 10
        Me.txtNachweistyp.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweistyp.Location = New System.Drawing.Point(148, 99)
        Me.txtNachweistyp.Margin = New System.Windows.Forms.Padding(2)
        Me.txtNachweistyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.OnlySearchColumns = CType(resources.GetObject("txtNachweistyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.OwnerForm = Nothing
        Me.txtNachweistyp.PopupMinimumWidth = 300
        Me.txtNachweistyp.SearchInText = True
        Me.txtNachweistyp.SearchInValueMember = True
        Me.txtNachweistyp.SearchOnlyDisplayMember = False
        Me.txtNachweistyp.SelectOnFocus = True
        Me.txtNachweistyp.Size = New System.Drawing.Size(491, 21)
        Me.txtNachweistyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweistyp.SortedColumn = ""
        Me.txtNachweistyp.TabIndex = 6
        Me.txtNachweistyp.TagExt = Nothing
        Me.txtNachweistyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBorderColor = Nothing
        Me.txtNachweistyp.TextColor = System.Drawing.Color.Black
        Me.txtNachweistyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachweistyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachweistyp.Ticks = CType(0, Long)
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtNachweistyp.Value = ""
        Me.txtNachweistyp.ValueMember = ""
        Me.txtNachweistyp.VisibleColumns = CType(resources.GetObject("txtNachweistyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.WatermarkText = ""
        '
        'lblHerkunft
        '
        Me.lblHerkunft.Location = New System.Drawing.Point(12, 50)
        Me.lblHerkunft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerkunft.Name = "lblHerkunft"
        Me.lblHerkunft.Size = New System.Drawing.Size(58, 20)
        Me.lblHerkunft.TabIndex = 31
        Me.lblHerkunft.Values.Text = "Herkunft"
        '
        'lblNachweistyp
        '
        Me.lblNachweistyp.Location = New System.Drawing.Point(13, 100)
        Me.lblNachweistyp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNachweistyp.Name = "lblNachweistyp"
        Me.lblNachweistyp.Size = New System.Drawing.Size(80, 20)
        Me.lblNachweistyp.TabIndex = 12
        Me.lblNachweistyp.Values.Text = "Nachweistyp"
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Beobachter"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Nachweistyp suchen..."
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtHerkunft.DisplayMember = ""
        Me.txtHerkunft.ExcludeSearchColumns = CType(resources.GetObject("txtHerkunft.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.InfoText = ""
        Me.txtHerkunft.IsButtonEnabled = True
        Me.txtHerkunft.IsClosePopupIfNone = True
        Me.txtHerkunft.IsLabelBold = False
        Me.txtHerkunft.IsLabelVisible = False
        Me.txtHerkunft.IsOpenPopupIfNone = True
        Me.txtHerkunft.IsReadOnly = False
        Me.txtHerkunft.IsResetTextOnValidate = True
        Me.txtHerkunft.IsShowActiveBackColor = False
        Me.txtHerkunft.IsShowAllIfNone = True
        Me.txtHerkunft.IsShowAllIfOnlyOneLeft = False
        Me.txtHerkunft.IsShowInfoTextTooltip = False
        Me.txtHerkunft.IsShowListToolTips = True
        Me.txtHerkunft.IsShowReadOnlyBackColor = True
        Me.txtHerkunft.IsSorted = True
        Me.txtHerkunft.Label = "Beobachter"
        Me.txtHerkunft.LabelWidth = 80
        Me.txtHerkunft.ListTimerInterval = 400
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(148, 49)
        Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(2)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(491, 21)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 4
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = CType(0, Long)
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'txtVerhalten
        '
        Me.txtVerhalten.AccessibleName = "Quelle"
        Me.txtVerhalten.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerhalten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerhalten.ButtonTabStop = False
        Me.txtVerhalten.ButtonToolTip = "Verhalten suchen..."
        Me.txtVerhalten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerhalten.DataFilter = ""
        Me.txtVerhalten.DataTable = Nothing
        Me.txtVerhalten.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerhalten.DisplayMember = ""
        Me.txtVerhalten.ExcludeSearchColumns = CType(resources.GetObject("txtVerhalten.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.InfoText = ""
        Me.txtVerhalten.IsButtonEnabled = True
        Me.txtVerhalten.IsClosePopupIfNone = True
        Me.txtVerhalten.IsLabelBold = False
        Me.txtVerhalten.IsLabelVisible = False
        Me.txtVerhalten.IsOpenPopupIfNone = True
        Me.txtVerhalten.IsReadOnly = False
        Me.txtVerhalten.IsResetTextOnValidate = True
        Me.txtVerhalten.IsShowActiveBackColor = False
        Me.txtVerhalten.IsShowAllIfNone = True
        Me.txtVerhalten.IsShowAllIfOnlyOneLeft = False
        Me.txtVerhalten.IsShowInfoTextTooltip = False
        Me.txtVerhalten.IsShowListToolTips = True
        Me.txtVerhalten.IsShowReadOnlyBackColor = True
        Me.txtVerhalten.IsSorted = True
        Me.txtVerhalten.Label = "Quelle"
        Me.txtVerhalten.LabelWidth = 80
        Me.txtVerhalten.ListTimerInterval = 400
        Me.txtVerhalten.ListToolTipsDelay = 1000
        Me.txtVerhalten.ListToolTipsPositionDelta_X = 10
        Me.txtVerhalten.ListToolTipsPositionDelta_Y = 24
        Me.txtVerhalten.Location = New System.Drawing.Point(148, 124)
        Me.txtVerhalten.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVerhalten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.OnlySearchColumns = CType(resources.GetObject("txtVerhalten.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.OwnerForm = Nothing
        Me.txtVerhalten.PopupMinimumWidth = 300
        Me.txtVerhalten.SearchInText = True
        Me.txtVerhalten.SearchInValueMember = True
        Me.txtVerhalten.SearchOnlyDisplayMember = False
        Me.txtVerhalten.SelectOnFocus = True
        Me.txtVerhalten.Size = New System.Drawing.Size(491, 21)
        Me.txtVerhalten.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerhalten.SortedColumn = ""
        Me.txtVerhalten.TabIndex = 7
        Me.txtVerhalten.TagExt = Nothing
        Me.txtVerhalten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerhalten.TextBackColor = System.Drawing.Color.White
        Me.txtVerhalten.TextBorderColor = Nothing
        Me.txtVerhalten.TextColor = System.Drawing.Color.Black
        Me.txtVerhalten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerhalten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerhalten.Ticks = CType(0, Long)
        Me.txtVerhalten.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtVerhalten.Value = ""
        Me.txtVerhalten.ValueMember = ""
        Me.txtVerhalten.VisibleColumns = CType(resources.GetObject("txtVerhalten.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.WatermarkText = ""
        '
        'lblBeobachter
        '
        Me.lblBeobachter.Location = New System.Drawing.Point(12, 25)
        Me.lblBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBeobachter.Name = "lblBeobachter"
        Me.lblBeobachter.Size = New System.Drawing.Size(72, 20)
        Me.lblBeobachter.TabIndex = 29
        Me.lblBeobachter.Values.Text = "Beobachter"
        '
        'lblVerhalten
        '
        Me.lblVerhalten.Location = New System.Drawing.Point(12, 125)
        Me.lblVerhalten.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblVerhalten.Name = "lblVerhalten"
        Me.lblVerhalten.Size = New System.Drawing.Size(63, 20)
        Me.lblVerhalten.TabIndex = 14
        Me.lblVerhalten.Values.Text = "Verhalten"
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeobachter.BackColor = System.Drawing.Color.White
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = "Art suchen..."
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.DataFilter = ""
        Me.txtBeobachter.DataTable = Nothing
        Me.txtBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.ExcludeSearchColumns = CType(resources.GetObject("txtBeobachter.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.InfoText = ""
        Me.txtBeobachter.IsButtonEnabled = True
        Me.txtBeobachter.IsClosePopupIfNone = True
        Me.txtBeobachter.IsLabelBold = False
        Me.txtBeobachter.IsLabelVisible = False
        Me.txtBeobachter.IsOpenPopupIfNone = True
        Me.txtBeobachter.IsReadOnly = False
        Me.txtBeobachter.IsResetTextOnValidate = True
        Me.txtBeobachter.IsShowActiveBackColor = False
        Me.txtBeobachter.IsShowAllIfNone = True
        Me.txtBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.txtBeobachter.IsShowInfoTextTooltip = False
        Me.txtBeobachter.IsShowListToolTips = True
        Me.txtBeobachter.IsShowReadOnlyBackColor = True
        Me.txtBeobachter.IsSorted = True
        Me.txtBeobachter.Label = "Beobachter"
        Me.txtBeobachter.LabelWidth = 80
        Me.txtBeobachter.ListTimerInterval = 400
        Me.txtBeobachter.ListToolTipsDelay = 1000
        Me.txtBeobachter.ListToolTipsPositionDelta_X = 10
        Me.txtBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.txtBeobachter.Location = New System.Drawing.Point(148, 24)
        Me.txtBeobachter.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OnlySearchColumns = CType(resources.GetObject("txtBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.OwnerForm = Nothing
        Me.txtBeobachter.PopupMinimumWidth = 300
        Me.txtBeobachter.SearchInText = True
        Me.txtBeobachter.SearchInValueMember = True
        Me.txtBeobachter.SearchOnlyDisplayMember = False
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.Size = New System.Drawing.Size(491, 21)
        Me.txtBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeobachter.SortedColumn = ""
        Me.txtBeobachter.TabIndex = 3
        Me.txtBeobachter.TagExt = Nothing
        Me.txtBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBackColor = System.Drawing.Color.White
        Me.txtBeobachter.TextBorderColor = Nothing
        Me.txtBeobachter.TextColor = System.Drawing.Color.Black
        Me.txtBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeobachter.Ticks = CType(0, Long)
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        Me.txtBeobachter.VisibleColumns = CType(resources.GetObject("txtBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.WatermarkText = ""
        '
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleName = "Reproduktion"
        Me.txtReproduktion.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtReproduktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReproduktion.ButtonTabStop = False
        Me.txtReproduktion.ButtonToolTip = "Reproduktionsstatus suchen..."
        Me.txtReproduktion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReproduktion.DataFilter = ""
        Me.txtReproduktion.DataTable = Nothing
        Me.txtReproduktion.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtReproduktion.DisplayMember = ""
        Me.txtReproduktion.ExcludeSearchColumns = CType(resources.GetObject("txtReproduktion.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.InfoText = ""
        Me.txtReproduktion.IsButtonEnabled = True
        Me.txtReproduktion.IsClosePopupIfNone = True
        Me.txtReproduktion.IsLabelBold = False
        Me.txtReproduktion.IsLabelVisible = False
        Me.txtReproduktion.IsOpenPopupIfNone = True
        Me.txtReproduktion.IsReadOnly = False
        Me.txtReproduktion.IsResetTextOnValidate = True
        Me.txtReproduktion.IsShowActiveBackColor = False
        Me.txtReproduktion.IsShowAllIfNone = True
        Me.txtReproduktion.IsShowAllIfOnlyOneLeft = False
        Me.txtReproduktion.IsShowInfoTextTooltip = False
        Me.txtReproduktion.IsShowListToolTips = True
        Me.txtReproduktion.IsShowReadOnlyBackColor = True
        Me.txtReproduktion.IsSorted = True
        Me.txtReproduktion.Label = "Reproduktion"
        Me.txtReproduktion.LabelWidth = 80
        Me.txtReproduktion.ListTimerInterval = 400
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(148, 149)
        Me.txtReproduktion.Margin = New System.Windows.Forms.Padding(2)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Nothing
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(491, 21)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 8
        Me.txtReproduktion.TagExt = Nothing
        Me.txtReproduktion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBackColor = System.Drawing.Color.White
        Me.txtReproduktion.TextBorderColor = Nothing
        Me.txtReproduktion.TextColor = System.Drawing.Color.Black
        Me.txtReproduktion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReproduktion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReproduktion.Ticks = CType(0, Long)
        Me.txtReproduktion.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtReproduktion.Value = ""
        Me.txtReproduktion.ValueMember = ""
        Me.txtReproduktion.VisibleColumns = CType(resources.GetObject("txtReproduktion.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.WatermarkText = ""
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Location = New System.Drawing.Point(12, 326)
        Me.lblBemerkung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(73, 20)
        Me.lblBemerkung.TabIndex = 27
        Me.lblBemerkung.Tag = "0"
        Me.lblBemerkung.Values.Text = "Bemerkung"
        '
        'lblReproduktion
        '
        Me.lblReproduktion.Location = New System.Drawing.Point(13, 150)
        Me.lblReproduktion.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblReproduktion.Name = "lblReproduktion"
        Me.lblReproduktion.Size = New System.Drawing.Size(85, 20)
        Me.lblReproduktion.TabIndex = 16
        Me.lblReproduktion.Values.Text = "Reproduktion"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = "Label1"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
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
        Me.txtBemerkung.IsLabelVisible = False
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Label1"
        Me.txtBemerkung.LabelWidth = 120
        Me.txtBemerkung.Location = New System.Drawing.Point(149, 324)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(490, 111)
        Me.txtBemerkung.TabIndex = 15
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextBorderColor = Nothing
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'txtDetails
        '
        Me.txtDetails.AccessibleName = "Label1"
        Me.txtDetails.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDetails.AllowedChars = ""
        Me.txtDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDetails.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDetails.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDetails.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDetails.ButtonImageUser = Nothing
        Me.txtDetails.ButtonTabStop = False
        Me.txtDetails.ButtonToolTip = ""
        Me.txtDetails.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDetails.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDetails.ContextMenuInt = Nothing
        Me.txtDetails.DisplayMember = ""
        Me.txtDetails.DisplayText = ""
        Me.txtDetails.DropDownWidth = 80
        Me.txtDetails.EingabeToolTip = ""
        Me.txtDetails.Einheit = "Label1"
        Me.txtDetails.EinheitWidth = 30
        Me.txtDetails.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDetails.FileDialog_FilterIndex = 1
        Me.txtDetails.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDetails.FileDialog_ShowNewFolderButton = True
        Me.txtDetails.ForeColor = System.Drawing.Color.Coral
        Me.txtDetails.IsButtonEnabled = True
        Me.txtDetails.IsButtonVisible = False
        Me.txtDetails.IsCheckForDistinctValues = True
        Me.txtDetails.IsCheckForListItems = False
        Me.txtDetails.IsDisableEvents = False
        Me.txtDetails.IsEinheitVisible = False
        Me.txtDetails.IsLabelBold = False
        Me.txtDetails.IsLabelVisible = False
        Me.txtDetails.IsMultiLine = False
        Me.txtDetails.IsReadOnly = False
        Me.txtDetails.IsShowActiveBackColor = False
        Me.txtDetails.IsShowReadOnlyBackColor = True
        Me.txtDetails.IsSorted = True
        Me.txtDetails.IsUseAdjustWidthComboBox = True
        Me.txtDetails.Label = "Label1"
        Me.txtDetails.LabelWidth = 120
        Me.txtDetails.Location = New System.Drawing.Point(148, 299)
        Me.txtDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDetails.MaxLength = 32767
        Me.txtDetails.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.OLEDBConnection = Nothing
        Me.txtDetails.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDetails.SelectOnFocus = True
        Me.txtDetails.SelectSQL = ""
        Me.txtDetails.Size = New System.Drawing.Size(491, 21)
        Me.txtDetails.TabIndex = 14
        Me.txtDetails.TagExt = Nothing
        Me.txtDetails.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDetails.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDetails.TextBackColor = System.Drawing.Color.White
        Me.txtDetails.TextBorderColor = Nothing
        Me.txtDetails.TextColor = System.Drawing.Color.Black
        Me.txtDetails.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDetails.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDetails.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDetails.Value = ""
        Me.txtDetails.ValueMember = ""
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(13, 175)
        Me.lblAnzahl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(47, 20)
        Me.lblAnzahl.TabIndex = 19
        Me.lblAnzahl.Values.Text = "Anzahl"
        '
        'lblDetails
        '
        Me.lblDetails.Location = New System.Drawing.Point(12, 300)
        Me.lblDetails.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(108, 20)
        Me.lblDetails.TabIndex = 25
        Me.lblDetails.Values.Text = "Details zur Anzahl"
        '
        'lblEinheit
        '
        Me.lblEinheit.Location = New System.Drawing.Point(12, 225)
        Me.lblEinheit.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblEinheit.Name = "lblEinheit"
        Me.lblEinheit.Size = New System.Drawing.Size(47, 20)
        Me.lblEinheit.TabIndex = 20
        Me.lblEinheit.Values.Text = "Einheit"
        '
        'txtEinheit
        '
        Me.txtEinheit.AccessibleName = "Beobachter"
        Me.txtEinheit.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtEinheit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEinheit.ButtonTabStop = False
        Me.txtEinheit.ButtonToolTip = "Einheit suchen..."
        Me.txtEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEinheit.DataFilter = ""
        Me.txtEinheit.DataTable = Nothing
        Me.txtEinheit.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtEinheit.DisplayMember = ""
        Me.txtEinheit.ExcludeSearchColumns = CType(resources.GetObject("txtEinheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.InfoText = ""
        Me.txtEinheit.IsButtonEnabled = True
        Me.txtEinheit.IsClosePopupIfNone = True
        Me.txtEinheit.IsLabelBold = False
        Me.txtEinheit.IsLabelVisible = False
        Me.txtEinheit.IsOpenPopupIfNone = True
        Me.txtEinheit.IsReadOnly = False
        Me.txtEinheit.IsResetTextOnValidate = True
        Me.txtEinheit.IsShowActiveBackColor = False
        Me.txtEinheit.IsShowAllIfNone = True
        Me.txtEinheit.IsShowAllIfOnlyOneLeft = False
        Me.txtEinheit.IsShowInfoTextTooltip = False
        Me.txtEinheit.IsShowListToolTips = True
        Me.txtEinheit.IsShowReadOnlyBackColor = True
        Me.txtEinheit.IsSorted = True
        Me.txtEinheit.Label = "Beobachter"
        Me.txtEinheit.LabelWidth = 80
        Me.txtEinheit.ListTimerInterval = 400
        Me.txtEinheit.ListToolTipsDelay = 1000
        Me.txtEinheit.ListToolTipsPositionDelta_X = 10
        Me.txtEinheit.ListToolTipsPositionDelta_Y = 24
        Me.txtEinheit.Location = New System.Drawing.Point(148, 224)
        Me.txtEinheit.Margin = New System.Windows.Forms.Padding(2)
        Me.txtEinheit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.OnlySearchColumns = CType(resources.GetObject("txtEinheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.OwnerForm = Nothing
        Me.txtEinheit.PopupMinimumWidth = 300
        Me.txtEinheit.SearchInText = True
        Me.txtEinheit.SearchInValueMember = True
        Me.txtEinheit.SearchOnlyDisplayMember = False
        Me.txtEinheit.SelectOnFocus = True
        Me.txtEinheit.Size = New System.Drawing.Size(491, 21)
        Me.txtEinheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEinheit.SortedColumn = ""
        Me.txtEinheit.TabIndex = 11
        Me.txtEinheit.TagExt = Nothing
        Me.txtEinheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBorderColor = Nothing
        Me.txtEinheit.TextColor = System.Drawing.Color.Black
        Me.txtEinheit.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEinheit.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEinheit.Ticks = CType(0, Long)
        Me.txtEinheit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtEinheit.Value = ""
        Me.txtEinheit.ValueMember = ""
        Me.txtEinheit.VisibleColumns = CType(resources.GetObject("txtEinheit.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.WatermarkText = ""
        '
        'PanelDatum
        '
        Me.PanelDatum.Controls.Add(Me.txtDatum)
        Me.PanelDatum.Controls.Add(Me.cmdDatum)
        Me.PanelDatum.Controls.Add(Me.lblDatum)
        Me.PanelDatum.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDatum.Location = New System.Drawing.Point(0, 6)
        Me.PanelDatum.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.PanelDatum.Name = "PanelDatum"
        Me.PanelDatum.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelDatum.Size = New System.Drawing.Size(650, 24)
        Me.PanelDatum.TabIndex = 1
        '
        'txtDatum
        '
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.Location = New System.Drawing.Point(147, 0)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.txtDatum.Mask = "00/00/0000"
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(455, 23)
        Me.txtDatum.TabIndex = 0
        Me.txtDatum.Text = "  .  ."
        '
        'cmdDatum
        '
        Me.cmdDatum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDatum.Location = New System.Drawing.Point(608, 0)
        Me.cmdDatum.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cmdDatum.Name = "cmdDatum"
        Me.cmdDatum.Size = New System.Drawing.Size(30, 20)
        Me.cmdDatum.TabIndex = 1
        Me.cmdDatum.TabStop = False
        Me.cmdDatum.Tag = ""
        Me.cmdDatum.Values.Text = "..."
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(13, 0)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 8
        Me.lblDatum.Values.Text = "Datum"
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 511)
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
        Me.FormFooter.Size = New System.Drawing.Size(650, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(650, 31)
        Me.KryptonHeader.TabIndex = 38
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "FFH-Beobachtung erfassen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'frmAddFFHBeobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 549)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.KryptonHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddFFHBeobachtung"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.PanelData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelData.ResumeLayout(False)
        Me.PanelData.PerformLayout()
        CType(Me.PanelDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDatum.ResumeLayout(False)
        Me.PanelDatum.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents cmdDatum As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtDatum As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
    Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblArt As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblNachweistyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtVerhalten As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblVerhalten As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblReproduktion As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblEinheit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblAnzahl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtEinheit As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtDetails As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblDetails As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblBemerkung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblHerkunft As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblJahr As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtMonat As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblAnzahlWeiblich As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtAnzahlWeiblich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblAnzahlMaennlich As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtAnzahlMaennlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelDatum As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Anzahl As NORNERIO.MultiBaseCS.UserControls.Anzahl
    Friend WithEvents lblGenauigkeit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtAnzahlGenauigkeit As NORNERIO.Standard.Controls.FilterTextBox
End Class
