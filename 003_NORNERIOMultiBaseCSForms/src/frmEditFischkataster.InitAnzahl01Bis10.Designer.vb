Partial Public Class frmEditFischkataster
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponentPart5()
    Dim ChartToolBarSaveItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarSaveItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarSaveItem()
    Dim ChartToolBarCopyItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarCopyItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarCopyItem()
    Dim ChartToolBarPrintItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarPrintItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarPrintItem()
    Dim ChartToolBarPrintPreviewItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarPrintPreviewItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarPrintPreviewItem()
    Dim ChartToolBarSplitter1 As Syncfusion.Windows.Forms.Chart.ChartToolBarSplitter = New Syncfusion.Windows.Forms.Chart.ChartToolBarSplitter()
    Dim ChartToolBarPaletteItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarPaletteItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarPaletteItem()
    Dim ChartToolBarStyleItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarStyleItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarStyleItem()
    Dim ChartToolBarTypeItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarTypeItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarTypeItem()
    Dim ChartToolBarSeries3DItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarSeries3DItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarSeries3DItem()
    Dim ChartToolBarShowLegendItem1 As Syncfusion.Windows.Forms.Chart.ChartToolBarShowLegendItem = New Syncfusion.Windows.Forms.Chart.ChartToolBarShowLegendItem()
    Me.txtAnzahl_14.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_14.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_14.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_14.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_14.Value = ""
    Me.txtAnzahl_14.ValueMember = ""
    '
    'txtAnzahl_10
    '
    Me.txtAnzahl_10.AccessibleName = "10 cm"
    Me.txtAnzahl_10.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_10.AllowedChars = "0123456789"
    Me.txtAnzahl_10.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_10.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_10.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_10.ButtonImageUser = Nothing
    Me.txtAnzahl_10.ButtonTabStop = False
    Me.txtAnzahl_10.ButtonToolTip = ""
    Me.txtAnzahl_10.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_10.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_10.ContextMenuInt = Nothing
    Me.txtAnzahl_10.DisplayMember = ""
    Me.txtAnzahl_10.DisplayText = ""
    Me.txtAnzahl_10.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_10.DropDownWidth = 80
    Me.txtAnzahl_10.EingabeToolTip = ""
    Me.txtAnzahl_10.Einheit = "Label1"
    Me.txtAnzahl_10.EinheitWidth = 30
    Me.txtAnzahl_10.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_10.FileDialog_FilterIndex = 1
    Me.txtAnzahl_10.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_10.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_10.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_10.IsButtonEnabled = True
    Me.txtAnzahl_10.IsButtonVisible = False
    Me.txtAnzahl_10.IsCheckForDistinctValues = True
    Me.txtAnzahl_10.IsCheckForListItems = False
    Me.txtAnzahl_10.IsDisableEvents = False
    Me.txtAnzahl_10.IsEinheitVisible = False
    Me.txtAnzahl_10.IsLabelBold = False
    Me.txtAnzahl_10.IsLabelVisible = True
    Me.txtAnzahl_10.IsMultiLine = False
    Me.txtAnzahl_10.IsReadOnly = False
    Me.txtAnzahl_10.IsShowActiveBackColor = False
    Me.txtAnzahl_10.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_10.IsSorted = True
    Me.txtAnzahl_10.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_10.Label = "10 cm"
    Me.txtAnzahl_10.LabelWidth = 70
    Me.txtAnzahl_10.Location = New System.Drawing.Point(8, 221)
    Me.txtAnzahl_10.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_10.MaxLength = 32767
    Me.txtAnzahl_10.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_10.Name = "txtAnzahl_10"
    Me.txtAnzahl_10.OLEDBConnection = Nothing
    Me.txtAnzahl_10.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_10.SelectOnFocus = True
    Me.txtAnzahl_10.SelectSQL = ""
    Me.txtAnzahl_10.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_10.TabIndex = 9
    Me.txtAnzahl_10.TagExt = Nothing
    Me.txtAnzahl_10.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_10.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_10.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_10.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_10.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_10.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_10.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_10.Value = ""
    Me.txtAnzahl_10.ValueMember = ""
    '
    'txtAnzahl_05
    '
    Me.txtAnzahl_05.AccessibleName = "5 cm"
    Me.txtAnzahl_05.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_05.AllowedChars = "0123456789"
    Me.txtAnzahl_05.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_05.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_05.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_05.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_05.ButtonImageUser = Nothing
    Me.txtAnzahl_05.ButtonTabStop = False
    Me.txtAnzahl_05.ButtonToolTip = ""
    Me.txtAnzahl_05.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_05.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_05.ContextMenuInt = Nothing
    Me.txtAnzahl_05.DisplayMember = ""
    Me.txtAnzahl_05.DisplayText = ""
    Me.txtAnzahl_05.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_05.DropDownWidth = 80
    Me.txtAnzahl_05.EingabeToolTip = ""
    Me.txtAnzahl_05.Einheit = "Label1"
    Me.txtAnzahl_05.EinheitWidth = 30
    Me.txtAnzahl_05.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_05.FileDialog_FilterIndex = 1
    Me.txtAnzahl_05.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_05.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_05.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_05.IsButtonEnabled = True
    Me.txtAnzahl_05.IsButtonVisible = False
    Me.txtAnzahl_05.IsCheckForDistinctValues = True
    Me.txtAnzahl_05.IsCheckForListItems = False
    Me.txtAnzahl_05.IsDisableEvents = False
    Me.txtAnzahl_05.IsEinheitVisible = False
    Me.txtAnzahl_05.IsLabelBold = False
    Me.txtAnzahl_05.IsLabelVisible = True
    Me.txtAnzahl_05.IsMultiLine = False
    Me.txtAnzahl_05.IsReadOnly = False
    Me.txtAnzahl_05.IsShowActiveBackColor = False
    Me.txtAnzahl_05.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_05.IsSorted = True
    Me.txtAnzahl_05.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_05.Label = "5 cm"
    Me.txtAnzahl_05.LabelWidth = 70
    Me.txtAnzahl_05.Location = New System.Drawing.Point(8, 101)
    Me.txtAnzahl_05.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_05.MaxLength = 32767
    Me.txtAnzahl_05.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_05.Name = "txtAnzahl_05"
    Me.txtAnzahl_05.OLEDBConnection = Nothing
    Me.txtAnzahl_05.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_05.SelectOnFocus = True
    Me.txtAnzahl_05.SelectSQL = ""
    Me.txtAnzahl_05.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_05.TabIndex = 4
    Me.txtAnzahl_05.TagExt = Nothing
    Me.txtAnzahl_05.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_05.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_05.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_05.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_05.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_05.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_05.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_05.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_05.Value = ""
    Me.txtAnzahl_05.ValueMember = ""
    '
    'txtAnzahl_06
    '
    Me.txtAnzahl_06.AccessibleName = "6 cm"
    Me.txtAnzahl_06.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_06.AllowedChars = "0123456789"
    Me.txtAnzahl_06.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_06.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_06.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_06.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_06.ButtonImageUser = Nothing
    Me.txtAnzahl_06.ButtonTabStop = False
    Me.txtAnzahl_06.ButtonToolTip = ""
    Me.txtAnzahl_06.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_06.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_06.ContextMenuInt = Nothing
    Me.txtAnzahl_06.DisplayMember = ""
    Me.txtAnzahl_06.DisplayText = ""
    Me.txtAnzahl_06.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_06.DropDownWidth = 80
    Me.txtAnzahl_06.EingabeToolTip = ""
    Me.txtAnzahl_06.Einheit = "Label1"
    Me.txtAnzahl_06.EinheitWidth = 30
    Me.txtAnzahl_06.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_06.FileDialog_FilterIndex = 1
    Me.txtAnzahl_06.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_06.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_06.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_06.IsButtonEnabled = True
    Me.txtAnzahl_06.IsButtonVisible = False
    Me.txtAnzahl_06.IsCheckForDistinctValues = True
    Me.txtAnzahl_06.IsCheckForListItems = False
    Me.txtAnzahl_06.IsDisableEvents = False
    Me.txtAnzahl_06.IsEinheitVisible = False
    Me.txtAnzahl_06.IsLabelBold = False
    Me.txtAnzahl_06.IsLabelVisible = True
    Me.txtAnzahl_06.IsMultiLine = False
    Me.txtAnzahl_06.IsReadOnly = False
    Me.txtAnzahl_06.IsShowActiveBackColor = False
    Me.txtAnzahl_06.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_06.IsSorted = True
    Me.txtAnzahl_06.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_06.Label = "6 cm"
    Me.txtAnzahl_06.LabelWidth = 70
    Me.txtAnzahl_06.Location = New System.Drawing.Point(8, 125)
    Me.txtAnzahl_06.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_06.MaxLength = 32767
    Me.txtAnzahl_06.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_06.Name = "txtAnzahl_06"
    Me.txtAnzahl_06.OLEDBConnection = Nothing
    Me.txtAnzahl_06.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_06.SelectOnFocus = True
    Me.txtAnzahl_06.SelectSQL = ""
    Me.txtAnzahl_06.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_06.TabIndex = 5
    Me.txtAnzahl_06.TagExt = Nothing
    Me.txtAnzahl_06.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_06.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_06.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_06.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_06.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_06.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_06.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_06.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_06.Value = ""
    Me.txtAnzahl_06.ValueMember = ""
    '
    'txtAnzahl_09
    '
    Me.txtAnzahl_09.AccessibleName = "9 cm"
    Me.txtAnzahl_09.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_09.AllowedChars = "0123456789"
    Me.txtAnzahl_09.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_09.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_09.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_09.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_09.ButtonImageUser = Nothing
    Me.txtAnzahl_09.ButtonTabStop = False
    Me.txtAnzahl_09.ButtonToolTip = ""
    Me.txtAnzahl_09.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_09.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_09.ContextMenuInt = Nothing
    Me.txtAnzahl_09.DisplayMember = ""
    Me.txtAnzahl_09.DisplayText = ""
    Me.txtAnzahl_09.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_09.DropDownWidth = 80
    Me.txtAnzahl_09.EingabeToolTip = ""
    Me.txtAnzahl_09.Einheit = "Label1"
    Me.txtAnzahl_09.EinheitWidth = 30
    Me.txtAnzahl_09.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_09.FileDialog_FilterIndex = 1
    Me.txtAnzahl_09.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_09.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_09.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_09.IsButtonEnabled = True
    Me.txtAnzahl_09.IsButtonVisible = False
    Me.txtAnzahl_09.IsCheckForDistinctValues = True
    Me.txtAnzahl_09.IsCheckForListItems = False
    Me.txtAnzahl_09.IsDisableEvents = False
    Me.txtAnzahl_09.IsEinheitVisible = False
    Me.txtAnzahl_09.IsLabelBold = False
    Me.txtAnzahl_09.IsLabelVisible = True
    Me.txtAnzahl_09.IsMultiLine = False
    Me.txtAnzahl_09.IsReadOnly = False
    Me.txtAnzahl_09.IsShowActiveBackColor = False
    Me.txtAnzahl_09.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_09.IsSorted = True
    Me.txtAnzahl_09.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_09.Label = "9 cm"
    Me.txtAnzahl_09.LabelWidth = 70
    Me.txtAnzahl_09.Location = New System.Drawing.Point(8, 197)
    Me.txtAnzahl_09.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_09.MaxLength = 32767
    Me.txtAnzahl_09.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_09.Name = "txtAnzahl_09"
    Me.txtAnzahl_09.OLEDBConnection = Nothing
    Me.txtAnzahl_09.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_09.SelectOnFocus = True
    Me.txtAnzahl_09.SelectSQL = ""
    Me.txtAnzahl_09.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_09.TabIndex = 8
    Me.txtAnzahl_09.TagExt = Nothing
    Me.txtAnzahl_09.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_09.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_09.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_09.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_09.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_09.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_09.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_09.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_09.Value = ""
    Me.txtAnzahl_09.ValueMember = ""
    '
    'txtAnzahl_08
    '
    Me.txtAnzahl_08.AccessibleName = "8 cm"
    Me.txtAnzahl_08.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_08.AllowedChars = "0123456789"
    Me.txtAnzahl_08.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_08.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_08.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_08.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_08.ButtonImageUser = Nothing
    Me.txtAnzahl_08.ButtonTabStop = False
    Me.txtAnzahl_08.ButtonToolTip = ""
    Me.txtAnzahl_08.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_08.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_08.ContextMenuInt = Nothing
    Me.txtAnzahl_08.DisplayMember = ""
    Me.txtAnzahl_08.DisplayText = ""
    Me.txtAnzahl_08.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_08.DropDownWidth = 80
    Me.txtAnzahl_08.EingabeToolTip = ""
    Me.txtAnzahl_08.Einheit = "Label1"
    Me.txtAnzahl_08.EinheitWidth = 30
    Me.txtAnzahl_08.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_08.FileDialog_FilterIndex = 1
    Me.txtAnzahl_08.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_08.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_08.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_08.IsButtonEnabled = True
    Me.txtAnzahl_08.IsButtonVisible = False
    Me.txtAnzahl_08.IsCheckForDistinctValues = True
    Me.txtAnzahl_08.IsCheckForListItems = False
    Me.txtAnzahl_08.IsDisableEvents = False
    Me.txtAnzahl_08.IsEinheitVisible = False
    Me.txtAnzahl_08.IsLabelBold = False
    Me.txtAnzahl_08.IsLabelVisible = True
    Me.txtAnzahl_08.IsMultiLine = False
    Me.txtAnzahl_08.IsReadOnly = False
    Me.txtAnzahl_08.IsShowActiveBackColor = False
    Me.txtAnzahl_08.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_08.IsSorted = True
    Me.txtAnzahl_08.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_08.Label = "8 cm"
    Me.txtAnzahl_08.LabelWidth = 70
    Me.txtAnzahl_08.Location = New System.Drawing.Point(8, 173)
    Me.txtAnzahl_08.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_08.MaxLength = 32767
    Me.txtAnzahl_08.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_08.Name = "txtAnzahl_08"
    Me.txtAnzahl_08.OLEDBConnection = Nothing
    Me.txtAnzahl_08.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_08.SelectOnFocus = True
    Me.txtAnzahl_08.SelectSQL = ""
    Me.txtAnzahl_08.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_08.TabIndex = 7
    Me.txtAnzahl_08.TagExt = Nothing
    Me.txtAnzahl_08.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_08.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_08.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_08.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_08.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_08.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_08.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_08.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_08.Value = ""
    Me.txtAnzahl_08.ValueMember = ""
    '
    'txtAnzahl_07
    '
    Me.txtAnzahl_07.AccessibleName = "7 cm"
    Me.txtAnzahl_07.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_07.AllowedChars = "0123456789"
    Me.txtAnzahl_07.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_07.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_07.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_07.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_07.ButtonImageUser = Nothing
    Me.txtAnzahl_07.ButtonTabStop = False
    Me.txtAnzahl_07.ButtonToolTip = ""
    Me.txtAnzahl_07.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_07.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_07.ContextMenuInt = Nothing
    Me.txtAnzahl_07.DisplayMember = ""
    Me.txtAnzahl_07.DisplayText = ""
    Me.txtAnzahl_07.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_07.DropDownWidth = 80
    Me.txtAnzahl_07.EingabeToolTip = ""
    Me.txtAnzahl_07.Einheit = "Label1"
    Me.txtAnzahl_07.EinheitWidth = 30
    Me.txtAnzahl_07.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_07.FileDialog_FilterIndex = 1
    Me.txtAnzahl_07.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_07.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_07.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_07.IsButtonEnabled = True
    Me.txtAnzahl_07.IsButtonVisible = False
    Me.txtAnzahl_07.IsCheckForDistinctValues = True
    Me.txtAnzahl_07.IsCheckForListItems = False
    Me.txtAnzahl_07.IsDisableEvents = False
    Me.txtAnzahl_07.IsEinheitVisible = False
    Me.txtAnzahl_07.IsLabelBold = False
    Me.txtAnzahl_07.IsLabelVisible = True
    Me.txtAnzahl_07.IsMultiLine = False
    Me.txtAnzahl_07.IsReadOnly = False
    Me.txtAnzahl_07.IsShowActiveBackColor = False
    Me.txtAnzahl_07.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_07.IsSorted = True
    Me.txtAnzahl_07.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_07.Label = "7 cm"
    Me.txtAnzahl_07.LabelWidth = 70
    Me.txtAnzahl_07.Location = New System.Drawing.Point(8, 149)
    Me.txtAnzahl_07.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_07.MaxLength = 32767
    Me.txtAnzahl_07.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_07.Name = "txtAnzahl_07"
    Me.txtAnzahl_07.OLEDBConnection = Nothing
    Me.txtAnzahl_07.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_07.SelectOnFocus = True
    Me.txtAnzahl_07.SelectSQL = ""
    Me.txtAnzahl_07.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_07.TabIndex = 6
    Me.txtAnzahl_07.TagExt = Nothing
    Me.txtAnzahl_07.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_07.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_07.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_07.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_07.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_07.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_07.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_07.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_07.Value = ""
    Me.txtAnzahl_07.ValueMember = ""
    '
    'txtAnzahl_04
    '
    Me.txtAnzahl_04.AccessibleName = "4 cm"
    Me.txtAnzahl_04.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_04.AllowedChars = "0123456789"
    Me.txtAnzahl_04.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_04.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_04.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_04.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_04.ButtonImageUser = Nothing
    Me.txtAnzahl_04.ButtonTabStop = False
    Me.txtAnzahl_04.ButtonToolTip = ""
    Me.txtAnzahl_04.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_04.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_04.ContextMenuInt = Nothing
    Me.txtAnzahl_04.DisplayMember = ""
    Me.txtAnzahl_04.DisplayText = ""
    Me.txtAnzahl_04.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_04.DropDownWidth = 80
    Me.txtAnzahl_04.EingabeToolTip = ""
    Me.txtAnzahl_04.Einheit = "Label1"
    Me.txtAnzahl_04.EinheitWidth = 30
    Me.txtAnzahl_04.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_04.FileDialog_FilterIndex = 1
    Me.txtAnzahl_04.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_04.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_04.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_04.IsButtonEnabled = True
    Me.txtAnzahl_04.IsButtonVisible = False
    Me.txtAnzahl_04.IsCheckForDistinctValues = True
    Me.txtAnzahl_04.IsCheckForListItems = False
    Me.txtAnzahl_04.IsDisableEvents = False
    Me.txtAnzahl_04.IsEinheitVisible = False
    Me.txtAnzahl_04.IsLabelBold = False
    Me.txtAnzahl_04.IsLabelVisible = True
    Me.txtAnzahl_04.IsMultiLine = False
    Me.txtAnzahl_04.IsReadOnly = False
    Me.txtAnzahl_04.IsShowActiveBackColor = False
    Me.txtAnzahl_04.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_04.IsSorted = True
    Me.txtAnzahl_04.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_04.Label = "4 cm"
    Me.txtAnzahl_04.LabelWidth = 70
    Me.txtAnzahl_04.Location = New System.Drawing.Point(8, 77)
    Me.txtAnzahl_04.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_04.MaxLength = 32767
    Me.txtAnzahl_04.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_04.Name = "txtAnzahl_04"
    Me.txtAnzahl_04.OLEDBConnection = Nothing
    Me.txtAnzahl_04.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_04.SelectOnFocus = True
    Me.txtAnzahl_04.SelectSQL = ""
    Me.txtAnzahl_04.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_04.TabIndex = 3
    Me.txtAnzahl_04.TagExt = Nothing
    Me.txtAnzahl_04.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_04.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_04.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_04.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_04.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_04.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_04.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_04.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_04.Value = ""
    Me.txtAnzahl_04.ValueMember = ""
    '
    'txtAnzahl_03
    '
    Me.txtAnzahl_03.AccessibleName = "3 cm"
    Me.txtAnzahl_03.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_03.AllowedChars = "0123456789"
    Me.txtAnzahl_03.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_03.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_03.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_03.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_03.ButtonImageUser = Nothing
    Me.txtAnzahl_03.ButtonTabStop = False
    Me.txtAnzahl_03.ButtonToolTip = ""
    Me.txtAnzahl_03.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_03.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_03.ContextMenuInt = Nothing
    Me.txtAnzahl_03.DisplayMember = ""
    Me.txtAnzahl_03.DisplayText = ""
    Me.txtAnzahl_03.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_03.DropDownWidth = 80
    Me.txtAnzahl_03.EingabeToolTip = ""
    Me.txtAnzahl_03.Einheit = "Label1"
    Me.txtAnzahl_03.EinheitWidth = 30
    Me.txtAnzahl_03.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_03.FileDialog_FilterIndex = 1
    Me.txtAnzahl_03.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_03.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_03.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_03.IsButtonEnabled = True
    Me.txtAnzahl_03.IsButtonVisible = False
    Me.txtAnzahl_03.IsCheckForDistinctValues = True
    Me.txtAnzahl_03.IsCheckForListItems = False
    Me.txtAnzahl_03.IsDisableEvents = False
    Me.txtAnzahl_03.IsEinheitVisible = False
    Me.txtAnzahl_03.IsLabelBold = False
    Me.txtAnzahl_03.IsLabelVisible = True
    Me.txtAnzahl_03.IsMultiLine = False
    Me.txtAnzahl_03.IsReadOnly = False
    Me.txtAnzahl_03.IsShowActiveBackColor = False
    Me.txtAnzahl_03.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_03.IsSorted = True
    Me.txtAnzahl_03.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_03.Label = "3 cm"
    Me.txtAnzahl_03.LabelWidth = 70
    Me.txtAnzahl_03.Location = New System.Drawing.Point(8, 53)
    Me.txtAnzahl_03.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_03.MaxLength = 32767
    Me.txtAnzahl_03.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_03.Name = "txtAnzahl_03"
    Me.txtAnzahl_03.OLEDBConnection = Nothing
    Me.txtAnzahl_03.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_03.SelectOnFocus = True
    Me.txtAnzahl_03.SelectSQL = ""
    Me.txtAnzahl_03.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_03.TabIndex = 2
    Me.txtAnzahl_03.TagExt = Nothing
    Me.txtAnzahl_03.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_03.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_03.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_03.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_03.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_03.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_03.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_03.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_03.Value = ""
    Me.txtAnzahl_03.ValueMember = ""
    '
    'txtAnzahl_02
    '
    Me.txtAnzahl_02.AccessibleName = "2 cm"
    Me.txtAnzahl_02.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_02.AllowedChars = "0123456789"
    Me.txtAnzahl_02.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_02.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_02.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_02.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_02.ButtonImageUser = Nothing
    Me.txtAnzahl_02.ButtonTabStop = False
    Me.txtAnzahl_02.ButtonToolTip = ""
    Me.txtAnzahl_02.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_02.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_02.ContextMenuInt = Nothing
    Me.txtAnzahl_02.DisplayMember = ""
    Me.txtAnzahl_02.DisplayText = ""
    Me.txtAnzahl_02.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_02.DropDownWidth = 80
    Me.txtAnzahl_02.EingabeToolTip = ""
    Me.txtAnzahl_02.Einheit = "Label1"
    Me.txtAnzahl_02.EinheitWidth = 30
    Me.txtAnzahl_02.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_02.FileDialog_FilterIndex = 1
    Me.txtAnzahl_02.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_02.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_02.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_02.IsButtonEnabled = True
    Me.txtAnzahl_02.IsButtonVisible = False
    Me.txtAnzahl_02.IsCheckForDistinctValues = True
    Me.txtAnzahl_02.IsCheckForListItems = False
    Me.txtAnzahl_02.IsDisableEvents = False
    Me.txtAnzahl_02.IsEinheitVisible = False
    Me.txtAnzahl_02.IsLabelBold = False
    Me.txtAnzahl_02.IsLabelVisible = True
    Me.txtAnzahl_02.IsMultiLine = False
    Me.txtAnzahl_02.IsReadOnly = False
    Me.txtAnzahl_02.IsShowActiveBackColor = False
    Me.txtAnzahl_02.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_02.IsSorted = True
    Me.txtAnzahl_02.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_02.Label = "2 cm"
    Me.txtAnzahl_02.LabelWidth = 70
    Me.txtAnzahl_02.Location = New System.Drawing.Point(8, 29)
    Me.txtAnzahl_02.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_02.MaxLength = 32767
    Me.txtAnzahl_02.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_02.Name = "txtAnzahl_02"
    Me.txtAnzahl_02.OLEDBConnection = Nothing
    Me.txtAnzahl_02.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_02.SelectOnFocus = True
    Me.txtAnzahl_02.SelectSQL = ""
    Me.txtAnzahl_02.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_02.TabIndex = 1
    Me.txtAnzahl_02.TagExt = Nothing
    Me.txtAnzahl_02.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_02.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_02.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_02.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_02.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_02.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_02.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_02.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_02.Value = ""
    Me.txtAnzahl_02.ValueMember = ""
    '
    'txtAnzahl_01
    '
    Me.txtAnzahl_01.AccessibleName = "1 cm"
    Me.txtAnzahl_01.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtAnzahl_01.AllowedChars = "0123456789"
    Me.txtAnzahl_01.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtAnzahl_01.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtAnzahl_01.BackGroundColor = System.Drawing.Color.Empty
    Me.txtAnzahl_01.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtAnzahl_01.ButtonImageUser = Nothing
    Me.txtAnzahl_01.ButtonTabStop = False
    Me.txtAnzahl_01.ButtonToolTip = ""
    Me.txtAnzahl_01.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtAnzahl_01.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
    Me.txtAnzahl_01.ContextMenuInt = Nothing
    Me.txtAnzahl_01.DisplayMember = ""
    Me.txtAnzahl_01.DisplayText = ""
    Me.txtAnzahl_01.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAnzahl_01.DropDownWidth = 80
    Me.txtAnzahl_01.EingabeToolTip = ""
    Me.txtAnzahl_01.Einheit = "Label1"
    Me.txtAnzahl_01.EinheitWidth = 30
    Me.txtAnzahl_01.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.txtAnzahl_01.FileDialog_FilterIndex = 1
    Me.txtAnzahl_01.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.txtAnzahl_01.FileDialog_ShowNewFolderButton = True
    Me.txtAnzahl_01.ForeColor = System.Drawing.Color.Coral
    Me.txtAnzahl_01.IsButtonEnabled = True
    Me.txtAnzahl_01.IsButtonVisible = False
    Me.txtAnzahl_01.IsCheckForDistinctValues = True
    Me.txtAnzahl_01.IsCheckForListItems = False
    Me.txtAnzahl_01.IsDisableEvents = False
    Me.txtAnzahl_01.IsEinheitVisible = False
    Me.txtAnzahl_01.IsLabelBold = False
    Me.txtAnzahl_01.IsLabelVisible = True
    Me.txtAnzahl_01.IsMultiLine = False
    Me.txtAnzahl_01.IsReadOnly = False
    Me.txtAnzahl_01.IsShowActiveBackColor = False
    Me.txtAnzahl_01.IsShowReadOnlyBackColor = True
    Me.txtAnzahl_01.IsSorted = True
    Me.txtAnzahl_01.IsUseAdjustWidthComboBox = True
    Me.txtAnzahl_01.Label = "1 cm"
    Me.txtAnzahl_01.LabelWidth = 70
    Me.txtAnzahl_01.Location = New System.Drawing.Point(8, 5)
    Me.txtAnzahl_01.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
    Me.txtAnzahl_01.MaxLength = 32767
    Me.txtAnzahl_01.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtAnzahl_01.Name = "txtAnzahl_01"
    Me.txtAnzahl_01.OLEDBConnection = Nothing
    Me.txtAnzahl_01.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtAnzahl_01.SelectOnFocus = True
    Me.txtAnzahl_01.SelectSQL = ""
    Me.txtAnzahl_01.Size = New System.Drawing.Size(162, 21)
    Me.txtAnzahl_01.TabIndex = 0
    Me.txtAnzahl_01.TagExt = Nothing
    Me.txtAnzahl_01.TextActiveBackColor = System.Drawing.Color.White
    Me.txtAnzahl_01.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtAnzahl_01.TextBackColor = System.Drawing.Color.White
    Me.txtAnzahl_01.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
    Me.txtAnzahl_01.TextColor = System.Drawing.Color.Black
    Me.txtAnzahl_01.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.txtAnzahl_01.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtAnzahl_01.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
    Me.txtAnzahl_01.Value = ""
    Me.txtAnzahl_01.ValueMember = ""
    '
    'HeaderAnzahlen
    '
    Me.HeaderAnzahlen.AllowButtonSpecToolTips = True
    Me.HeaderAnzahlen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdFanglisteClear})
    Me.HeaderAnzahlen.Dock = System.Windows.Forms.DockStyle.Top
    Me.HeaderAnzahlen.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.HeaderAnzahlen.Location = New System.Drawing.Point(0, 0)
    Me.HeaderAnzahlen.Name = "HeaderAnzahlen"
    Me.HeaderAnzahlen.Size = New System.Drawing.Size(853, 24)
    Me.HeaderAnzahlen.TabIndex = 3
    Me.HeaderAnzahlen.Values.Description = ""
    Me.HeaderAnzahlen.Values.Heading = "Anzahlen in verschiedenen Fischlängen"
    Me.HeaderAnzahlen.Values.Image = Nothing
    '
    'cmdFanglisteClear
    '
    Me.cmdFanglisteClear.Image = My.Resources.Resources.Empty
    Me.cmdFanglisteClear.ToolTipTitle = "Alle Werte entfernen"
    Me.cmdFanglisteClear.UniqueName = "f42c7d2bb8424132b52eeb2d2216bdfa"
    '
    'PanelFangliste
    '
    Me.PanelFangliste.Controls.Add(Me.tlpAnzahl)
    Me.PanelFangliste.Controls.Add(Me.HeaderAnzahlen)
    Me.PanelFangliste.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelFangliste.Location = New System.Drawing.Point(0, 244)
    Me.PanelFangliste.Name = "PanelFangliste"
    Me.PanelFangliste.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.PanelFangliste.Size = New System.Drawing.Size(853, 274)
    Me.PanelFangliste.TabIndex = 4
    '
    'PanelBemerkungIntern
    '
    Me.PanelBemerkungIntern.Controls.Add(Me.ChartControl)
    Me.PanelBemerkungIntern.Controls.Add(Me.HeaderVerteilung)
    Me.PanelBemerkungIntern.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelBemerkungIntern.Location = New System.Drawing.Point(0, 518)
    Me.PanelBemerkungIntern.Name = "PanelBemerkungIntern"
    Me.PanelBemerkungIntern.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.PanelBemerkungIntern.Size = New System.Drawing.Size(853, 199)
    Me.PanelBemerkungIntern.TabIndex = 20
    '
    'ChartControl
    '
    Me.ChartControl.ChartArea.CursorLocation = New System.Drawing.Point(0, 0)
    Me.ChartControl.ChartArea.CursorReDraw = False
    Me.ChartControl.ChartInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.PatternStyle.None, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Transparent)
    Me.ChartControl.DataSourceName = "[none]"
    Me.ChartControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ChartControl.IsWindowLess = False
    Me.ChartControl.Legend.Location = New System.Drawing.Point(730, 75)
    Me.ChartControl.Legend.Visible = False
    Me.ChartControl.Localize = Nothing
    Me.ChartControl.Location = New System.Drawing.Point(0, 24)
    Me.ChartControl.Name = "ChartControl"
    Me.ChartControl.PrimaryXAxis.LogLabelsDisplayMode = Syncfusion.Windows.Forms.Chart.LogLabelsDisplayMode.[Default]
    Me.ChartControl.PrimaryXAxis.Margin = True
    Me.ChartControl.PrimaryYAxis.LogLabelsDisplayMode = Syncfusion.Windows.Forms.Chart.LogLabelsDisplayMode.[Default]
    Me.ChartControl.PrimaryYAxis.Margin = True
    Me.ChartControl.ShowScrollBars = False
    Me.ChartControl.Size = New System.Drawing.Size(853, 175)
    Me.ChartControl.TabIndex = 24
    Me.ChartControl.Title.Name = "Default"
    Me.ChartControl.ToolBar.EnableDefaultItems = False
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarSaveItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarCopyItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarPrintItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarPrintPreviewItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarSplitter1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarPaletteItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarStyleItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarTypeItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarSeries3DItem1)
    Me.ChartControl.ToolBar.Items.Add(ChartToolBarShowLegendItem1)
    Me.ChartControl.VisualTheme = ""
    '
    'HeaderVerteilung
    '
    Me.HeaderVerteilung.AllowButtonSpecToolTips = True
    Me.HeaderVerteilung.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdBemerkungDummy})
    Me.HeaderVerteilung.Dock = System.Windows.Forms.DockStyle.Top
    Me.HeaderVerteilung.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.HeaderVerteilung.Location = New System.Drawing.Point(0, 0)
    Me.HeaderVerteilung.Name = "HeaderVerteilung"
    Me.HeaderVerteilung.Size = New System.Drawing.Size(853, 24)
    Me.HeaderVerteilung.TabIndex = 23
    Me.HeaderVerteilung.Values.Description = ""
    Me.HeaderVerteilung.Values.Heading = "Verteilung der Fischlängen"
    Me.HeaderVerteilung.Values.Image = Nothing
    '
    'cmdBemerkungDummy
    '
    Me.cmdBemerkungDummy.Image = My.Resources.Resources.Empty
    Me.cmdBemerkungDummy.UniqueName = "699678E877934C1EF8ABFEAF4D1E9A8D"
    '
    'frmEditFischkataster
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(853, 755)
    Me.Controls.Add(Me.PanelBemerkungIntern)
    Me.Controls.Add(Me.PanelFangliste)
    Me.Controls.Add(Me.PanelMain)
    Me.Controls.Add(Me.FormFooter)
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(650, 550)
    Me.Name = "frmEditFischkataster"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Fischkataster"
    CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelMain.ResumeLayout(False)
    Me.PanelMain.PerformLayout()
    Me.tlpMain.ResumeLayout(False)
    CType(Me.panMainCenter, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panMainCenter.ResumeLayout(False)
    Me.panMainCenter.PerformLayout()
    CType(Me.panMainLeft, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panMainLeft.ResumeLayout(False)
    Me.panMainLeft.PerformLayout()
    Me.tlpAnzahl.ResumeLayout(False)
    CType(Me.PanelFangliste, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelFangliste.ResumeLayout(False)
    Me.PanelFangliste.PerformLayout()
    CType(Me.PanelBemerkungIntern, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelBemerkungIntern.ResumeLayout(False)
    Me.PanelBemerkungIntern.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

End Class
