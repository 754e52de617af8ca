Imports NORNERIO.Standard.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fischkataster_Standardwerte
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fischkataster_Standardwerte))
        Me.panMainCenter = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtErfassungstyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGeraet = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBefischer = New NORNERIO.Standard.Controls.FilterTextBox()
        CType(Me.panMainCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMainCenter.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMainCenter
        '
        Me.panMainCenter.AutoScroll = True
        Me.panMainCenter.AutoScrollMinSize = New System.Drawing.Size(0, 165)
        Me.panMainCenter.Controls.Add(Me.txtErfassungstyp)
        Me.panMainCenter.Controls.Add(Me.txtGeraet)
        Me.panMainCenter.Controls.Add(Me.txtNachweistyp)
        Me.panMainCenter.Controls.Add(Me.txtHerkunft)
        Me.panMainCenter.Controls.Add(Me.txtHerausgabe)
        Me.panMainCenter.Controls.Add(Me.txtVerwendung)
        Me.panMainCenter.Controls.Add(Me.txtBefischer)
        Me.panMainCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMainCenter.Location = New System.Drawing.Point(0, 0)
        Me.panMainCenter.Name = "panMainCenter"
        Me.panMainCenter.Padding = New System.Windows.Forms.Padding(5)
        Me.panMainCenter.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panMainCenter.Size = New System.Drawing.Size(715, 202)
        Me.panMainCenter.TabIndex = 2
        '
        'txtErfassungstyp
        '
        Me.txtErfassungstyp.AccessibleName = "Erfassungstyp"
        Me.txtErfassungstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtErfassungstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErfassungstyp.BackColor = System.Drawing.Color.White
        Me.txtErfassungstyp.ButtonTabStop = False
        Me.txtErfassungstyp.ButtonToolTip = "Erfassungstyp auswählen"
        Me.txtErfassungstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtErfassungstyp.DataFilter = ""
        Me.txtErfassungstyp.DataTable = Nothing
        Me.txtErfassungstyp.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtErfassungstyp.DisplayMember = ""
        Me.txtErfassungstyp.ExcludeSearchColumns = CType(resources.GetObject("txtErfassungstyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtErfassungstyp.InfoText = ""
        Me.txtErfassungstyp.IsButtonEnabled = True
        Me.txtErfassungstyp.IsClosePopupIfNone = True
        Me.txtErfassungstyp.IsLabelBold = False
        Me.txtErfassungstyp.IsLabelVisible = True
        Me.txtErfassungstyp.IsOpenPopupIfNone = True
        Me.txtErfassungstyp.IsReadOnly = False
        Me.txtErfassungstyp.IsResetTextOnValidate = True
        Me.txtErfassungstyp.IsShowActiveBackColor = False
        Me.txtErfassungstyp.IsShowAllIfNone = True
        Me.txtErfassungstyp.IsShowAllIfOnlyOneLeft = False
        Me.txtErfassungstyp.IsShowInfoTextTooltip = False
        Me.txtErfassungstyp.IsShowListToolTips = True
        Me.txtErfassungstyp.IsShowReadOnlyBackColor = True
        Me.txtErfassungstyp.IsSorted = True
        Me.txtErfassungstyp.Label = "Erfassungstyp"
        Me.txtErfassungstyp.LabelWidth = 110
        Me.txtErfassungstyp.ListTimerInterval = 200
        Me.txtErfassungstyp.ListToolTipsDelay = 1000
        Me.txtErfassungstyp.ListToolTipsPositionDelta_X = 10
        Me.txtErfassungstyp.ListToolTipsPositionDelta_Y = 24
        Me.txtErfassungstyp.Location = New System.Drawing.Point(8, 35)
        Me.txtErfassungstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErfassungstyp.Name = "txtErfassungstyp"
        Me.txtErfassungstyp.OnlySearchColumns = CType(resources.GetObject("txtErfassungstyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtErfassungstyp.OwnerForm = Nothing
        Me.txtErfassungstyp.PopupMinimumWidth = 300
        Me.txtErfassungstyp.SearchInText = True
        Me.txtErfassungstyp.SearchInValueMember = True
        Me.txtErfassungstyp.SearchOnlyDisplayMember = False
        Me.txtErfassungstyp.SelectOnFocus = True
        Me.txtErfassungstyp.Size = New System.Drawing.Size(697, 21)
        Me.txtErfassungstyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtErfassungstyp.SortedColumn = ""
        Me.txtErfassungstyp.TabIndex = 1
        Me.txtErfassungstyp.TagExt = Nothing
        Me.txtErfassungstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErfassungstyp.TextBackColor = System.Drawing.Color.White
        Me.txtErfassungstyp.TextBorderColor = Nothing
        Me.txtErfassungstyp.TextColor = System.Drawing.Color.Black
        Me.txtErfassungstyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtErfassungstyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtErfassungstyp.Ticks = CType(0, Long)
        Me.txtErfassungstyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtErfassungstyp.Value = ""
        Me.txtErfassungstyp.ValueMember = ""
        Me.txtErfassungstyp.VisibleColumns = CType(resources.GetObject("txtErfassungstyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtErfassungstyp.WatermarkText = ""
        '
        'txtGeraet
        '
        Me.txtGeraet.AccessibleName = "Gerät"
        Me.txtGeraet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeraet.AllowedChars = ""
        Me.txtGeraet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeraet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeraet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeraet.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeraet.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeraet.ButtonImageUser = Nothing
        Me.txtGeraet.ButtonTabStop = False
        Me.txtGeraet.ButtonToolTip = ""
        Me.txtGeraet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeraet.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGeraet.ContextMenuInt = Nothing
        Me.txtGeraet.DisplayMember = ""
        Me.txtGeraet.DisplayText = ""
        Me.txtGeraet.DropDownWidth = 80
        Me.txtGeraet.EingabeToolTip = ""
        Me.txtGeraet.Einheit = "Label1"
        Me.txtGeraet.EinheitWidth = 30
        Me.txtGeraet.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeraet.FileDialog_FilterIndex = 1
        Me.txtGeraet.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeraet.FileDialog_ShowNewFolderButton = True
        Me.txtGeraet.ForeColor = System.Drawing.Color.Coral
        Me.txtGeraet.IsButtonEnabled = True
        Me.txtGeraet.IsButtonVisible = False
        Me.txtGeraet.IsCheckForDistinctValues = True
        Me.txtGeraet.IsCheckForListItems = False
        Me.txtGeraet.IsDisableEvents = False
        Me.txtGeraet.IsEinheitVisible = False
        Me.txtGeraet.IsLabelBold = False
        Me.txtGeraet.IsLabelVisible = True
        Me.txtGeraet.IsMultiLine = False
        Me.txtGeraet.IsReadOnly = False
        Me.txtGeraet.IsShowActiveBackColor = False
        Me.txtGeraet.IsShowReadOnlyBackColor = True
        Me.txtGeraet.IsSorted = True
        Me.txtGeraet.IsUseAdjustWidthComboBox = True
        Me.txtGeraet.Label = "Gerät"
        Me.txtGeraet.LabelWidth = 110
        Me.txtGeraet.Location = New System.Drawing.Point(8, 62)
        Me.txtGeraet.MaxLength = 32767
        Me.txtGeraet.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeraet.Name = "txtGeraet"
        Me.txtGeraet.OLEDBConnection = Nothing
        Me.txtGeraet.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeraet.SelectOnFocus = True
        Me.txtGeraet.SelectSQL = ""
        Me.txtGeraet.Size = New System.Drawing.Size(697, 21)
        Me.txtGeraet.TabIndex = 2
        Me.txtGeraet.TagExt = Nothing
        Me.txtGeraet.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeraet.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeraet.TextBackColor = System.Drawing.Color.White
        Me.txtGeraet.TextBorderColor = Nothing
        Me.txtGeraet.TextColor = System.Drawing.Color.Black
        Me.txtGeraet.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeraet.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeraet.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeraet.Value = ""
        Me.txtGeraet.ValueMember = ""
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleName = "Nachweistyp"
        Me.txtNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweistyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNachweistyp.BackColor = System.Drawing.Color.White
        Me.txtNachweistyp.ButtonTabStop = False
        Me.txtNachweistyp.ButtonToolTip = "Nachweistyp auswählen"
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
        Me.txtNachweistyp.IsLabelVisible = True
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
        Me.txtNachweistyp.Label = "Nachweistyp"
        Me.txtNachweistyp.LabelWidth = 110
        Me.txtNachweistyp.ListTimerInterval = 200
        Me.txtNachweistyp.ListToolTipsDelay = 1000
        Me.txtNachweistyp.ListToolTipsPositionDelta_X = 10
        Me.txtNachweistyp.ListToolTipsPositionDelta_Y = 24
        Me.txtNachweistyp.Location = New System.Drawing.Point(8, 142)
        Me.txtNachweistyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.OnlySearchColumns = CType(resources.GetObject("txtNachweistyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.OwnerForm = Nothing
        Me.txtNachweistyp.PopupMinimumWidth = 300
        Me.txtNachweistyp.SearchInText = True
        Me.txtNachweistyp.SearchInValueMember = True
        Me.txtNachweistyp.SearchOnlyDisplayMember = False
        Me.txtNachweistyp.SelectOnFocus = True
        Me.txtNachweistyp.Size = New System.Drawing.Size(697, 21)
        Me.txtNachweistyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtNachweistyp.SortedColumn = ""
        Me.txtNachweistyp.TabIndex = 5
        Me.txtNachweistyp.TagExt = Nothing
        Me.txtNachweistyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBackColor = System.Drawing.Color.White
        Me.txtNachweistyp.TextBorderColor = Nothing
        Me.txtNachweistyp.TextColor = System.Drawing.Color.Black
        Me.txtNachweistyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNachweistyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNachweistyp.Ticks = CType(0, Long)
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtNachweistyp.Value = ""
        Me.txtNachweistyp.ValueMember = ""
        Me.txtNachweistyp.VisibleColumns = CType(resources.GetObject("txtNachweistyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtNachweistyp.WatermarkText = ""
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerkunft.BackColor = System.Drawing.Color.White
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Herkunft auswählen"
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
        Me.txtHerkunft.IsLabelVisible = True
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
        Me.txtHerkunft.Label = "Herkunft"
        Me.txtHerkunft.LabelWidth = 110
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(8, 115)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(697, 21)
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
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerausgabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHerausgabe.BackColor = System.Drawing.Color.White
        Me.txtHerausgabe.ButtonTabStop = False
        Me.txtHerausgabe.ButtonToolTip = "Herausgabegenauigkeit auswählen"
        Me.txtHerausgabe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerausgabe.DataFilter = ""
        Me.txtHerausgabe.DataTable = Nothing
        Me.txtHerausgabe.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtHerausgabe.DisplayMember = ""
        Me.txtHerausgabe.ExcludeSearchColumns = CType(resources.GetObject("txtHerausgabe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.InfoText = ""
        Me.txtHerausgabe.IsButtonEnabled = True
        Me.txtHerausgabe.IsClosePopupIfNone = True
        Me.txtHerausgabe.IsLabelBold = False
        Me.txtHerausgabe.IsLabelVisible = True
        Me.txtHerausgabe.IsOpenPopupIfNone = True
        Me.txtHerausgabe.IsReadOnly = False
        Me.txtHerausgabe.IsResetTextOnValidate = True
        Me.txtHerausgabe.IsShowActiveBackColor = False
        Me.txtHerausgabe.IsShowAllIfNone = True
        Me.txtHerausgabe.IsShowAllIfOnlyOneLeft = False
        Me.txtHerausgabe.IsShowInfoTextTooltip = False
        Me.txtHerausgabe.IsShowListToolTips = True
        Me.txtHerausgabe.IsShowReadOnlyBackColor = True
        Me.txtHerausgabe.IsSorted = True
        Me.txtHerausgabe.Label = "Herausgabe"
        Me.txtHerausgabe.LabelWidth = 110
        Me.txtHerausgabe.ListTimerInterval = 200
        Me.txtHerausgabe.ListToolTipsDelay = 1000
        Me.txtHerausgabe.ListToolTipsPositionDelta_X = 10
        Me.txtHerausgabe.ListToolTipsPositionDelta_Y = 24
        Me.txtHerausgabe.Location = New System.Drawing.Point(8, 88)
        Me.txtHerausgabe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.OnlySearchColumns = CType(resources.GetObject("txtHerausgabe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.OwnerForm = Nothing
        Me.txtHerausgabe.PopupMinimumWidth = 300
        Me.txtHerausgabe.SearchInText = True
        Me.txtHerausgabe.SearchInValueMember = True
        Me.txtHerausgabe.SearchOnlyDisplayMember = False
        Me.txtHerausgabe.SelectOnFocus = True
        Me.txtHerausgabe.Size = New System.Drawing.Size(697, 21)
        Me.txtHerausgabe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerausgabe.SortedColumn = ""
        Me.txtHerausgabe.TabIndex = 3
        Me.txtHerausgabe.TagExt = Nothing
        Me.txtHerausgabe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBackColor = System.Drawing.Color.White
        Me.txtHerausgabe.TextBorderColor = Nothing
        Me.txtHerausgabe.TextColor = System.Drawing.Color.Black
        Me.txtHerausgabe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerausgabe.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerausgabe.Ticks = CType(0, Long)
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHerausgabe.Value = ""
        Me.txtHerausgabe.ValueMember = ""
        Me.txtHerausgabe.VisibleColumns = CType(resources.GetObject("txtHerausgabe.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerausgabe.WatermarkText = ""
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerwendung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerwendung.BackColor = System.Drawing.Color.White
        Me.txtVerwendung.ButtonTabStop = False
        Me.txtVerwendung.ButtonToolTip = "Verwendung auswählen"
        Me.txtVerwendung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerwendung.DataFilter = ""
        Me.txtVerwendung.DataTable = Nothing
        Me.txtVerwendung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtVerwendung.DisplayMember = ""
        Me.txtVerwendung.ExcludeSearchColumns = CType(resources.GetObject("txtVerwendung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.InfoText = ""
        Me.txtVerwendung.IsButtonEnabled = True
        Me.txtVerwendung.IsClosePopupIfNone = True
        Me.txtVerwendung.IsLabelBold = False
        Me.txtVerwendung.IsLabelVisible = True
        Me.txtVerwendung.IsOpenPopupIfNone = True
        Me.txtVerwendung.IsReadOnly = False
        Me.txtVerwendung.IsResetTextOnValidate = True
        Me.txtVerwendung.IsShowActiveBackColor = False
        Me.txtVerwendung.IsShowAllIfNone = True
        Me.txtVerwendung.IsShowAllIfOnlyOneLeft = False
        Me.txtVerwendung.IsShowInfoTextTooltip = False
        Me.txtVerwendung.IsShowListToolTips = True
        Me.txtVerwendung.IsShowReadOnlyBackColor = True
        Me.txtVerwendung.IsSorted = True
        Me.txtVerwendung.Label = "Verwendung"
        Me.txtVerwendung.LabelWidth = 110
        Me.txtVerwendung.ListTimerInterval = 200
        Me.txtVerwendung.ListToolTipsDelay = 1000
        Me.txtVerwendung.ListToolTipsPositionDelta_X = 10
        Me.txtVerwendung.ListToolTipsPositionDelta_Y = 24
        Me.txtVerwendung.Location = New System.Drawing.Point(8, 169)
        Me.txtVerwendung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.OnlySearchColumns = CType(resources.GetObject("txtVerwendung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.OwnerForm = Nothing
        Me.txtVerwendung.PopupMinimumWidth = 300
        Me.txtVerwendung.SearchInText = True
        Me.txtVerwendung.SearchInValueMember = True
        Me.txtVerwendung.SearchOnlyDisplayMember = False
        Me.txtVerwendung.SelectOnFocus = True
        Me.txtVerwendung.Size = New System.Drawing.Size(697, 21)
        Me.txtVerwendung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtVerwendung.SortedColumn = ""
        Me.txtVerwendung.TabIndex = 6
        Me.txtVerwendung.TagExt = Nothing
        Me.txtVerwendung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBackColor = System.Drawing.Color.White
        Me.txtVerwendung.TextBorderColor = Nothing
        Me.txtVerwendung.TextColor = System.Drawing.Color.Black
        Me.txtVerwendung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerwendung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtVerwendung.Ticks = CType(0, Long)
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtVerwendung.Value = ""
        Me.txtVerwendung.ValueMember = ""
        Me.txtVerwendung.VisibleColumns = CType(resources.GetObject("txtVerwendung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtVerwendung.WatermarkText = ""
        '
        'txtBefischer
        '
        Me.txtBefischer.AccessibleName = "Befischer"
        Me.txtBefischer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBefischer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBefischer.BackColor = System.Drawing.Color.White
        Me.txtBefischer.ButtonTabStop = False
        Me.txtBefischer.ButtonToolTip = "Befischer auswählen"
        Me.txtBefischer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBefischer.DataFilter = ""
        Me.txtBefischer.DataTable = Nothing
        Me.txtBefischer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBefischer.DisplayMember = ""
        Me.txtBefischer.ExcludeSearchColumns = CType(resources.GetObject("txtBefischer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBefischer.InfoText = ""
        Me.txtBefischer.IsButtonEnabled = True
        Me.txtBefischer.IsClosePopupIfNone = True
        Me.txtBefischer.IsLabelBold = False
        Me.txtBefischer.IsLabelVisible = True
        Me.txtBefischer.IsOpenPopupIfNone = True
        Me.txtBefischer.IsReadOnly = False
        Me.txtBefischer.IsResetTextOnValidate = True
        Me.txtBefischer.IsShowActiveBackColor = False
        Me.txtBefischer.IsShowAllIfNone = True
        Me.txtBefischer.IsShowAllIfOnlyOneLeft = False
        Me.txtBefischer.IsShowInfoTextTooltip = False
        Me.txtBefischer.IsShowListToolTips = True
        Me.txtBefischer.IsShowReadOnlyBackColor = True
        Me.txtBefischer.IsSorted = True
        Me.txtBefischer.Label = "Befischer"
        Me.txtBefischer.LabelWidth = 110
        Me.txtBefischer.ListTimerInterval = 200
        Me.txtBefischer.ListToolTipsDelay = 1000
        Me.txtBefischer.ListToolTipsPositionDelta_X = 10
        Me.txtBefischer.ListToolTipsPositionDelta_Y = 24
        Me.txtBefischer.Location = New System.Drawing.Point(8, 8)
        Me.txtBefischer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBefischer.Name = "txtBefischer"
        Me.txtBefischer.OnlySearchColumns = CType(resources.GetObject("txtBefischer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBefischer.OwnerForm = Nothing
        Me.txtBefischer.PopupMinimumWidth = 300
        Me.txtBefischer.SearchInText = True
        Me.txtBefischer.SearchInValueMember = True
        Me.txtBefischer.SearchOnlyDisplayMember = False
        Me.txtBefischer.SelectOnFocus = True
        Me.txtBefischer.Size = New System.Drawing.Size(697, 21)
        Me.txtBefischer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBefischer.SortedColumn = ""
        Me.txtBefischer.TabIndex = 0
        Me.txtBefischer.TagExt = Nothing
        Me.txtBefischer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBefischer.TextBackColor = System.Drawing.Color.White
        Me.txtBefischer.TextBorderColor = Nothing
        Me.txtBefischer.TextColor = System.Drawing.Color.Black
        Me.txtBefischer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBefischer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBefischer.Ticks = CType(0, Long)
        Me.txtBefischer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtBefischer.Value = ""
        Me.txtBefischer.ValueMember = ""
        Me.txtBefischer.VisibleColumns = CType(resources.GetObject("txtBefischer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBefischer.WatermarkText = ""
        '
        'Fischkataster_Standardwerte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.panMainCenter)
        Me.Name = "Fischkataster_Standardwerte"
        Me.Size = New System.Drawing.Size(715, 202)
        CType(Me.panMainCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMainCenter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panMainCenter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBefischer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtGeraet As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtErfassungstyp As NORNERIO.Standard.Controls.FilterTextBox

End Class
