Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateEtiketten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.Header_1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtNumColumns = New NORNERIO.Standard.Controls.Eingabe
        Me.txtNumRows = New NORNERIO.Standard.Controls.Eingabe
        Me.txtFontSize = New NORNERIO.Standard.Controls.Eingabe
        Me.txtPaddingLeft = New NORNERIO.Standard.Controls.Eingabe
        Me.txtPaddingTop = New NORNERIO.Standard.Controls.Eingabe
        Me.txtMarginLeft = New NORNERIO.Standard.Controls.Eingabe
        Me.txtMarginTop = New NORNERIO.Standard.Controls.Eingabe
        Me.txtHeight = New NORNERIO.Standard.Controls.Eingabe
        Me.txtWidth = New NORNERIO.Standard.Controls.Eingabe
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtFile = New NORNERIO.Standard.Controls.Eingabe
        Me.txtStartColumn = New NORNERIO.Standard.Controls.Eingabe
        Me.txtStartRow = New NORNERIO.Standard.Controls.Eingabe
        Me.Header_2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 430)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Etiketten ausgeben"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(532, 38)
        Me.FormFooter.TabIndex = 4
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.Header_1)
        Me.KryptonPanel.Controls.Add(Me.txtNumColumns)
        Me.KryptonPanel.Controls.Add(Me.txtNumRows)
        Me.KryptonPanel.Controls.Add(Me.txtFontSize)
        Me.KryptonPanel.Controls.Add(Me.txtPaddingLeft)
        Me.KryptonPanel.Controls.Add(Me.txtPaddingTop)
        Me.KryptonPanel.Controls.Add(Me.txtMarginLeft)
        Me.KryptonPanel.Controls.Add(Me.txtMarginTop)
        Me.KryptonPanel.Controls.Add(Me.txtHeight)
        Me.KryptonPanel.Controls.Add(Me.txtWidth)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(532, 281)
        Me.KryptonPanel.TabIndex = 5
        '
        'Header_1
        '
        Me.Header_1.AllowButtonSpecToolTips = True
        Me.Header_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_1.Location = New System.Drawing.Point(0, 0)
        Me.Header_1.Name = "Header_1"
        Me.Header_1.Size = New System.Drawing.Size(532, 22)
        Me.Header_1.TabIndex = 14
        Me.Header_1.Values.Description = ""
        Me.Header_1.Values.Heading = "Etiketteneigenschaften"
        Me.Header_1.Values.Image = Nothing
        '
        'txtNumColumns
        '
        Me.txtNumColumns.AllowedChars = "0123456789"
        Me.txtNumColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumColumns.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNumColumns.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNumColumns.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNumColumns.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNumColumns.ButtonTabStop = False
        Me.txtNumColumns.ButtonToolTip = ""
        Me.txtNumColumns.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNumColumns.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtNumColumns.ContextMenuInt = Nothing
        Me.txtNumColumns.DisplayText = ""
        Me.txtNumColumns.EingabeToolTip = ""
        Me.txtNumColumns.Einheit = ""
        Me.txtNumColumns.EinheitWidth = 40
        Me.txtNumColumns.ForeColor = System.Drawing.Color.Coral
        Me.txtNumColumns.IsButtonEnabled = True
        Me.txtNumColumns.IsButtonVisible = False
        Me.txtNumColumns.IsCheckForDistinctValues = True
        Me.txtNumColumns.IsCheckForListItems = False
        Me.txtNumColumns.IsDisableEvents = False
        Me.txtNumColumns.IsEinheitVisible = False
        Me.txtNumColumns.IsLabelBold = False
        Me.txtNumColumns.IsLabelVisible = True
        Me.txtNumColumns.IsMultiLine = False
        Me.txtNumColumns.IsReadOnly = False
        Me.txtNumColumns.IsShowActiveBackColor = False
        Me.txtNumColumns.IsSorted = True
        Me.txtNumColumns.Label = "Anzahl der Spalten pro Seite"
        Me.txtNumColumns.LabelWidth = 170
        Me.txtNumColumns.Location = New System.Drawing.Point(12, 190)
        Me.txtNumColumns.MaxLength = 32767
        Me.txtNumColumns.Name = "txtNumColumns"
        Me.txtNumColumns.OLEDBConnection = Nothing
        Me.txtNumColumns.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNumColumns.SelectOnFocus = True
        Me.txtNumColumns.SelectSQL = ""
        Me.txtNumColumns.Size = New System.Drawing.Size(508, 21)
        Me.txtNumColumns.TabIndex = 13
        Me.txtNumColumns.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNumColumns.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNumColumns.TextBackColor = System.Drawing.Color.White
        Me.txtNumColumns.TextColor = System.Drawing.Color.Black
        Me.txtNumColumns.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtNumColumns.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNumColumns.Value = ""
        '
        'txtNumRows
        '
        Me.txtNumRows.AllowedChars = "0123456789"
        Me.txtNumRows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumRows.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNumRows.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNumRows.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNumRows.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNumRows.ButtonTabStop = False
        Me.txtNumRows.ButtonToolTip = ""
        Me.txtNumRows.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNumRows.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtNumRows.ContextMenuInt = Nothing
        Me.txtNumRows.DisplayText = ""
        Me.txtNumRows.EingabeToolTip = ""
        Me.txtNumRows.Einheit = "Punkt"
        Me.txtNumRows.EinheitWidth = 40
        Me.txtNumRows.ForeColor = System.Drawing.Color.Coral
        Me.txtNumRows.IsButtonEnabled = True
        Me.txtNumRows.IsButtonVisible = False
        Me.txtNumRows.IsCheckForDistinctValues = True
        Me.txtNumRows.IsCheckForListItems = False
        Me.txtNumRows.IsDisableEvents = False
        Me.txtNumRows.IsEinheitVisible = False
        Me.txtNumRows.IsLabelBold = False
        Me.txtNumRows.IsLabelVisible = True
        Me.txtNumRows.IsMultiLine = False
        Me.txtNumRows.IsReadOnly = False
        Me.txtNumRows.IsShowActiveBackColor = False
        Me.txtNumRows.IsSorted = True
        Me.txtNumRows.Label = "Anzahl der Zeilen pro Seite"
        Me.txtNumRows.LabelWidth = 170
        Me.txtNumRows.Location = New System.Drawing.Point(12, 217)
        Me.txtNumRows.MaxLength = 32767
        Me.txtNumRows.Name = "txtNumRows"
        Me.txtNumRows.OLEDBConnection = Nothing
        Me.txtNumRows.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNumRows.SelectOnFocus = True
        Me.txtNumRows.SelectSQL = ""
        Me.txtNumRows.Size = New System.Drawing.Size(508, 21)
        Me.txtNumRows.TabIndex = 12
        Me.txtNumRows.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNumRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNumRows.TextBackColor = System.Drawing.Color.White
        Me.txtNumRows.TextColor = System.Drawing.Color.Black
        Me.txtNumRows.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtNumRows.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNumRows.Value = ""
        '
        'txtFontSize
        '
        Me.txtFontSize.AllowedChars = "0123456789"
        Me.txtFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFontSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFontSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFontSize.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFontSize.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFontSize.ButtonTabStop = False
        Me.txtFontSize.ButtonToolTip = ""
        Me.txtFontSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFontSize.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFontSize.ContextMenuInt = Nothing
        Me.txtFontSize.DisplayText = ""
        Me.txtFontSize.EingabeToolTip = ""
        Me.txtFontSize.Einheit = "Punkt"
        Me.txtFontSize.EinheitWidth = 40
        Me.txtFontSize.ForeColor = System.Drawing.Color.Coral
        Me.txtFontSize.IsButtonEnabled = True
        Me.txtFontSize.IsButtonVisible = False
        Me.txtFontSize.IsCheckForDistinctValues = True
        Me.txtFontSize.IsCheckForListItems = False
        Me.txtFontSize.IsDisableEvents = False
        Me.txtFontSize.IsEinheitVisible = True
        Me.txtFontSize.IsLabelBold = False
        Me.txtFontSize.IsLabelVisible = True
        Me.txtFontSize.IsMultiLine = False
        Me.txtFontSize.IsReadOnly = False
        Me.txtFontSize.IsShowActiveBackColor = False
        Me.txtFontSize.IsSorted = True
        Me.txtFontSize.Label = "Schriftgröße"
        Me.txtFontSize.LabelWidth = 170
        Me.txtFontSize.Location = New System.Drawing.Point(12, 244)
        Me.txtFontSize.MaxLength = 32767
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.OLEDBConnection = Nothing
        Me.txtFontSize.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFontSize.SelectOnFocus = True
        Me.txtFontSize.SelectSQL = ""
        Me.txtFontSize.Size = New System.Drawing.Size(508, 21)
        Me.txtFontSize.TabIndex = 9
        Me.txtFontSize.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFontSize.TextBackColor = System.Drawing.Color.White
        Me.txtFontSize.TextColor = System.Drawing.Color.Black
        Me.txtFontSize.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFontSize.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFontSize.Value = ""
        '
        'txtPaddingLeft
        '
        Me.txtPaddingLeft.AllowedChars = "0123456789"
        Me.txtPaddingLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPaddingLeft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPaddingLeft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPaddingLeft.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPaddingLeft.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPaddingLeft.ButtonTabStop = False
        Me.txtPaddingLeft.ButtonToolTip = ""
        Me.txtPaddingLeft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPaddingLeft.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPaddingLeft.ContextMenuInt = Nothing
        Me.txtPaddingLeft.DisplayText = ""
        Me.txtPaddingLeft.EingabeToolTip = ""
        Me.txtPaddingLeft.Einheit = "mm"
        Me.txtPaddingLeft.EinheitWidth = 30
        Me.txtPaddingLeft.ForeColor = System.Drawing.Color.Coral
        Me.txtPaddingLeft.IsButtonEnabled = True
        Me.txtPaddingLeft.IsButtonVisible = False
        Me.txtPaddingLeft.IsCheckForDistinctValues = True
        Me.txtPaddingLeft.IsCheckForListItems = False
        Me.txtPaddingLeft.IsDisableEvents = False
        Me.txtPaddingLeft.IsEinheitVisible = True
        Me.txtPaddingLeft.IsLabelBold = False
        Me.txtPaddingLeft.IsLabelVisible = True
        Me.txtPaddingLeft.IsMultiLine = False
        Me.txtPaddingLeft.IsReadOnly = False
        Me.txtPaddingLeft.IsShowActiveBackColor = False
        Me.txtPaddingLeft.IsSorted = True
        Me.txtPaddingLeft.Label = "Innenabstand (links)"
        Me.txtPaddingLeft.LabelWidth = 170
        Me.txtPaddingLeft.Location = New System.Drawing.Point(12, 163)
        Me.txtPaddingLeft.MaxLength = 32767
        Me.txtPaddingLeft.Name = "txtPaddingLeft"
        Me.txtPaddingLeft.OLEDBConnection = Nothing
        Me.txtPaddingLeft.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPaddingLeft.SelectOnFocus = True
        Me.txtPaddingLeft.SelectSQL = ""
        Me.txtPaddingLeft.Size = New System.Drawing.Size(508, 21)
        Me.txtPaddingLeft.TabIndex = 8
        Me.txtPaddingLeft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPaddingLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPaddingLeft.TextBackColor = System.Drawing.Color.White
        Me.txtPaddingLeft.TextColor = System.Drawing.Color.Black
        Me.txtPaddingLeft.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPaddingLeft.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPaddingLeft.Value = ""
        '
        'txtPaddingTop
        '
        Me.txtPaddingTop.AllowedChars = "0123456789"
        Me.txtPaddingTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPaddingTop.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPaddingTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPaddingTop.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPaddingTop.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPaddingTop.ButtonTabStop = False
        Me.txtPaddingTop.ButtonToolTip = ""
        Me.txtPaddingTop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPaddingTop.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPaddingTop.ContextMenuInt = Nothing
        Me.txtPaddingTop.DisplayText = ""
        Me.txtPaddingTop.EingabeToolTip = ""
        Me.txtPaddingTop.Einheit = "mm"
        Me.txtPaddingTop.EinheitWidth = 30
        Me.txtPaddingTop.ForeColor = System.Drawing.Color.Coral
        Me.txtPaddingTop.IsButtonEnabled = True
        Me.txtPaddingTop.IsButtonVisible = False
        Me.txtPaddingTop.IsCheckForDistinctValues = True
        Me.txtPaddingTop.IsCheckForListItems = False
        Me.txtPaddingTop.IsDisableEvents = False
        Me.txtPaddingTop.IsEinheitVisible = True
        Me.txtPaddingTop.IsLabelBold = False
        Me.txtPaddingTop.IsLabelVisible = True
        Me.txtPaddingTop.IsMultiLine = False
        Me.txtPaddingTop.IsReadOnly = False
        Me.txtPaddingTop.IsShowActiveBackColor = False
        Me.txtPaddingTop.IsSorted = True
        Me.txtPaddingTop.Label = "Innenabstand (oben)"
        Me.txtPaddingTop.LabelWidth = 170
        Me.txtPaddingTop.Location = New System.Drawing.Point(12, 136)
        Me.txtPaddingTop.MaxLength = 32767
        Me.txtPaddingTop.Name = "txtPaddingTop"
        Me.txtPaddingTop.OLEDBConnection = Nothing
        Me.txtPaddingTop.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPaddingTop.SelectOnFocus = True
        Me.txtPaddingTop.SelectSQL = ""
        Me.txtPaddingTop.Size = New System.Drawing.Size(508, 21)
        Me.txtPaddingTop.TabIndex = 7
        Me.txtPaddingTop.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPaddingTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPaddingTop.TextBackColor = System.Drawing.Color.White
        Me.txtPaddingTop.TextColor = System.Drawing.Color.Black
        Me.txtPaddingTop.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPaddingTop.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPaddingTop.Value = ""
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.AllowedChars = "0123456789"
        Me.txtMarginLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMarginLeft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMarginLeft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMarginLeft.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMarginLeft.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMarginLeft.ButtonTabStop = False
        Me.txtMarginLeft.ButtonToolTip = ""
        Me.txtMarginLeft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMarginLeft.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMarginLeft.ContextMenuInt = Nothing
        Me.txtMarginLeft.DisplayText = ""
        Me.txtMarginLeft.EingabeToolTip = ""
        Me.txtMarginLeft.Einheit = "mm"
        Me.txtMarginLeft.EinheitWidth = 30
        Me.txtMarginLeft.ForeColor = System.Drawing.Color.Coral
        Me.txtMarginLeft.IsButtonEnabled = True
        Me.txtMarginLeft.IsButtonVisible = False
        Me.txtMarginLeft.IsCheckForDistinctValues = True
        Me.txtMarginLeft.IsCheckForListItems = False
        Me.txtMarginLeft.IsDisableEvents = False
        Me.txtMarginLeft.IsEinheitVisible = True
        Me.txtMarginLeft.IsLabelBold = False
        Me.txtMarginLeft.IsLabelVisible = True
        Me.txtMarginLeft.IsMultiLine = False
        Me.txtMarginLeft.IsReadOnly = False
        Me.txtMarginLeft.IsShowActiveBackColor = False
        Me.txtMarginLeft.IsSorted = True
        Me.txtMarginLeft.Label = "Außenabstand (links)"
        Me.txtMarginLeft.LabelWidth = 170
        Me.txtMarginLeft.Location = New System.Drawing.Point(12, 109)
        Me.txtMarginLeft.MaxLength = 32767
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.OLEDBConnection = Nothing
        Me.txtMarginLeft.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMarginLeft.SelectOnFocus = True
        Me.txtMarginLeft.SelectSQL = ""
        Me.txtMarginLeft.Size = New System.Drawing.Size(508, 21)
        Me.txtMarginLeft.TabIndex = 6
        Me.txtMarginLeft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMarginLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMarginLeft.TextBackColor = System.Drawing.Color.White
        Me.txtMarginLeft.TextColor = System.Drawing.Color.Black
        Me.txtMarginLeft.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMarginLeft.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMarginLeft.Value = ""
        '
        'txtMarginTop
        '
        Me.txtMarginTop.AllowedChars = "0123456789"
        Me.txtMarginTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMarginTop.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMarginTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMarginTop.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMarginTop.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMarginTop.ButtonTabStop = False
        Me.txtMarginTop.ButtonToolTip = ""
        Me.txtMarginTop.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMarginTop.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMarginTop.ContextMenuInt = Nothing
        Me.txtMarginTop.DisplayText = ""
        Me.txtMarginTop.EingabeToolTip = ""
        Me.txtMarginTop.Einheit = "mm"
        Me.txtMarginTop.EinheitWidth = 30
        Me.txtMarginTop.ForeColor = System.Drawing.Color.Coral
        Me.txtMarginTop.IsButtonEnabled = True
        Me.txtMarginTop.IsButtonVisible = False
        Me.txtMarginTop.IsCheckForDistinctValues = True
        Me.txtMarginTop.IsCheckForListItems = False
        Me.txtMarginTop.IsDisableEvents = False
        Me.txtMarginTop.IsEinheitVisible = True
        Me.txtMarginTop.IsLabelBold = False
        Me.txtMarginTop.IsLabelVisible = True
        Me.txtMarginTop.IsMultiLine = False
        Me.txtMarginTop.IsReadOnly = False
        Me.txtMarginTop.IsShowActiveBackColor = False
        Me.txtMarginTop.IsSorted = True
        Me.txtMarginTop.Label = "Außenabstand (oben)"
        Me.txtMarginTop.LabelWidth = 170
        Me.txtMarginTop.Location = New System.Drawing.Point(12, 82)
        Me.txtMarginTop.MaxLength = 32767
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.OLEDBConnection = Nothing
        Me.txtMarginTop.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMarginTop.SelectOnFocus = True
        Me.txtMarginTop.SelectSQL = ""
        Me.txtMarginTop.Size = New System.Drawing.Size(508, 21)
        Me.txtMarginTop.TabIndex = 5
        Me.txtMarginTop.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMarginTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMarginTop.TextBackColor = System.Drawing.Color.White
        Me.txtMarginTop.TextColor = System.Drawing.Color.Black
        Me.txtMarginTop.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMarginTop.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMarginTop.Value = ""
        '
        'txtHeight
        '
        Me.txtHeight.AllowedChars = "0123456789"
        Me.txtHeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHeight.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHeight.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHeight.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHeight.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtHeight.ButtonTabStop = False
        Me.txtHeight.ButtonToolTip = ""
        Me.txtHeight.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHeight.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtHeight.ContextMenuInt = Nothing
        Me.txtHeight.DisplayText = ""
        Me.txtHeight.EingabeToolTip = ""
        Me.txtHeight.Einheit = "mm"
        Me.txtHeight.EinheitWidth = 30
        Me.txtHeight.ForeColor = System.Drawing.Color.Coral
        Me.txtHeight.IsButtonEnabled = True
        Me.txtHeight.IsButtonVisible = False
        Me.txtHeight.IsCheckForDistinctValues = True
        Me.txtHeight.IsCheckForListItems = False
        Me.txtHeight.IsDisableEvents = False
        Me.txtHeight.IsEinheitVisible = True
        Me.txtHeight.IsLabelBold = False
        Me.txtHeight.IsLabelVisible = True
        Me.txtHeight.IsMultiLine = False
        Me.txtHeight.IsReadOnly = False
        Me.txtHeight.IsShowActiveBackColor = False
        Me.txtHeight.IsSorted = True
        Me.txtHeight.Label = "Etikettenhöhe"
        Me.txtHeight.LabelWidth = 170
        Me.txtHeight.Location = New System.Drawing.Point(12, 55)
        Me.txtHeight.MaxLength = 32767
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.OLEDBConnection = Nothing
        Me.txtHeight.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHeight.SelectOnFocus = True
        Me.txtHeight.SelectSQL = ""
        Me.txtHeight.Size = New System.Drawing.Size(508, 21)
        Me.txtHeight.TabIndex = 4
        Me.txtHeight.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHeight.TextBackColor = System.Drawing.Color.White
        Me.txtHeight.TextColor = System.Drawing.Color.Black
        Me.txtHeight.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtHeight.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHeight.Value = ""
        '
        'txtWidth
        '
        Me.txtWidth.AllowedChars = "0123456789"
        Me.txtWidth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWidth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWidth.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWidth.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWidth.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWidth.ButtonTabStop = False
        Me.txtWidth.ButtonToolTip = ""
        Me.txtWidth.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWidth.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWidth.ContextMenuInt = Nothing
        Me.txtWidth.DisplayText = ""
        Me.txtWidth.EingabeToolTip = ""
        Me.txtWidth.Einheit = "mm"
        Me.txtWidth.EinheitWidth = 30
        Me.txtWidth.ForeColor = System.Drawing.Color.Coral
        Me.txtWidth.IsButtonEnabled = True
        Me.txtWidth.IsButtonVisible = False
        Me.txtWidth.IsCheckForDistinctValues = True
        Me.txtWidth.IsCheckForListItems = False
        Me.txtWidth.IsDisableEvents = False
        Me.txtWidth.IsEinheitVisible = True
        Me.txtWidth.IsLabelBold = False
        Me.txtWidth.IsLabelVisible = True
        Me.txtWidth.IsMultiLine = False
        Me.txtWidth.IsReadOnly = False
        Me.txtWidth.IsShowActiveBackColor = False
        Me.txtWidth.IsSorted = True
        Me.txtWidth.Label = "Etikettenbreite"
        Me.txtWidth.LabelWidth = 170
        Me.txtWidth.Location = New System.Drawing.Point(12, 28)
        Me.txtWidth.MaxLength = 32767
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.OLEDBConnection = Nothing
        Me.txtWidth.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWidth.SelectOnFocus = True
        Me.txtWidth.SelectSQL = ""
        Me.txtWidth.Size = New System.Drawing.Size(508, 21)
        Me.txtWidth.TabIndex = 3
        Me.txtWidth.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWidth.TextBackColor = System.Drawing.Color.White
        Me.txtWidth.TextColor = System.Drawing.Color.Black
        Me.txtWidth.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWidth.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWidth.Value = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(532, 31)
        Me.KryptonHeader.TabIndex = 6
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Etiketten ausgeben"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtFile
        '
        Me.txtFile.AllowedChars = ""
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFile.ButtonTabStop = False
        Me.txtFile.ButtonToolTip = ""
        Me.txtFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFile.ContextMenuInt = Nothing
        Me.txtFile.DisplayText = ""
        Me.txtFile.EingabeToolTip = ""
        Me.txtFile.Einheit = "Label1"
        Me.txtFile.EinheitWidth = 30
        Me.txtFile.ForeColor = System.Drawing.Color.Coral
        Me.txtFile.IsButtonEnabled = True
        Me.txtFile.IsButtonVisible = True
        Me.txtFile.IsCheckForDistinctValues = True
        Me.txtFile.IsCheckForListItems = False
        Me.txtFile.IsDisableEvents = False
        Me.txtFile.IsEinheitVisible = False
        Me.txtFile.IsLabelBold = False
        Me.txtFile.IsLabelVisible = True
        Me.txtFile.IsMultiLine = False
        Me.txtFile.IsReadOnly = False
        Me.txtFile.IsShowActiveBackColor = False
        Me.txtFile.IsSorted = True
        Me.txtFile.Label = "Ausgabedatei"
        Me.txtFile.LabelWidth = 170
        Me.txtFile.Location = New System.Drawing.Point(12, 28)
        Me.txtFile.MaxLength = 32767
        Me.txtFile.Name = "txtFile"
        Me.txtFile.OLEDBConnection = Nothing
        Me.txtFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFile.SelectOnFocus = True
        Me.txtFile.SelectSQL = ""
        Me.txtFile.Size = New System.Drawing.Size(508, 21)
        Me.txtFile.TabIndex = 2
        Me.txtFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFile.TextBackColor = System.Drawing.Color.White
        Me.txtFile.TextColor = System.Drawing.Color.Black
        Me.txtFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFile.Value = ""
        '
        'txtStartColumn
        '
        Me.txtStartColumn.AllowedChars = "0123456789"
        Me.txtStartColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartColumn.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartColumn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartColumn.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartColumn.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartColumn.ButtonTabStop = False
        Me.txtStartColumn.ButtonToolTip = ""
        Me.txtStartColumn.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartColumn.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStartColumn.ContextMenuInt = Nothing
        Me.txtStartColumn.DisplayText = ""
        Me.txtStartColumn.EingabeToolTip = ""
        Me.txtStartColumn.Einheit = "Punkt"
        Me.txtStartColumn.EinheitWidth = 40
        Me.txtStartColumn.ForeColor = System.Drawing.Color.Coral
        Me.txtStartColumn.IsButtonEnabled = True
        Me.txtStartColumn.IsButtonVisible = False
        Me.txtStartColumn.IsCheckForDistinctValues = True
        Me.txtStartColumn.IsCheckForListItems = False
        Me.txtStartColumn.IsDisableEvents = False
        Me.txtStartColumn.IsEinheitVisible = False
        Me.txtStartColumn.IsLabelBold = False
        Me.txtStartColumn.IsLabelVisible = True
        Me.txtStartColumn.IsMultiLine = False
        Me.txtStartColumn.IsReadOnly = False
        Me.txtStartColumn.IsShowActiveBackColor = False
        Me.txtStartColumn.IsSorted = True
        Me.txtStartColumn.Label = "Spalte des ersten Etikettes"
        Me.txtStartColumn.LabelWidth = 170
        Me.txtStartColumn.Location = New System.Drawing.Point(12, 55)
        Me.txtStartColumn.MaxLength = 32767
        Me.txtStartColumn.Name = "txtStartColumn"
        Me.txtStartColumn.OLEDBConnection = Nothing
        Me.txtStartColumn.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartColumn.SelectOnFocus = True
        Me.txtStartColumn.SelectSQL = ""
        Me.txtStartColumn.Size = New System.Drawing.Size(508, 21)
        Me.txtStartColumn.TabIndex = 10
        Me.txtStartColumn.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartColumn.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartColumn.TextBackColor = System.Drawing.Color.White
        Me.txtStartColumn.TextColor = System.Drawing.Color.Black
        Me.txtStartColumn.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartColumn.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartColumn.Value = ""
        '
        'txtStartRow
        '
        Me.txtStartRow.AllowedChars = "0123456789"
        Me.txtStartRow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartRow.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartRow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartRow.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartRow.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartRow.ButtonTabStop = False
        Me.txtStartRow.ButtonToolTip = ""
        Me.txtStartRow.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartRow.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtStartRow.ContextMenuInt = Nothing
        Me.txtStartRow.DisplayText = ""
        Me.txtStartRow.EingabeToolTip = ""
        Me.txtStartRow.Einheit = "Punkt"
        Me.txtStartRow.EinheitWidth = 40
        Me.txtStartRow.ForeColor = System.Drawing.Color.Coral
        Me.txtStartRow.IsButtonEnabled = True
        Me.txtStartRow.IsButtonVisible = False
        Me.txtStartRow.IsCheckForDistinctValues = True
        Me.txtStartRow.IsCheckForListItems = False
        Me.txtStartRow.IsDisableEvents = False
        Me.txtStartRow.IsEinheitVisible = False
        Me.txtStartRow.IsLabelBold = False
        Me.txtStartRow.IsLabelVisible = True
        Me.txtStartRow.IsMultiLine = False
        Me.txtStartRow.IsReadOnly = False
        Me.txtStartRow.IsShowActiveBackColor = False
        Me.txtStartRow.IsSorted = True
        Me.txtStartRow.Label = "Zeile des ersten Etikettes"
        Me.txtStartRow.LabelWidth = 170
        Me.txtStartRow.Location = New System.Drawing.Point(12, 82)
        Me.txtStartRow.MaxLength = 32767
        Me.txtStartRow.Name = "txtStartRow"
        Me.txtStartRow.OLEDBConnection = Nothing
        Me.txtStartRow.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartRow.SelectOnFocus = True
        Me.txtStartRow.SelectSQL = ""
        Me.txtStartRow.Size = New System.Drawing.Size(508, 21)
        Me.txtStartRow.TabIndex = 11
        Me.txtStartRow.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartRow.TextBackColor = System.Drawing.Color.White
        Me.txtStartRow.TextColor = System.Drawing.Color.Black
        Me.txtStartRow.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartRow.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartRow.Value = ""
        '
        'Header_2
        '
        Me.Header_2.AllowButtonSpecToolTips = True
        Me.Header_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header_2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header_2.Location = New System.Drawing.Point(0, 0)
        Me.Header_2.Name = "Header_2"
        Me.Header_2.Size = New System.Drawing.Size(532, 22)
        Me.Header_2.TabIndex = 15
        Me.Header_2.Values.Description = ""
        Me.Header_2.Values.Heading = "Ausgabeeigenschaften"
        Me.Header_2.Values.Image = Nothing
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtStartRow)
        Me.KryptonPanel1.Controls.Add(Me.txtStartColumn)
        Me.KryptonPanel1.Controls.Add(Me.txtFile)
        Me.KryptonPanel1.Controls.Add(Me.Header_2)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 312)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(532, 118)
        Me.KryptonPanel1.TabIndex = 16
        '
        'frmCreateEtiketten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 468)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateEtiketten"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCreateEtiketten"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtNumColumns As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtNumRows As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartRow As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtStartColumn As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFontSize As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPaddingLeft As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPaddingTop As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMarginLeft As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMarginTop As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHeight As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtWidth As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header_2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header_1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
End Namespace
