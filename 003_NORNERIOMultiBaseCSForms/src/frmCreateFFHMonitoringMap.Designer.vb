Imports NORNERIO.Standard.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateFFHMonitoringMap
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
        PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        panData2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        HeaderData2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        txtPageFooter = New NORNERIO.Standard.Controls.Eingabe()
        txtMapFooter = New NORNERIO.Standard.Controls.Eingabe()
        txtMapHeader = New NORNERIO.Standard.Controls.Eingabe()
        panData1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        HeaderData1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        ButtonSpecHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        txtDestinationPath = New NORNERIO.Standard.Controls.Eingabe()
        cboMapType = New NORNERIO.Standard.Controls.Eingabe()
        cboMapMode = New NORNERIO.Standard.Controls.Eingabe()
        KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        ButtonSpecAny = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        PanelMain.SuspendLayout()
        CType(panData2, System.ComponentModel.ISupportInitialize).BeginInit()
        panData2.SuspendLayout()
        CType(HeaderData2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(HeaderData2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        HeaderData2.Panel.SuspendLayout()
        HeaderData2.SuspendLayout()
        CType(panData1, System.ComponentModel.ISupportInitialize).BeginInit()
        panData1.SuspendLayout()
        CType(HeaderData1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(HeaderData1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        HeaderData1.Panel.SuspendLayout()
        HeaderData1.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanelMain
        ' 
        PanelMain.Controls.Add(panData2)
        PanelMain.Controls.Add(panData1)
        PanelMain.Dock = DockStyle.Fill
        PanelMain.Location = New Point(0, 31)
        PanelMain.Name = "PanelMain"
        PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        PanelMain.Size = New Size(585, 331)
        PanelMain.TabIndex = 28
        ' 
        ' panData2
        ' 
        panData2.Controls.Add(HeaderData2)
        panData2.Dock = DockStyle.Fill
        panData2.Location = New Point(0, 123)
        panData2.Name = "panData2"
        panData2.Padding = New Padding(5)
        panData2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        panData2.Size = New Size(585, 208)
        panData2.TabIndex = 30
        ' 
        ' HeaderData2
        ' 
        HeaderData2.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {ButtonSpecHeaderGroup1})
        HeaderData2.Dock = DockStyle.Fill
        HeaderData2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        HeaderData2.HeaderVisibleSecondary = False
        HeaderData2.Location = New Point(5, 5)
        HeaderData2.Name = "HeaderData2"
        ' 
        ' HeaderData2.Panel
        ' 
        HeaderData2.Panel.Controls.Add(txtPageFooter)
        HeaderData2.Panel.Controls.Add(txtMapFooter)
        HeaderData2.Panel.Controls.Add(txtMapHeader)
        HeaderData2.Panel.Margin = New Padding(3)
        HeaderData2.Panel.Padding = New Padding(3)
        HeaderData2.Size = New Size(575, 198)
        HeaderData2.TabIndex = 6
        HeaderData2.ValuesPrimary.Heading = "Weitere Kartenoptionen"
        HeaderData2.ValuesPrimary.Image = Nothing
        ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        ButtonSpecHeaderGroup1.Image = My.Resources.Resources.Empty
        ButtonSpecHeaderGroup1.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        ' 
        ' txtPageFooter
        ' 
        txtPageFooter.AllowedChars = ""
        txtPageFooter.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtPageFooter.AutoCompleteMode = AutoCompleteMode.None
        txtPageFooter.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtPageFooter.BackGroundColor = Color.Empty
        txtPageFooter.ButtonImage = Eingabe.eButtonImage.Open
        txtPageFooter.ButtonImageUser = Nothing
        txtPageFooter.ButtonTabStop = False
        txtPageFooter.ButtonToolTip = ""
        txtPageFooter.CharacterCasing = CharacterCasing.Normal
        txtPageFooter.CheckListItemsMode = Eingabe.eCheckListItemsMode.ManualInput
        txtPageFooter.ContextMenuInt = Nothing
        txtPageFooter.DisplayMember = ""
        txtPageFooter.DisplayText = ""
        txtPageFooter.DropDownWidth = 80
        txtPageFooter.EingabeToolTip = ""
        txtPageFooter.Einheit = "Label1"
        txtPageFooter.EinheitWidth = 30
        txtPageFooter.FileDialog_FileFilter = "Alle Dateien|*.*"
        txtPageFooter.FileDialog_FilterIndex = 1
        txtPageFooter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        txtPageFooter.FileDialog_ShowNewFolderButton = True
        txtPageFooter.ForeColor = Color.Coral
        txtPageFooter.IsButtonEnabled = True
        txtPageFooter.IsButtonVisible = False
        txtPageFooter.IsCheckForDistinctValues = True
        txtPageFooter.IsCheckForListItems = False
        txtPageFooter.IsDisableEvents = False
        txtPageFooter.IsEinheitVisible = False
        txtPageFooter.IsLabelBold = False
        txtPageFooter.IsLabelVisible = True
        txtPageFooter.IsMultiLine = True
        txtPageFooter.IsReadOnly = False
        txtPageFooter.IsShowActiveBackColor = False
        txtPageFooter.IsShowReadOnlyBackColor = True
        txtPageFooter.IsSorted = True
        txtPageFooter.IsUseAdjustWidthComboBox = True
        txtPageFooter.Label = "Text Fußzeile (Seite)"
        txtPageFooter.LabelWidth = 170
        txtPageFooter.Location = New Point(6, 116)
        txtPageFooter.MaxLength = 0
        txtPageFooter.MinimumSize = New Size(0, 21)
        txtPageFooter.Name = "txtPageFooter"
        txtPageFooter.OLEDBConnection = Nothing
        txtPageFooter.Scrollbars = ScrollBars.None
        txtPageFooter.SelectOnFocus = True
        txtPageFooter.SelectSQL = ""
        txtPageFooter.Size = New Size(561, 49)
        txtPageFooter.TabIndex = 3
        txtPageFooter.TagExt = Nothing
        txtPageFooter.TextActiveBackColor = Color.White
        txtPageFooter.TextAlign = HorizontalAlignment.Left
        txtPageFooter.TextBackColor = Color.White
        txtPageFooter.TextBorderColor = Nothing
        txtPageFooter.TextColor = Color.Black
        txtPageFooter.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtPageFooter.TextReadOnlyColor = Color.Gray
        txtPageFooter.Type = Eingabe.eType.Editor
        txtPageFooter.Value = ""
        txtPageFooter.ValueMember = ""
        ' 
        ' txtMapFooter
        ' 
        txtMapFooter.AllowedChars = ""
        txtMapFooter.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtMapFooter.AutoCompleteMode = AutoCompleteMode.None
        txtMapFooter.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtMapFooter.BackGroundColor = Color.Empty
        txtMapFooter.ButtonImage = Eingabe.eButtonImage.Open
        txtMapFooter.ButtonImageUser = Nothing
        txtMapFooter.ButtonTabStop = False
        txtMapFooter.ButtonToolTip = ""
        txtMapFooter.CharacterCasing = CharacterCasing.Normal
        txtMapFooter.CheckListItemsMode = Eingabe.eCheckListItemsMode.ManualInput
        txtMapFooter.ContextMenuInt = Nothing
        txtMapFooter.DisplayMember = ""
        txtMapFooter.DisplayText = ""
        txtMapFooter.DropDownWidth = 80
        txtMapFooter.EingabeToolTip = ""
        txtMapFooter.Einheit = "Label1"
        txtMapFooter.EinheitWidth = 30
        txtMapFooter.FileDialog_FileFilter = "Alle Dateien|*.*"
        txtMapFooter.FileDialog_FilterIndex = 1
        txtMapFooter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        txtMapFooter.FileDialog_ShowNewFolderButton = True
        txtMapFooter.ForeColor = Color.Coral
        txtMapFooter.IsButtonEnabled = True
        txtMapFooter.IsButtonVisible = False
        txtMapFooter.IsCheckForDistinctValues = True
        txtMapFooter.IsCheckForListItems = False
        txtMapFooter.IsDisableEvents = False
        txtMapFooter.IsEinheitVisible = False
        txtMapFooter.IsLabelBold = False
        txtMapFooter.IsLabelVisible = True
        txtMapFooter.IsMultiLine = True
        txtMapFooter.IsReadOnly = False
        txtMapFooter.IsShowActiveBackColor = False
        txtMapFooter.IsShowReadOnlyBackColor = True
        txtMapFooter.IsSorted = True
        txtMapFooter.IsUseAdjustWidthComboBox = True
        txtMapFooter.Label = "Text Fußzeile (Karte)"
        txtMapFooter.LabelWidth = 170
        txtMapFooter.Location = New Point(6, 61)
        txtMapFooter.MaxLength = 0
        txtMapFooter.MinimumSize = New Size(0, 21)
        txtMapFooter.Name = "txtMapFooter"
        txtMapFooter.OLEDBConnection = Nothing
        txtMapFooter.Scrollbars = ScrollBars.None
        txtMapFooter.SelectOnFocus = True
        txtMapFooter.SelectSQL = ""
        txtMapFooter.Size = New Size(561, 49)
        txtMapFooter.TabIndex = 2
        txtMapFooter.TagExt = Nothing
        txtMapFooter.TextActiveBackColor = Color.White
        txtMapFooter.TextAlign = HorizontalAlignment.Left
        txtMapFooter.TextBackColor = Color.White
        txtMapFooter.TextBorderColor = Nothing
        txtMapFooter.TextColor = Color.Black
        txtMapFooter.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtMapFooter.TextReadOnlyColor = Color.Gray
        txtMapFooter.Type = Eingabe.eType.Editor
        txtMapFooter.Value = ""
        txtMapFooter.ValueMember = ""
        ' 
        ' txtMapHeader
        ' 
        txtMapHeader.AllowedChars = ""
        txtMapHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtMapHeader.AutoCompleteMode = AutoCompleteMode.None
        txtMapHeader.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtMapHeader.BackGroundColor = Color.Empty
        txtMapHeader.ButtonImage = Eingabe.eButtonImage.Open
        txtMapHeader.ButtonImageUser = Nothing
        txtMapHeader.ButtonTabStop = False
        txtMapHeader.ButtonToolTip = ""
        txtMapHeader.CharacterCasing = CharacterCasing.Normal
        txtMapHeader.CheckListItemsMode = Eingabe.eCheckListItemsMode.ManualInput
        txtMapHeader.ContextMenuInt = Nothing
        txtMapHeader.DisplayMember = ""
        txtMapHeader.DisplayText = ""
        txtMapHeader.DropDownWidth = 80
        txtMapHeader.EingabeToolTip = ""
        txtMapHeader.Einheit = "Label1"
        txtMapHeader.EinheitWidth = 30
        txtMapHeader.FileDialog_FileFilter = "Alle Dateien|*.*"
        txtMapHeader.FileDialog_FilterIndex = 1
        txtMapHeader.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        txtMapHeader.FileDialog_ShowNewFolderButton = True
        txtMapHeader.ForeColor = Color.Coral
        txtMapHeader.IsButtonEnabled = True
        txtMapHeader.IsButtonVisible = False
        txtMapHeader.IsCheckForDistinctValues = True
        txtMapHeader.IsCheckForListItems = False
        txtMapHeader.IsDisableEvents = False
        txtMapHeader.IsEinheitVisible = False
        txtMapHeader.IsLabelBold = False
        txtMapHeader.IsLabelVisible = True
        txtMapHeader.IsMultiLine = True
        txtMapHeader.IsReadOnly = False
        txtMapHeader.IsShowActiveBackColor = False
        txtMapHeader.IsShowReadOnlyBackColor = True
        txtMapHeader.IsSorted = True
        txtMapHeader.IsUseAdjustWidthComboBox = True
        txtMapHeader.Label = "Text Kopfzeile (Legende)"
        txtMapHeader.LabelWidth = 170
        txtMapHeader.Location = New Point(6, 6)
        txtMapHeader.MaxLength = 0
        txtMapHeader.MinimumSize = New Size(0, 21)
        txtMapHeader.Name = "txtMapHeader"
        txtMapHeader.OLEDBConnection = Nothing
        txtMapHeader.Scrollbars = ScrollBars.None
        txtMapHeader.SelectOnFocus = True
        txtMapHeader.SelectSQL = ""
        txtMapHeader.Size = New Size(561, 49)
        txtMapHeader.TabIndex = 1
        txtMapHeader.TagExt = Nothing
        txtMapHeader.TextActiveBackColor = Color.White
        txtMapHeader.TextAlign = HorizontalAlignment.Left
        txtMapHeader.TextBackColor = Color.White
        txtMapHeader.TextBorderColor = Nothing
        txtMapHeader.TextColor = Color.Black
        txtMapHeader.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtMapHeader.TextReadOnlyColor = Color.Gray
        txtMapHeader.Type = Eingabe.eType.Editor
        txtMapHeader.Value = ""
        txtMapHeader.ValueMember = ""
        ' 
        ' panData1
        ' 
        panData1.Controls.Add(HeaderData1)
        panData1.Dock = DockStyle.Top
        panData1.Location = New Point(0, 0)
        panData1.Name = "panData1"
        panData1.Padding = New Padding(5)
        panData1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        panData1.Size = New Size(585, 123)
        panData1.TabIndex = 29
        ' 
        ' HeaderData1
        ' 
        HeaderData1.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {ButtonSpecHeaderGroup2})
        HeaderData1.Dock = DockStyle.Fill
        HeaderData1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        HeaderData1.HeaderVisibleSecondary = False
        HeaderData1.Location = New Point(5, 5)
        HeaderData1.Name = "HeaderData1"
        ' 
        ' HeaderData1.Panel
        ' 
        HeaderData1.Panel.Controls.Add(txtDestinationPath)
        HeaderData1.Panel.Controls.Add(cboMapType)
        HeaderData1.Panel.Controls.Add(cboMapMode)
        HeaderData1.Panel.Margin = New Padding(3)
        HeaderData1.Panel.Padding = New Padding(3)
        HeaderData1.Size = New Size(575, 113)
        HeaderData1.TabIndex = 6
        HeaderData1.ValuesPrimary.Heading = "Grundeinstellungen"
        HeaderData1.ValuesPrimary.Image = Nothing
        ButtonSpecHeaderGroup2.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        ButtonSpecHeaderGroup2.Image = My.Resources.Resources.Empty
        ButtonSpecHeaderGroup2.UniqueName = "d4c9749a817b47b2af01c4f178ae6708"
        ' 
        ' txtDestinationPath
        ' 
        txtDestinationPath.AllowedChars = ""
        txtDestinationPath.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        txtDestinationPath.AutoCompleteMode = AutoCompleteMode.None
        txtDestinationPath.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtDestinationPath.BackGroundColor = Color.Empty
        txtDestinationPath.ButtonImage = Eingabe.eButtonImage.Open
        txtDestinationPath.ButtonImageUser = Nothing
        txtDestinationPath.ButtonTabStop = False
        txtDestinationPath.ButtonToolTip = ""
        txtDestinationPath.CharacterCasing = CharacterCasing.Normal
        txtDestinationPath.CheckListItemsMode = Eingabe.eCheckListItemsMode.ManualInput
        txtDestinationPath.ContextMenuInt = Nothing
        txtDestinationPath.DisplayMember = ""
        txtDestinationPath.DisplayText = ""
        txtDestinationPath.DropDownWidth = 80
        txtDestinationPath.EingabeToolTip = ""
        txtDestinationPath.Einheit = "Label1"
        txtDestinationPath.EinheitWidth = 30
        txtDestinationPath.FileDialog_FileFilter = "Alle Dateien|*.*"
        txtDestinationPath.FileDialog_FilterIndex = 1
        txtDestinationPath.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        txtDestinationPath.FileDialog_ShowNewFolderButton = True
        txtDestinationPath.ForeColor = Color.Coral
        txtDestinationPath.IsButtonEnabled = True
        txtDestinationPath.IsButtonVisible = True
        txtDestinationPath.IsCheckForDistinctValues = True
        txtDestinationPath.IsCheckForListItems = False
        txtDestinationPath.IsDisableEvents = False
        txtDestinationPath.IsEinheitVisible = False
        txtDestinationPath.IsLabelBold = False
        txtDestinationPath.IsLabelVisible = True
        txtDestinationPath.IsMultiLine = False
        txtDestinationPath.IsReadOnly = False
        txtDestinationPath.IsShowActiveBackColor = False
        txtDestinationPath.IsShowReadOnlyBackColor = True
        txtDestinationPath.IsSorted = True
        txtDestinationPath.IsUseAdjustWidthComboBox = True
        txtDestinationPath.Label = "Ausgabeverzeichnis"
        txtDestinationPath.LabelWidth = 170
        txtDestinationPath.Location = New Point(6, 60)
        txtDestinationPath.MaxLength = 0
        txtDestinationPath.MinimumSize = New Size(0, 21)
        txtDestinationPath.Name = "txtDestinationPath"
        txtDestinationPath.OLEDBConnection = Nothing
        txtDestinationPath.Scrollbars = ScrollBars.None
        txtDestinationPath.SelectOnFocus = True
        txtDestinationPath.SelectSQL = ""
        txtDestinationPath.Size = New Size(561, 21)
        txtDestinationPath.TabIndex = 2
        txtDestinationPath.TagExt = Nothing
        txtDestinationPath.TextActiveBackColor = Color.White
        txtDestinationPath.TextAlign = HorizontalAlignment.Left
        txtDestinationPath.TextBackColor = Color.White
        txtDestinationPath.TextBorderColor = Nothing
        txtDestinationPath.TextColor = Color.Black
        txtDestinationPath.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        txtDestinationPath.TextReadOnlyColor = Color.Gray
        txtDestinationPath.Type = Eingabe.eType.Editor
        txtDestinationPath.Value = ""
        txtDestinationPath.ValueMember = ""
        ' 
        ' cboMapType
        ' 
        cboMapType.AllowedChars = ""
        cboMapType.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cboMapType.AutoCompleteMode = AutoCompleteMode.None
        cboMapType.AutoSizeMode = AutoSizeMode.GrowAndShrink
        cboMapType.BackGroundColor = Color.Empty
        cboMapType.ButtonImage = Eingabe.eButtonImage.Open
        cboMapType.ButtonImageUser = Nothing
        cboMapType.ButtonTabStop = False
        cboMapType.ButtonToolTip = ""
        cboMapType.CharacterCasing = CharacterCasing.Normal
        cboMapType.CheckListItemsMode = Eingabe.eCheckListItemsMode.ManualInput
        cboMapType.ContextMenuInt = Nothing
        cboMapType.DisplayMember = ""
        cboMapType.DisplayText = ""
        cboMapType.DropDownWidth = 80
        cboMapType.EingabeToolTip = ""
        cboMapType.Einheit = "Label1"
        cboMapType.EinheitWidth = 30
        cboMapType.FileDialog_FileFilter = "Alle Dateien|*.*"
        cboMapType.FileDialog_FilterIndex = 1
        cboMapType.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        cboMapType.FileDialog_ShowNewFolderButton = True
        cboMapType.ForeColor = Color.Coral
        cboMapType.IsButtonEnabled = True
        cboMapType.IsButtonVisible = False
        cboMapType.IsCheckForDistinctValues = True
        cboMapType.IsCheckForListItems = False
        cboMapType.IsDisableEvents = False
        cboMapType.IsEinheitVisible = False
        cboMapType.IsLabelBold = False
        cboMapType.IsLabelVisible = True
        cboMapType.IsMultiLine = False
        cboMapType.IsReadOnly = False
        cboMapType.IsShowActiveBackColor = False
        cboMapType.IsShowReadOnlyBackColor = True
        cboMapType.IsSorted = True
        cboMapType.IsUseAdjustWidthComboBox = True
        cboMapType.Label = "Hintergrundkarte: Karte"
        cboMapType.LabelWidth = 170
        cboMapType.Location = New Point(6, 33)
        cboMapType.MaxLength = 0
        cboMapType.MinimumSize = New Size(0, 21)
        cboMapType.Name = "cboMapType"
        cboMapType.OLEDBConnection = Nothing
        cboMapType.Scrollbars = ScrollBars.None
        cboMapType.SelectOnFocus = True
        cboMapType.SelectSQL = ""
        cboMapType.Size = New Size(561, 21)
        cboMapType.TabIndex = 1
        cboMapType.TagExt = Nothing
        cboMapType.TextActiveBackColor = Color.White
        cboMapType.TextAlign = HorizontalAlignment.Left
        cboMapType.TextBackColor = Color.White
        cboMapType.TextBorderColor = Nothing
        cboMapType.TextColor = Color.Black
        cboMapType.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        cboMapType.TextReadOnlyColor = Color.Gray
        cboMapType.Type = Eingabe.eType.Data
        cboMapType.Value = ""
        cboMapType.ValueMember = ""
        ' 
        ' cboMapMode
        ' 
        cboMapMode.AllowedChars = ""
        cboMapMode.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cboMapMode.AutoCompleteMode = AutoCompleteMode.None
        cboMapMode.AutoSizeMode = AutoSizeMode.GrowAndShrink
        cboMapMode.BackGroundColor = Color.Empty
        cboMapMode.ButtonImage = Eingabe.eButtonImage.Open
        cboMapMode.ButtonImageUser = Nothing
        cboMapMode.ButtonTabStop = False
        cboMapMode.ButtonToolTip = ""
        cboMapMode.CharacterCasing = CharacterCasing.Normal
        cboMapMode.CheckListItemsMode = Eingabe.eCheckListItemsMode.ManualInput
        cboMapMode.ContextMenuInt = Nothing
        cboMapMode.DisplayMember = ""
        cboMapMode.DisplayText = ""
        cboMapMode.DropDownWidth = 80
        cboMapMode.EingabeToolTip = ""
        cboMapMode.Einheit = "Label1"
        cboMapMode.EinheitWidth = 30
        cboMapMode.FileDialog_FileFilter = "Alle Dateien|*.*"
        cboMapMode.FileDialog_FilterIndex = 1
        cboMapMode.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        cboMapMode.FileDialog_ShowNewFolderButton = True
        cboMapMode.ForeColor = Color.Coral
        cboMapMode.IsButtonEnabled = True
        cboMapMode.IsButtonVisible = False
        cboMapMode.IsCheckForDistinctValues = True
        cboMapMode.IsCheckForListItems = False
        cboMapMode.IsDisableEvents = False
        cboMapMode.IsEinheitVisible = False
        cboMapMode.IsLabelBold = False
        cboMapMode.IsLabelVisible = True
        cboMapMode.IsMultiLine = False
        cboMapMode.IsReadOnly = False
        cboMapMode.IsShowActiveBackColor = False
        cboMapMode.IsShowReadOnlyBackColor = True
        cboMapMode.IsSorted = True
        cboMapMode.IsUseAdjustWidthComboBox = True
        cboMapMode.Label = "Hintergrundkarte: Typ"
        cboMapMode.LabelWidth = 170
        cboMapMode.Location = New Point(6, 6)
        cboMapMode.MaxLength = 0
        cboMapMode.MinimumSize = New Size(0, 21)
        cboMapMode.Name = "cboMapMode"
        cboMapMode.OLEDBConnection = Nothing
        cboMapMode.Scrollbars = ScrollBars.None
        cboMapMode.SelectOnFocus = True
        cboMapMode.SelectSQL = ""
        cboMapMode.Size = New Size(561, 21)
        cboMapMode.TabIndex = 0
        cboMapMode.TagExt = Nothing
        cboMapMode.TextActiveBackColor = Color.White
        cboMapMode.TextAlign = HorizontalAlignment.Left
        cboMapMode.TextBackColor = Color.White
        cboMapMode.TextBorderColor = Nothing
        cboMapMode.TextColor = Color.Black
        cboMapMode.TextReadOnlyBackColor = Color.FromArgb(CByte(248), CByte(248), CByte(248))
        cboMapMode.TextReadOnlyColor = Color.Gray
        cboMapMode.Type = Eingabe.eType.Data
        cboMapMode.Value = ""
        cboMapMode.ValueMember = ""
        ' 
        ' KryptonHeader
        ' 
        KryptonHeader.AllowButtonSpecToolTips = True
        KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {ButtonSpecAny})
        KryptonHeader.Dock = DockStyle.Top
        KryptonHeader.Location = New Point(0, 0)
        KryptonHeader.Name = "KryptonHeader"
        KryptonHeader.Size = New Size(585, 31)
        KryptonHeader.TabIndex = 0
        KryptonHeader.Values.Description = ""
        KryptonHeader.Values.Heading = "FFH-Monitoring Arbeitskarten erstellen"
        KryptonHeader.Values.Image = Nothing
        ' 
        ' ButtonSpecAny
        ' 
        ButtonSpecAny.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        ButtonSpecAny.Image = My.Resources.Resources.Empty
        ButtonSpecAny.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        ' 
        ' FormFooter
        ' 
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.BackColor = SystemColors.Control
        FormFooter.BackgroundColor = SystemColors.Control
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = True
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.LineColor = SystemColors.ControlDarkDark
        FormFooter.Location = New Point(0, 362)
        FormFooter.Margin = New Padding(4)
        FormFooter.MaximumSize = New Size(2000, 38)
        FormFooter.MinimumSize = New Size(300, 38)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&Arbeitskarten erstellen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(585, 38)
        FormFooter.TabIndex = 0
        ' 
        ' frmCreateFFHMonitoringMap
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(585, 400)
        Controls.Add(PanelMain)
        Controls.Add(KryptonHeader)
        Controls.Add(FormFooter)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCreateFFHMonitoringMap"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        PanelMain.ResumeLayout(False)
        CType(panData2, System.ComponentModel.ISupportInitialize).EndInit()
        panData2.ResumeLayout(False)
        CType(HeaderData2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        HeaderData2.Panel.ResumeLayout(False)
        CType(HeaderData2, System.ComponentModel.ISupportInitialize).EndInit()
        HeaderData2.ResumeLayout(False)
        CType(panData1, System.ComponentModel.ISupportInitialize).EndInit()
        panData1.ResumeLayout(False)
        CType(HeaderData1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        HeaderData1.Panel.ResumeLayout(False)
        CType(HeaderData1, System.ComponentModel.ISupportInitialize).EndInit()
        HeaderData1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderData1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cboMapMode As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panData1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panData2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderData2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cboMapType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPageFooter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMapFooter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMapHeader As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDestinationPath As NORNERIO.Standard.Controls.Eingabe
End Class
