Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateBrief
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateBrief))
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstBriefe = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.lstBriefeChecked = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.chkInsertPointLinks = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseAlternativeAdresse = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkLoeschung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseBrief = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkInsertLebensgeschichte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkErinnerung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkKorrektur = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.HeaderStatus = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonPanelStatus = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtStatus = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonPanelOptionen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.KryptonPanelButton = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdPrint = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanelOptionenRight = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtHinweis = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdressat = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.KryptonPanelOptionenLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkInsertEuringCode = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.HeaderOptionen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonLeiste = New NORNERIO.Standard.Controls.ButtonLeiste()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.KryptonPanelStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelStatus.SuspendLayout()
        CType(Me.KryptonPanelOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelOptionen.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.KryptonPanelButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelButton.SuspendLayout()
        CType(Me.KryptonPanelOptionenRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelOptionenRight.SuspendLayout()
        CType(Me.KryptonPanelOptionenLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelOptionenLeft.SuspendLayout()
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel2.SuspendLayout()
        Me.KryptonSplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(865, 31)
        Me.HeaderMain.TabIndex = 8
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Briefdruck"
        Me.HeaderMain.Values.Image = Nothing
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.lstBriefe)
        Me.KryptonPanel.Controls.Add(Me.lstBriefeChecked)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel.Size = New System.Drawing.Size(547, 257)
        Me.KryptonPanel.TabIndex = 9
        '
        'lstBriefe
        '
        Me.lstBriefe.Location = New System.Drawing.Point(133, 6)
        Me.lstBriefe.Name = "lstBriefe"
        Me.lstBriefe.Size = New System.Drawing.Size(121, 106)
        Me.lstBriefe.TabIndex = 9
        '
        'lstBriefeChecked
        '
        Me.lstBriefeChecked.Location = New System.Drawing.Point(12, 6)
        Me.lstBriefeChecked.Name = "lstBriefeChecked"
        Me.lstBriefeChecked.Size = New System.Drawing.Size(115, 106)
        Me.lstBriefeChecked.TabIndex = 8
        '
        'chkInsertPointLinks
        '
        Me.chkInsertPointLinks.Location = New System.Drawing.Point(9, 86)
        Me.chkInsertPointLinks.Name = "chkInsertPointLinks"
        Me.chkInsertPointLinks.Size = New System.Drawing.Size(193, 20)
        Me.chkInsertPointLinks.TabIndex = 3
        Me.chkInsertPointLinks.Values.Text = "Google-Maps Links hinzufügen"
        '
        'chkUseAlternativeAdresse
        '
        Me.chkUseAlternativeAdresse.Location = New System.Drawing.Point(9, 34)
        Me.chkUseAlternativeAdresse.Name = "chkUseAlternativeAdresse"
        Me.chkUseAlternativeAdresse.Size = New System.Drawing.Size(192, 20)
        Me.chkUseAlternativeAdresse.TabIndex = 1
        Me.chkUseAlternativeAdresse.Values.Text = "Alternative Adresse verwenden "
        '
        'chkLoeschung
        '
        Me.chkLoeschung.Location = New System.Drawing.Point(9, 190)
        Me.chkLoeschung.Name = "chkLoeschung"
        Me.chkLoeschung.Size = New System.Drawing.Size(190, 20)
        Me.chkLoeschung.TabIndex = 7
        Me.chkLoeschung.Values.Text = "Löschungsvermerk hinzufügen"
        '
        'chkUseBrief
        '
        Me.chkUseBrief.Location = New System.Drawing.Point(9, 8)
        Me.chkUseBrief.Name = "chkUseBrief"
        Me.chkUseBrief.Size = New System.Drawing.Size(265, 20)
        Me.chkUseBrief.TabIndex = 0
        Me.chkUseBrief.Values.Text = "Immer Briefausgabe (keine E-Mail erzeugen)"
        '
        'chkInsertLebensgeschichte
        '
        Me.chkInsertLebensgeschichte.Location = New System.Drawing.Point(9, 112)
        Me.chkInsertLebensgeschichte.Name = "chkInsertLebensgeschichte"
        Me.chkInsertLebensgeschichte.Size = New System.Drawing.Size(184, 20)
        Me.chkInsertLebensgeschichte.TabIndex = 4
        Me.chkInsertLebensgeschichte.Values.Text = "Lebensgeschichte hinzufügen"
        '
        'chkErinnerung
        '
        Me.chkErinnerung.Location = New System.Drawing.Point(9, 164)
        Me.chkErinnerung.Name = "chkErinnerung"
        Me.chkErinnerung.Size = New System.Drawing.Size(197, 20)
        Me.chkErinnerung.TabIndex = 6
        Me.chkErinnerung.Values.Text = "Erinnerungsvermerk hinzufügen"
        '
        'chkKorrektur
        '
        Me.chkKorrektur.Location = New System.Drawing.Point(9, 138)
        Me.chkKorrektur.Name = "chkKorrektur"
        Me.chkKorrektur.Size = New System.Drawing.Size(183, 20)
        Me.chkKorrektur.TabIndex = 5
        Me.chkKorrektur.Values.Text = "Korrekturvermerk hinzufügen"
        '
        'HeaderStatus
        '
        Me.HeaderStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderStatus.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderStatus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HeaderStatus.Location = New System.Drawing.Point(0, 0)
        Me.HeaderStatus.Name = "HeaderStatus"
        Me.HeaderStatus.Size = New System.Drawing.Size(315, 22)
        Me.HeaderStatus.TabIndex = 5
        Me.HeaderStatus.Values.Description = ""
        Me.HeaderStatus.Values.Heading = "Informationen zum ausgewählten Brief"
        Me.HeaderStatus.Values.Image = Nothing
        '
        'KryptonPanelStatus
        '
        Me.KryptonPanelStatus.Controls.Add(Me.txtStatus)
        Me.KryptonPanelStatus.Controls.Add(Me.HeaderStatus)
        Me.KryptonPanelStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanelStatus.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanelStatus.Name = "KryptonPanelStatus"
        Me.KryptonPanelStatus.Size = New System.Drawing.Size(315, 257)
        Me.KryptonPanelStatus.TabIndex = 8
        '
        'txtStatus
        '
        Me.txtStatus.AllowedChars = ""
        Me.txtStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStatus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStatus.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Pen: Me.txtStatus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Pen
        Me.txtStatus.ButtonTabStop = False
        Me.txtStatus.ButtonToolTip = ""
        Me.txtStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStatus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStatus.ContextMenuInt = Nothing
        Me.txtStatus.DisplayMember = ""
        Me.txtStatus.DisplayText = ""
        Me.txtStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStatus.DropDownWidth = 80
        Me.txtStatus.EingabeToolTip = ""
        Me.txtStatus.Einheit = "Label1"
        Me.txtStatus.EinheitWidth = 30
        Me.txtStatus.ForeColor = System.Drawing.Color.Coral
        Me.txtStatus.IsButtonEnabled = True
        Me.txtStatus.IsButtonVisible = False
        Me.txtStatus.IsCheckForDistinctValues = True
        Me.txtStatus.IsCheckForListItems = False
        Me.txtStatus.IsDisableEvents = False
        Me.txtStatus.IsEinheitVisible = False
        Me.txtStatus.IsLabelBold = False
        Me.txtStatus.IsLabelVisible = False
        Me.txtStatus.IsMultiLine = True
        Me.txtStatus.IsReadOnly = True
        Me.txtStatus.IsShowActiveBackColor = False
        Me.txtStatus.IsShowReadOnlyBackColor = True
        Me.txtStatus.IsSorted = True
        Me.txtStatus.IsUseAdjustWidthComboBox = True
        Me.txtStatus.Label = "Korrekturhinweis"
        Me.txtStatus.LabelWidth = 130
        Me.txtStatus.Location = New System.Drawing.Point(0, 22)
        Me.txtStatus.MaxLength = 0
        Me.txtStatus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.OLEDBConnection = Nothing
        Me.txtStatus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStatus.SelectOnFocus = True
        Me.txtStatus.SelectSQL = ""
        Me.txtStatus.Size = New System.Drawing.Size(315, 235)
        Me.txtStatus.TabIndex = 4
        Me.txtStatus.TabStop = False
        Me.txtStatus.TagExt = Nothing
        Me.txtStatus.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStatus.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtStatus.TextColor = System.Drawing.Color.Black
        Me.txtStatus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStatus.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtStatus.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStatus.Value = ""
        Me.txtStatus.ValueMember = ""
        '
        'KryptonPanelOptionen
        '
        Me.KryptonPanelOptionen.Controls.Add(Me.TableLayoutPanel)
        Me.KryptonPanelOptionen.Controls.Add(Me.HeaderOptionen)
        Me.KryptonPanelOptionen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanelOptionen.Location = New System.Drawing.Point(0, 315)
        Me.KryptonPanelOptionen.Name = "KryptonPanelOptionen"
        Me.KryptonPanelOptionen.Size = New System.Drawing.Size(865, 253)
        Me.KryptonPanelOptionen.TabIndex = 10
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TableLayoutPanel.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableLayoutPanel.ColumnCount = 3
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 135.0!))
        Me.TableLayoutPanel.Controls.Add(Me.KryptonPanelButton, 2, 0)
        Me.TableLayoutPanel.Controls.Add(Me.KryptonPanelOptionenRight, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.KryptonPanelOptionenLeft, 0, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 22)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 229.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(865, 231)
        Me.TableLayoutPanel.TabIndex = 6
        '
        'KryptonPanelButton
        '
        Me.KryptonPanelButton.Controls.Add(Me.cmdPrint)
        Me.KryptonPanelButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanelButton.Location = New System.Drawing.Point(738, 12)
        Me.KryptonPanelButton.Margin = New System.Windows.Forms.Padding(10)
        Me.KryptonPanelButton.Name = "KryptonPanelButton"
        Me.KryptonPanelButton.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanelButton.Size = New System.Drawing.Size(115, 207)
        Me.KryptonPanelButton.TabIndex = 13
        '
        'cmdPrint
        '
        Me.cmdPrint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdPrint.Location = New System.Drawing.Point(0, 107)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(10)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(115, 100)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Values.Text = ""
        '
        'KryptonPanelOptionenRight
        '
        Me.KryptonPanelOptionenRight.Controls.Add(Me.txtHinweis)
        Me.KryptonPanelOptionenRight.Controls.Add(Me.txtAdressat)
        Me.KryptonPanelOptionenRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanelOptionenRight.Location = New System.Drawing.Point(368, 5)
        Me.KryptonPanelOptionenRight.Name = "KryptonPanelOptionenRight"
        Me.KryptonPanelOptionenRight.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonPanelOptionenRight.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanelOptionenRight.Size = New System.Drawing.Size(355, 221)
        Me.KryptonPanelOptionenRight.TabIndex = 10
        '
        'txtHinweis
        '
        Me.txtHinweis.AllowedChars = ""
        Me.txtHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtHinweis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHinweis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHinweis.BackGroundColor = System.Drawing.Color.Empty
        ' set aside: Eingabe.eButtonImage has no Pen: Me.txtHinweis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Pen
        Me.txtHinweis.ButtonTabStop = False
        Me.txtHinweis.ButtonToolTip = ""
        Me.txtHinweis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHinweis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtHinweis.ContextMenuInt = Nothing
        Me.txtHinweis.DisplayMember = ""
        Me.txtHinweis.DisplayText = ""
        Me.txtHinweis.DropDownWidth = 80
        Me.txtHinweis.EingabeToolTip = ""
        Me.txtHinweis.Einheit = "Label1"
        Me.txtHinweis.EinheitWidth = 30
        Me.txtHinweis.ForeColor = System.Drawing.Color.Coral
        Me.txtHinweis.IsButtonEnabled = True
        Me.txtHinweis.IsButtonVisible = False
        Me.txtHinweis.IsCheckForDistinctValues = True
        Me.txtHinweis.IsCheckForListItems = False
        Me.txtHinweis.IsDisableEvents = False
        Me.txtHinweis.IsEinheitVisible = False
        Me.txtHinweis.IsLabelBold = False
        Me.txtHinweis.IsLabelVisible = True
        Me.txtHinweis.IsMultiLine = True
        Me.txtHinweis.IsReadOnly = False
        Me.txtHinweis.IsShowActiveBackColor = False
        Me.txtHinweis.IsShowReadOnlyBackColor = True
        Me.txtHinweis.IsSorted = True
        Me.txtHinweis.IsUseAdjustWidthComboBox = True
        Me.txtHinweis.Label = "Hinweise"
        Me.txtHinweis.LabelWidth = 100
        Me.txtHinweis.Location = New System.Drawing.Point(8, 35)
        Me.txtHinweis.MaxLength = 0
        Me.txtHinweis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHinweis.Name = "txtHinweis"
        Me.txtHinweis.OLEDBConnection = Nothing
        Me.txtHinweis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHinweis.SelectOnFocus = True
        Me.txtHinweis.SelectSQL = ""
        Me.txtHinweis.Size = New System.Drawing.Size(339, 178)
        Me.txtHinweis.TabIndex = 1
        Me.txtHinweis.TagExt = Nothing
        Me.txtHinweis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHinweis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHinweis.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtHinweis.TextColor = System.Drawing.Color.Black
        Me.txtHinweis.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHinweis.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHinweis.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHinweis.Value = ""
        Me.txtHinweis.ValueMember = ""
        '
        'txtAdressat
        '
        Me.txtAdressat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdressat.ButtonTabStop = False
        Me.txtAdressat.ButtonToolTip = ""
        Me.txtAdressat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdressat.DataFilter = ""
        Me.txtAdressat.DataTable = Nothing
        ' set aside: FilterTextBox.eDataTableModus has no Other: Me.txtAdressat.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Other
        Me.txtAdressat.DisplayMember = ""
        Me.txtAdressat.ExcludeSearchColumns = CType(resources.GetObject("txtAdressat.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressat.InfoText = ""
        Me.txtAdressat.IsButtonEnabled = True
        Me.txtAdressat.IsClosePopupIfNone = True
        Me.txtAdressat.IsLabelBold = False
        Me.txtAdressat.IsLabelVisible = True
        Me.txtAdressat.IsOpenPopupIfNone = True
        Me.txtAdressat.IsReadOnly = False
        Me.txtAdressat.IsResetTextOnValidate = True
        Me.txtAdressat.IsShowActiveBackColor = False
        Me.txtAdressat.IsShowAllIfNone = True
        Me.txtAdressat.IsShowAllIfOnlyOneLeft = False
        Me.txtAdressat.IsShowInfoTextTooltip = False
        Me.txtAdressat.IsShowListToolTips = True
        Me.txtAdressat.IsShowReadOnlyBackColor = True
        Me.txtAdressat.IsSorted = True
        Me.txtAdressat.Label = "Adressat"
        Me.txtAdressat.LabelWidth = 100
        Me.txtAdressat.ListTimerInterval = 200
        Me.txtAdressat.ListToolTipsDelay = 1000
        Me.txtAdressat.ListToolTipsPositionDelta_X = 10
        Me.txtAdressat.ListToolTipsPositionDelta_Y = 24
        Me.txtAdressat.Location = New System.Drawing.Point(8, 8)
        Me.txtAdressat.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAdressat.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdressat.Name = "txtAdressat"
        Me.txtAdressat.OnlySearchColumns = CType(resources.GetObject("txtAdressat.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressat.OwnerForm = Nothing
        Me.txtAdressat.PopupMinimumWidth = 300
        Me.txtAdressat.SearchInText = True
        Me.txtAdressat.SearchInValueMember = True
        Me.txtAdressat.SearchOnlyDisplayMember = False
        Me.txtAdressat.SelectOnFocus = True
        Me.txtAdressat.Size = New System.Drawing.Size(338, 21)
        Me.txtAdressat.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtAdressat.SortedColumn = ""
        Me.txtAdressat.TabIndex = 0
        Me.txtAdressat.TagExt = Nothing
        Me.txtAdressat.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdressat.TextBackColor = System.Drawing.Color.White
        Me.txtAdressat.TextColor = System.Drawing.Color.Black
        Me.txtAdressat.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAdressat.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAdressat.Ticks = CType(0, Long)
        Me.txtAdressat.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtAdressat.Value = ""
        Me.txtAdressat.ValueMember = ""
        Me.txtAdressat.VisibleColumns = CType(resources.GetObject("txtAdressat.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtAdressat.WatermarkText = ""
        '
        'KryptonPanelOptionenLeft
        '
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkInsertEuringCode)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkInsertPointLinks)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkUseBrief)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkUseAlternativeAdresse)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkKorrektur)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkLoeschung)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkErinnerung)
        Me.KryptonPanelOptionenLeft.Controls.Add(Me.chkInsertLebensgeschichte)
        Me.KryptonPanelOptionenLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanelOptionenLeft.Location = New System.Drawing.Point(5, 5)
        Me.KryptonPanelOptionenLeft.Name = "KryptonPanelOptionenLeft"
        Me.KryptonPanelOptionenLeft.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonPanelOptionenLeft.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanelOptionenLeft.Size = New System.Drawing.Size(355, 221)
        Me.KryptonPanelOptionenLeft.TabIndex = 9
        '
        'chkInsertEuringCode
        '
        Me.chkInsertEuringCode.Location = New System.Drawing.Point(9, 60)
        Me.chkInsertEuringCode.Name = "chkInsertEuringCode"
        Me.chkInsertEuringCode.Size = New System.Drawing.Size(193, 20)
        Me.chkInsertEuringCode.TabIndex = 2
        Me.chkInsertEuringCode.Values.Text = "Euring 2000+ Code hinzufügen"
        '
        'HeaderOptionen
        '
        Me.HeaderOptionen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderOptionen.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOptionen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.HeaderOptionen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderOptionen.Name = "HeaderOptionen"
        Me.HeaderOptionen.Size = New System.Drawing.Size(865, 22)
        Me.HeaderOptionen.TabIndex = 5
        Me.HeaderOptionen.Values.Description = ""
        Me.HeaderOptionen.Values.Heading = "Einstellungen"
        Me.HeaderOptionen.Values.Image = Nothing
        '
        'KryptonSplitContainer
        '
        Me.KryptonSplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer.IsSplitterFixed = True
        Me.KryptonSplitContainer.Location = New System.Drawing.Point(0, 58)
        Me.KryptonSplitContainer.Name = "KryptonSplitContainer"
        '
        'KryptonSplitContainer.Panel1
        '
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.KryptonPanel)
        '
        'KryptonSplitContainer.Panel2
        '
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.KryptonPanelStatus)
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(865, 257)
        Me.KryptonSplitContainer.SplitterDistance = 547
        Me.KryptonSplitContainer.SplitterWidth = 3
        Me.KryptonSplitContainer.TabIndex = 9
        '
        'ButtonLeiste
        '
        Me.ButtonLeiste.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonLeiste.Location = New System.Drawing.Point(0, 31)
        Me.ButtonLeiste.MaximumSize = New System.Drawing.Size(2000, 27)
        Me.ButtonLeiste.MinimumSize = New System.Drawing.Size(25, 27)
        Me.ButtonLeiste.Name = "ButtonLeiste"
        Me.ButtonLeiste.Size = New System.Drawing.Size(865, 27)
        Me.ButtonLeiste.TabIndex = 7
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
        Me.FormFooter.HelpButtonText = "&Vorschau anzeigen"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 568)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Druck starten"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(865, 38)
        Me.FormFooter.TabIndex = 4
        '
        'frmCreateBrief
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 606)
        Me.Controls.Add(Me.KryptonSplitContainer)
        Me.Controls.Add(Me.ButtonLeiste)
        Me.Controls.Add(Me.KryptonPanelOptionen)
        Me.Controls.Add(Me.HeaderMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateBrief"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.KryptonPanelStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelStatus.ResumeLayout(False)
        Me.KryptonPanelStatus.PerformLayout()
        CType(Me.KryptonPanelOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelOptionen.ResumeLayout(False)
        Me.KryptonPanelOptionen.PerformLayout()
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.KryptonPanelButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelButton.ResumeLayout(False)
        CType(Me.KryptonPanelOptionenRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelOptionenRight.ResumeLayout(False)
        CType(Me.KryptonPanelOptionenLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelOptionenLeft.ResumeLayout(False)
        Me.KryptonPanelOptionenLeft.PerformLayout()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkInsertLebensgeschichte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkKorrektur As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseBrief As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkErinnerung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents HeaderStatus As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtStatus As Standard.Controls.Eingabe
    Friend WithEvents txtHinweis As Standard.Controls.Eingabe
    Friend WithEvents chkLoeschung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtAdressat As Standard.Controls.FilterTextBox
    Friend WithEvents ButtonLeiste As Standard.Controls.ButtonLeiste
    Friend WithEvents KryptonPanelStatus As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkUseAlternativeAdresse As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkInsertPointLinks As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonPanelOptionen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonPanelOptionenRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanelOptionenLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderOptionen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdPrint As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstBriefeChecked As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents KryptonPanelButton As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstBriefe As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents chkInsertEuringCode As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
End Namespace
