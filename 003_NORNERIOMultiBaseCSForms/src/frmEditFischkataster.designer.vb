Imports System.ComponentModel
Imports System.Xml.Serialization
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditFischkataster))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panMainCenter = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.HeaderDatenGruppe = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.panMainLeft = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderDatenBeobachtung = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtAnzahlGesamtAdultJuvenil = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahlGesamt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGrenzlaenge = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMasseKgGesamt = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdLock = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.tlpAnzahl = New System.Windows.Forms.TableLayoutPanel()
        Me.txtAnzahl_100 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_70_80 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_60_70 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_90_100 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_80_90 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_45_50 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_40_45 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_55_60 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_50_55 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_37 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_36 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_40 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_38 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_39 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_34 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_35 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_31 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_33 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_32 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_29 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_30 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_26 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_27 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_25 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_28 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_21 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_24 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_23 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_22 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_19 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_20 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_15 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_16 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_18 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_17 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_13 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_11 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_12 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_14 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_10 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_05 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_06 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_09 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_08 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_07 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_04 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_03 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_02 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAnzahl_01 = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderAnzahlen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdFanglisteClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelFangliste = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelBemerkungIntern = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ChartControl = New Syncfusion.Windows.Forms.Chart.ChartControl()
        Me.HeaderVerteilung = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdBemerkungDummy = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        CType(Me.panMainCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMainCenter.SuspendLayout()
        CType(Me.panMainLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMainLeft.SuspendLayout()
        Me.tlpAnzahl.SuspendLayout()
        CType(Me.PanelFangliste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFangliste.SuspendLayout()
        CType(Me.PanelBemerkungIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBemerkungIntern.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 717)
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
        Me.FormFooter.Size = New System.Drawing.Size(853, 38)
        Me.FormFooter.TabIndex = 1
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.tlpMain)
        Me.PanelMain.Controls.Add(Me.HeaderMain)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelMain.Size = New System.Drawing.Size(853, 244)
        Me.PanelMain.TabIndex = 2
        '
        'tlpMain
        '
        Me.tlpMain.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpMain.Controls.Add(Me.panMainCenter, 1, 0)
        Me.tlpMain.Controls.Add(Me.panMainLeft, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 31)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.Padding = New System.Windows.Forms.Padding(5)
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 202.0!))
        Me.tlpMain.Size = New System.Drawing.Size(853, 213)
        Me.tlpMain.TabIndex = 12
        '
        'panMainCenter
        '
        Me.panMainCenter.AutoScroll = True
        Me.panMainCenter.AutoScrollMinSize = New System.Drawing.Size(0, 195)
        Me.panMainCenter.Controls.Add(Me.txtVerhalten)
        Me.panMainCenter.Controls.Add(Me.txtBemerkung)
        Me.panMainCenter.Controls.Add(Me.txtReproduktion)
        Me.panMainCenter.Controls.Add(Me.HeaderDatenGruppe)
        Me.panMainCenter.Controls.Add(Me.txtQualitaet)
        Me.panMainCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMainCenter.Location = New System.Drawing.Point(430, 9)
        Me.panMainCenter.Name = "panMainCenter"
        Me.panMainCenter.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panMainCenter.Size = New System.Drawing.Size(414, 195)
        Me.panMainCenter.TabIndex = 1
        '
        'txtVerhalten
        '
        Me.txtVerhalten.AccessibleName = "Verhalten"
        Me.txtVerhalten.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerhalten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerhalten.BackColor = System.Drawing.Color.White
        Me.txtVerhalten.ButtonTabStop = False
        Me.txtVerhalten.ButtonToolTip = "Verhalten auswählen"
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
        Me.txtVerhalten.IsLabelVisible = True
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
        Me.txtVerhalten.Label = "Verhalten"
        Me.txtVerhalten.LabelWidth = 130
        Me.txtVerhalten.ListTimerInterval = 200
        Me.txtVerhalten.ListToolTipsDelay = 1000
        Me.txtVerhalten.ListToolTipsPositionDelta_X = 10
        Me.txtVerhalten.ListToolTipsPositionDelta_Y = 24
        Me.txtVerhalten.Location = New System.Drawing.Point(9, 28)
        Me.txtVerhalten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.OnlySearchColumns = CType(resources.GetObject("txtVerhalten.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerhalten.OwnerForm = Nothing
        Me.txtVerhalten.PopupMinimumWidth = 300
        Me.txtVerhalten.SearchInText = True
        Me.txtVerhalten.SearchInValueMember = True
        Me.txtVerhalten.SearchOnlyDisplayMember = False
        Me.txtVerhalten.SelectOnFocus = True
        Me.txtVerhalten.Size = New System.Drawing.Size(402, 21)
        Me.txtVerhalten.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerhalten.SortedColumn = ""
        Me.txtVerhalten.TabIndex = 5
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
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = "Bemerkung"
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
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "kg"
        Me.txtBemerkung.EinheitWidth = 25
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
        Me.txtBemerkung.LabelWidth = 130
        Me.txtBemerkung.Location = New System.Drawing.Point(9, 109)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(402, 75)
        Me.txtBemerkung.TabIndex = 0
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
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleName = "Reproduktion"
        Me.txtReproduktion.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtReproduktion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReproduktion.BackColor = System.Drawing.Color.White
        Me.txtReproduktion.ButtonTabStop = True
        Me.txtReproduktion.ButtonToolTip = "Reproduktion auswählen"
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
        Me.txtReproduktion.IsLabelVisible = True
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
        Me.txtReproduktion.LabelWidth = 130
        Me.txtReproduktion.ListTimerInterval = 200
        Me.txtReproduktion.ListToolTipsDelay = 1000
        Me.txtReproduktion.ListToolTipsPositionDelta_X = 10
        Me.txtReproduktion.ListToolTipsPositionDelta_Y = 24
        Me.txtReproduktion.Location = New System.Drawing.Point(9, 82)
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.OnlySearchColumns = CType(resources.GetObject("txtReproduktion.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtReproduktion.OwnerForm = Nothing
        Me.txtReproduktion.PopupMinimumWidth = 300
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.SearchInValueMember = True
        Me.txtReproduktion.SearchOnlyDisplayMember = False
        Me.txtReproduktion.SelectOnFocus = True
        Me.txtReproduktion.Size = New System.Drawing.Size(402, 21)
        Me.txtReproduktion.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtReproduktion.SortedColumn = ""
        Me.txtReproduktion.TabIndex = 7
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
        'HeaderDatenGruppe
        '
        Me.HeaderDatenGruppe.AllowButtonSpecToolTips = True
        Me.HeaderDatenGruppe.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderDatenGruppe.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderDatenGruppe.Location = New System.Drawing.Point(0, 0)
        Me.HeaderDatenGruppe.Name = "HeaderDatenGruppe"
        Me.HeaderDatenGruppe.Size = New System.Drawing.Size(414, 22)
        Me.HeaderDatenGruppe.TabIndex = 5
        Me.HeaderDatenGruppe.Values.Description = ""
        Me.HeaderDatenGruppe.Values.Heading = "Weitere Daten"
        Me.HeaderDatenGruppe.Values.Image = Nothing
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtQualitaet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQualitaet.BackColor = System.Drawing.Color.White
        Me.txtQualitaet.ButtonTabStop = False
        Me.txtQualitaet.ButtonToolTip = "Qualität auswählen"
        Me.txtQualitaet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtQualitaet.DataFilter = ""
        Me.txtQualitaet.DataTable = Nothing
        Me.txtQualitaet.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtQualitaet.DisplayMember = ""
        Me.txtQualitaet.ExcludeSearchColumns = CType(resources.GetObject("txtQualitaet.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.InfoText = ""
        Me.txtQualitaet.IsButtonEnabled = True
        Me.txtQualitaet.IsClosePopupIfNone = True
        Me.txtQualitaet.IsLabelBold = False
        Me.txtQualitaet.IsLabelVisible = True
        Me.txtQualitaet.IsOpenPopupIfNone = True
        Me.txtQualitaet.IsReadOnly = False
        Me.txtQualitaet.IsResetTextOnValidate = True
        Me.txtQualitaet.IsShowActiveBackColor = False
        Me.txtQualitaet.IsShowAllIfNone = True
        Me.txtQualitaet.IsShowAllIfOnlyOneLeft = False
        Me.txtQualitaet.IsShowInfoTextTooltip = False
        Me.txtQualitaet.IsShowListToolTips = True
        Me.txtQualitaet.IsShowReadOnlyBackColor = True
        Me.txtQualitaet.IsSorted = True
        Me.txtQualitaet.Label = "Qualität"
        Me.txtQualitaet.LabelWidth = 130
        Me.txtQualitaet.ListTimerInterval = 200
        Me.txtQualitaet.ListToolTipsDelay = 1000
        Me.txtQualitaet.ListToolTipsPositionDelta_X = 10
        Me.txtQualitaet.ListToolTipsPositionDelta_Y = 24
        Me.txtQualitaet.Location = New System.Drawing.Point(9, 55)
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.OnlySearchColumns = CType(resources.GetObject("txtQualitaet.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.OwnerForm = Nothing
        Me.txtQualitaet.PopupMinimumWidth = 300
        Me.txtQualitaet.SearchInText = True
        Me.txtQualitaet.SearchInValueMember = True
        Me.txtQualitaet.SearchOnlyDisplayMember = False
        Me.txtQualitaet.SelectOnFocus = True
        Me.txtQualitaet.Size = New System.Drawing.Size(402, 21)
        Me.txtQualitaet.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtQualitaet.SortedColumn = ""
        Me.txtQualitaet.TabIndex = 6
        Me.txtQualitaet.TagExt = Nothing
        Me.txtQualitaet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtQualitaet.TextBackColor = System.Drawing.Color.White
        Me.txtQualitaet.TextBorderColor = Nothing
        Me.txtQualitaet.TextColor = System.Drawing.Color.Black
        Me.txtQualitaet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtQualitaet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtQualitaet.Ticks = CType(0, Long)
        Me.txtQualitaet.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtQualitaet.Value = ""
        Me.txtQualitaet.ValueMember = ""
        Me.txtQualitaet.VisibleColumns = CType(resources.GetObject("txtQualitaet.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtQualitaet.WatermarkText = ""
        '
        'panMainLeft
        '
        Me.panMainLeft.AutoScroll = True
        Me.panMainLeft.AutoScrollMinSize = New System.Drawing.Size(0, 195)
        Me.panMainLeft.Controls.Add(Me.txtAnzahlWeiblich)
        Me.panMainLeft.Controls.Add(Me.txtAnzahlMaennlich)
        Me.panMainLeft.Controls.Add(Me.HeaderDatenBeobachtung)
        Me.panMainLeft.Controls.Add(Me.txtAnzahlGesamtAdultJuvenil)
        Me.panMainLeft.Controls.Add(Me.txtAnzahlGesamt)
        Me.panMainLeft.Controls.Add(Me.txtGrenzlaenge)
        Me.panMainLeft.Controls.Add(Me.txtMasseKgGesamt)
        Me.panMainLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMainLeft.Location = New System.Drawing.Point(9, 9)
        Me.panMainLeft.Name = "panMainLeft"
        Me.panMainLeft.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panMainLeft.Size = New System.Drawing.Size(414, 195)
        Me.panMainLeft.TabIndex = 0
        '
        'txtAnzahlWeiblich
        '
        Me.txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
        Me.txtAnzahlWeiblich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlWeiblich.AllowedChars = "0123456789"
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
        Me.txtAnzahlWeiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlWeiblich.ContextMenuInt = Nothing
        Me.txtAnzahlWeiblich.DisplayMember = ""
        Me.txtAnzahlWeiblich.DisplayText = ""
        Me.txtAnzahlWeiblich.DropDownWidth = 80
        Me.txtAnzahlWeiblich.EingabeToolTip = ""
        Me.txtAnzahlWeiblich.Einheit = "cm"
        Me.txtAnzahlWeiblich.EinheitWidth = 25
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
        Me.txtAnzahlWeiblich.IsLabelVisible = True
        Me.txtAnzahlWeiblich.IsMultiLine = False
        Me.txtAnzahlWeiblich.IsReadOnly = False
        Me.txtAnzahlWeiblich.IsShowActiveBackColor = False
        Me.txtAnzahlWeiblich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlWeiblich.IsSorted = True
        Me.txtAnzahlWeiblich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlWeiblich.Label = "Anzahl weiblich"
        Me.txtAnzahlWeiblich.LabelWidth = 130
        Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(3, 163)
        Me.txtAnzahlWeiblich.MaxLength = 32767
        Me.txtAnzahlWeiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        Me.txtAnzahlWeiblich.OLEDBConnection = Nothing
        Me.txtAnzahlWeiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlWeiblich.SelectOnFocus = True
        Me.txtAnzahlWeiblich.SelectSQL = ""
        Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(402, 21)
        Me.txtAnzahlWeiblich.TabIndex = 6
        Me.txtAnzahlWeiblich.TagExt = Nothing
        Me.txtAnzahlWeiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlWeiblich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlWeiblich.TextBorderColor = Nothing
        Me.txtAnzahlWeiblich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlWeiblich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlWeiblich.Value = ""
        Me.txtAnzahlWeiblich.ValueMember = ""
        '
        'txtAnzahlMaennlich
        '
        Me.txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
        Me.txtAnzahlMaennlich.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaennlich.AllowedChars = "0123456789"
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
        Me.txtAnzahlMaennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaennlich.ContextMenuInt = Nothing
        Me.txtAnzahlMaennlich.DisplayMember = ""
        Me.txtAnzahlMaennlich.DisplayText = ""
        Me.txtAnzahlMaennlich.DropDownWidth = 80
        Me.txtAnzahlMaennlich.EingabeToolTip = ""
        Me.txtAnzahlMaennlich.Einheit = "cm"
        Me.txtAnzahlMaennlich.EinheitWidth = 25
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
        Me.txtAnzahlMaennlich.IsLabelVisible = True
        Me.txtAnzahlMaennlich.IsMultiLine = False
        Me.txtAnzahlMaennlich.IsReadOnly = False
        Me.txtAnzahlMaennlich.IsShowActiveBackColor = False
        Me.txtAnzahlMaennlich.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaennlich.IsSorted = True
        Me.txtAnzahlMaennlich.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaennlich.Label = "Anzahl männlich"
        Me.txtAnzahlMaennlich.LabelWidth = 130
        Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(3, 136)
        Me.txtAnzahlMaennlich.MaxLength = 32767
        Me.txtAnzahlMaennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        Me.txtAnzahlMaennlich.OLEDBConnection = Nothing
        Me.txtAnzahlMaennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaennlich.SelectOnFocus = True
        Me.txtAnzahlMaennlich.SelectSQL = ""
        Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(402, 21)
        Me.txtAnzahlMaennlich.TabIndex = 5
        Me.txtAnzahlMaennlich.TagExt = Nothing
        Me.txtAnzahlMaennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaennlich.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaennlich.TextBorderColor = Nothing
        Me.txtAnzahlMaennlich.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaennlich.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaennlich.Value = ""
        Me.txtAnzahlMaennlich.ValueMember = ""
        '
        'HeaderDatenBeobachtung
        '
        Me.HeaderDatenBeobachtung.AllowButtonSpecToolTips = True
        Me.HeaderDatenBeobachtung.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderDatenBeobachtung.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderDatenBeobachtung.Location = New System.Drawing.Point(0, 0)
        Me.HeaderDatenBeobachtung.Name = "HeaderDatenBeobachtung"
        Me.HeaderDatenBeobachtung.Size = New System.Drawing.Size(414, 22)
        Me.HeaderDatenBeobachtung.TabIndex = 6
        Me.HeaderDatenBeobachtung.Values.Description = ""
        Me.HeaderDatenBeobachtung.Values.Heading = "Gewicht / Gesamtanzahl"
        Me.HeaderDatenBeobachtung.Values.Image = Nothing
        '
        'txtAnzahlGesamtAdultJuvenil
        '
        Me.txtAnzahlGesamtAdultJuvenil.AccessibleName = "Anzahl adult / juvenil"
        Me.txtAnzahlGesamtAdultJuvenil.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlGesamtAdultJuvenil.AllowedChars = "0123456789 /"
        Me.txtAnzahlGesamtAdultJuvenil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlGesamtAdultJuvenil.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlGesamtAdultJuvenil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlGesamtAdultJuvenil.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlGesamtAdultJuvenil.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlGesamtAdultJuvenil.ButtonImageUser = Nothing
        Me.txtAnzahlGesamtAdultJuvenil.ButtonTabStop = False
        Me.txtAnzahlGesamtAdultJuvenil.ButtonToolTip = ""
        Me.txtAnzahlGesamtAdultJuvenil.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlGesamtAdultJuvenil.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlGesamtAdultJuvenil.ContextMenuInt = Nothing
        Me.txtAnzahlGesamtAdultJuvenil.DisplayMember = ""
        Me.txtAnzahlGesamtAdultJuvenil.DisplayText = ""
        Me.txtAnzahlGesamtAdultJuvenil.DropDownWidth = 80
        Me.txtAnzahlGesamtAdultJuvenil.EingabeToolTip = ""
        Me.txtAnzahlGesamtAdultJuvenil.Einheit = "cm"
        Me.txtAnzahlGesamtAdultJuvenil.EinheitWidth = 25
        Me.txtAnzahlGesamtAdultJuvenil.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlGesamtAdultJuvenil.FileDialog_FilterIndex = 1
        Me.txtAnzahlGesamtAdultJuvenil.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlGesamtAdultJuvenil.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlGesamtAdultJuvenil.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlGesamtAdultJuvenil.IsButtonEnabled = True
        Me.txtAnzahlGesamtAdultJuvenil.IsButtonVisible = False
        Me.txtAnzahlGesamtAdultJuvenil.IsCheckForDistinctValues = True
        Me.txtAnzahlGesamtAdultJuvenil.IsCheckForListItems = False
        Me.txtAnzahlGesamtAdultJuvenil.IsDisableEvents = False
        Me.txtAnzahlGesamtAdultJuvenil.IsEinheitVisible = False
        Me.txtAnzahlGesamtAdultJuvenil.IsLabelBold = False
        Me.txtAnzahlGesamtAdultJuvenil.IsLabelVisible = True
        Me.txtAnzahlGesamtAdultJuvenil.IsMultiLine = False
        Me.txtAnzahlGesamtAdultJuvenil.IsReadOnly = True
        Me.txtAnzahlGesamtAdultJuvenil.IsShowActiveBackColor = False
        Me.txtAnzahlGesamtAdultJuvenil.IsShowReadOnlyBackColor = True
        Me.txtAnzahlGesamtAdultJuvenil.IsSorted = True
        Me.txtAnzahlGesamtAdultJuvenil.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlGesamtAdultJuvenil.Label = "Anzahl adult / juvenil"
        Me.txtAnzahlGesamtAdultJuvenil.LabelWidth = 130
        Me.txtAnzahlGesamtAdultJuvenil.Location = New System.Drawing.Point(3, 109)
        Me.txtAnzahlGesamtAdultJuvenil.MaxLength = 32767
        Me.txtAnzahlGesamtAdultJuvenil.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlGesamtAdultJuvenil.Name = "txtAnzahlGesamtAdultJuvenil"
        Me.txtAnzahlGesamtAdultJuvenil.OLEDBConnection = Nothing
        Me.txtAnzahlGesamtAdultJuvenil.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlGesamtAdultJuvenil.SelectOnFocus = True
        Me.txtAnzahlGesamtAdultJuvenil.SelectSQL = ""
        Me.txtAnzahlGesamtAdultJuvenil.Size = New System.Drawing.Size(402, 21)
        Me.txtAnzahlGesamtAdultJuvenil.TabIndex = 4
        Me.txtAnzahlGesamtAdultJuvenil.TagExt = Nothing
        Me.txtAnzahlGesamtAdultJuvenil.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlGesamtAdultJuvenil.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlGesamtAdultJuvenil.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlGesamtAdultJuvenil.TextBorderColor = Nothing
        Me.txtAnzahlGesamtAdultJuvenil.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlGesamtAdultJuvenil.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlGesamtAdultJuvenil.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlGesamtAdultJuvenil.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlGesamtAdultJuvenil.Value = ""
        Me.txtAnzahlGesamtAdultJuvenil.ValueMember = ""
        '
        'txtAnzahlGesamt
        '
        Me.txtAnzahlGesamt.AccessibleName = "Anzahl gesamt"
        Me.txtAnzahlGesamt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlGesamt.AllowedChars = "0123456789"
        Me.txtAnzahlGesamt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlGesamt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlGesamt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlGesamt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlGesamt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlGesamt.ButtonImageUser = Nothing
        Me.txtAnzahlGesamt.ButtonTabStop = False
        Me.txtAnzahlGesamt.ButtonToolTip = ""
        Me.txtAnzahlGesamt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlGesamt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlGesamt.ContextMenuInt = Nothing
        Me.txtAnzahlGesamt.DisplayMember = ""
        Me.txtAnzahlGesamt.DisplayText = ""
        Me.txtAnzahlGesamt.DropDownWidth = 80
        Me.txtAnzahlGesamt.EingabeToolTip = ""
        Me.txtAnzahlGesamt.Einheit = "cm"
        Me.txtAnzahlGesamt.EinheitWidth = 25
        Me.txtAnzahlGesamt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlGesamt.FileDialog_FilterIndex = 1
        Me.txtAnzahlGesamt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlGesamt.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlGesamt.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlGesamt.IsButtonEnabled = True
        Me.txtAnzahlGesamt.IsButtonVisible = False
        Me.txtAnzahlGesamt.IsCheckForDistinctValues = True
        Me.txtAnzahlGesamt.IsCheckForListItems = False
        Me.txtAnzahlGesamt.IsDisableEvents = False
        Me.txtAnzahlGesamt.IsEinheitVisible = False
        Me.txtAnzahlGesamt.IsLabelBold = False
        Me.txtAnzahlGesamt.IsLabelVisible = True
        Me.txtAnzahlGesamt.IsMultiLine = False
        Me.txtAnzahlGesamt.IsReadOnly = True
        Me.txtAnzahlGesamt.IsShowActiveBackColor = False
        Me.txtAnzahlGesamt.IsShowReadOnlyBackColor = True
        Me.txtAnzahlGesamt.IsSorted = True
        Me.txtAnzahlGesamt.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlGesamt.Label = "Anzahl gesamt"
        Me.txtAnzahlGesamt.LabelWidth = 130
        Me.txtAnzahlGesamt.Location = New System.Drawing.Point(3, 82)
        Me.txtAnzahlGesamt.MaxLength = 32767
        Me.txtAnzahlGesamt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlGesamt.Name = "txtAnzahlGesamt"
        Me.txtAnzahlGesamt.OLEDBConnection = Nothing
        Me.txtAnzahlGesamt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlGesamt.SelectOnFocus = True
        Me.txtAnzahlGesamt.SelectSQL = ""
        Me.txtAnzahlGesamt.Size = New System.Drawing.Size(402, 21)
        Me.txtAnzahlGesamt.TabIndex = 3
        Me.txtAnzahlGesamt.TagExt = Nothing
        Me.txtAnzahlGesamt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlGesamt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlGesamt.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlGesamt.TextBorderColor = Nothing
        Me.txtAnzahlGesamt.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlGesamt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlGesamt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlGesamt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlGesamt.Value = ""
        Me.txtAnzahlGesamt.ValueMember = ""
        '
        'txtGrenzlaenge
        '
        Me.txtGrenzlaenge.AccessibleName = "Grenzlänge adult"
        Me.txtGrenzlaenge.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGrenzlaenge.AllowedChars = "0123456789"
        Me.txtGrenzlaenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGrenzlaenge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGrenzlaenge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGrenzlaenge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGrenzlaenge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGrenzlaenge.ButtonImageUser = Nothing
        Me.txtGrenzlaenge.ButtonTabStop = False
        Me.txtGrenzlaenge.ButtonToolTip = ""
        Me.txtGrenzlaenge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGrenzlaenge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGrenzlaenge.ContextMenuInt = Nothing
        Me.txtGrenzlaenge.DisplayMember = ""
        Me.txtGrenzlaenge.DisplayText = ""
        Me.txtGrenzlaenge.DropDownWidth = 80
        Me.txtGrenzlaenge.EingabeToolTip = ""
        Me.txtGrenzlaenge.Einheit = "cm"
        Me.txtGrenzlaenge.EinheitWidth = 25
        Me.txtGrenzlaenge.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGrenzlaenge.FileDialog_FilterIndex = 1
        Me.txtGrenzlaenge.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGrenzlaenge.FileDialog_ShowNewFolderButton = True
        Me.txtGrenzlaenge.ForeColor = System.Drawing.Color.Coral
        Me.txtGrenzlaenge.IsButtonEnabled = True
        Me.txtGrenzlaenge.IsButtonVisible = False
        Me.txtGrenzlaenge.IsCheckForDistinctValues = True
        Me.txtGrenzlaenge.IsCheckForListItems = False
        Me.txtGrenzlaenge.IsDisableEvents = False
        Me.txtGrenzlaenge.IsEinheitVisible = True
        Me.txtGrenzlaenge.IsLabelBold = False
        Me.txtGrenzlaenge.IsLabelVisible = True
        Me.txtGrenzlaenge.IsMultiLine = False
        Me.txtGrenzlaenge.IsReadOnly = False
        Me.txtGrenzlaenge.IsShowActiveBackColor = False
        Me.txtGrenzlaenge.IsShowReadOnlyBackColor = True
        Me.txtGrenzlaenge.IsSorted = True
        Me.txtGrenzlaenge.IsUseAdjustWidthComboBox = True
        Me.txtGrenzlaenge.Label = "Grenzlänge adult"
        Me.txtGrenzlaenge.LabelWidth = 130
        Me.txtGrenzlaenge.Location = New System.Drawing.Point(3, 55)
        Me.txtGrenzlaenge.MaxLength = 32767
        Me.txtGrenzlaenge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGrenzlaenge.Name = "txtGrenzlaenge"
        Me.txtGrenzlaenge.OLEDBConnection = Nothing
        Me.txtGrenzlaenge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGrenzlaenge.SelectOnFocus = True
        Me.txtGrenzlaenge.SelectSQL = ""
        Me.txtGrenzlaenge.Size = New System.Drawing.Size(402, 21)
        Me.txtGrenzlaenge.TabIndex = 2
        Me.txtGrenzlaenge.TagExt = Nothing
        Me.txtGrenzlaenge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGrenzlaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGrenzlaenge.TextBackColor = System.Drawing.Color.White
        Me.txtGrenzlaenge.TextBorderColor = Nothing
        Me.txtGrenzlaenge.TextColor = System.Drawing.Color.Black
        Me.txtGrenzlaenge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGrenzlaenge.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGrenzlaenge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGrenzlaenge.Value = ""
        Me.txtGrenzlaenge.ValueMember = ""
        '
        'txtMasseKgGesamt
        '
        Me.txtMasseKgGesamt.AccessibleName = "Gesamtgewicht"
        Me.txtMasseKgGesamt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMasseKgGesamt.AllowedChars = "0123456789,"
        Me.txtMasseKgGesamt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMasseKgGesamt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMasseKgGesamt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMasseKgGesamt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMasseKgGesamt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMasseKgGesamt.ButtonImageUser = Nothing
        Me.txtMasseKgGesamt.ButtonTabStop = False
        Me.txtMasseKgGesamt.ButtonToolTip = ""
        Me.txtMasseKgGesamt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMasseKgGesamt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMasseKgGesamt.ContextMenuInt = Nothing
        Me.txtMasseKgGesamt.DisplayMember = ""
        Me.txtMasseKgGesamt.DisplayText = ""
        Me.txtMasseKgGesamt.DropDownWidth = 80
        Me.txtMasseKgGesamt.EingabeToolTip = ""
        Me.txtMasseKgGesamt.Einheit = "kg"
        Me.txtMasseKgGesamt.EinheitWidth = 25
        Me.txtMasseKgGesamt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMasseKgGesamt.FileDialog_FilterIndex = 1
        Me.txtMasseKgGesamt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMasseKgGesamt.FileDialog_ShowNewFolderButton = True
        Me.txtMasseKgGesamt.ForeColor = System.Drawing.Color.Coral
        Me.txtMasseKgGesamt.IsButtonEnabled = True
        Me.txtMasseKgGesamt.IsButtonVisible = False
        Me.txtMasseKgGesamt.IsCheckForDistinctValues = True
        Me.txtMasseKgGesamt.IsCheckForListItems = False
        Me.txtMasseKgGesamt.IsDisableEvents = False
        Me.txtMasseKgGesamt.IsEinheitVisible = True
        Me.txtMasseKgGesamt.IsLabelBold = False
        Me.txtMasseKgGesamt.IsLabelVisible = True
        Me.txtMasseKgGesamt.IsMultiLine = False
        Me.txtMasseKgGesamt.IsReadOnly = False
        Me.txtMasseKgGesamt.IsShowActiveBackColor = False
        Me.txtMasseKgGesamt.IsShowReadOnlyBackColor = True
        Me.txtMasseKgGesamt.IsSorted = True
        Me.txtMasseKgGesamt.IsUseAdjustWidthComboBox = True
        Me.txtMasseKgGesamt.Label = "Gesamtgewicht"
        Me.txtMasseKgGesamt.LabelWidth = 130
        Me.txtMasseKgGesamt.Location = New System.Drawing.Point(3, 28)
        Me.txtMasseKgGesamt.MaxLength = 32767
        Me.txtMasseKgGesamt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMasseKgGesamt.Name = "txtMasseKgGesamt"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
