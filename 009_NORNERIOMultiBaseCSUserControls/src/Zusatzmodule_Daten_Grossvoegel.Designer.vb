<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Zusatzmodule_Daten_Grossvoegel
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tlpOrtsdetails = New System.Windows.Forms.TableLayoutPanel
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe
        Me.txtRegion = New NORNERIO.Standard.Controls.Eingabe
        Me.lblBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtMTB = New NORNERIO.Standard.Controls.Eingabe
        Me.lblOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lblBetreuer = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lblMTB = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtBetreuer = New NORNERIO.Standard.Controls.Eingabe
        Me.lblRegion = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.tlpOrtsdetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpOrtsdetails
        '
        Me.tlpOrtsdetails.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpOrtsdetails.ColumnCount = 2
        Me.tlpOrtsdetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpOrtsdetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOrtsdetails.Controls.Add(Me.txtBemerkung, 1, 4)
        Me.tlpOrtsdetails.Controls.Add(Me.txtOrtsbezeichnung, 1, 0)
        Me.tlpOrtsdetails.Controls.Add(Me.txtRegion, 1, 1)
        Me.tlpOrtsdetails.Controls.Add(Me.lblBemerkung, 0, 4)
        Me.tlpOrtsdetails.Controls.Add(Me.txtMTB, 1, 2)
        Me.tlpOrtsdetails.Controls.Add(Me.lblOrtsbezeichnung, 0, 0)
        Me.tlpOrtsdetails.Controls.Add(Me.lblBetreuer, 0, 3)
        Me.tlpOrtsdetails.Controls.Add(Me.lblMTB, 0, 2)
        Me.tlpOrtsdetails.Controls.Add(Me.txtBetreuer, 1, 3)
        Me.tlpOrtsdetails.Controls.Add(Me.lblRegion, 0, 1)
        Me.tlpOrtsdetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOrtsdetails.Location = New System.Drawing.Point(0, 0)
        Me.tlpOrtsdetails.Name = "tlpOrtsdetails"
        Me.tlpOrtsdetails.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpOrtsdetails.RowCount = 5
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpOrtsdetails.Size = New System.Drawing.Size(666, 214)
        Me.tlpOrtsdetails.TabIndex = 0
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleName = ""
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.AllowedChars = ""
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
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBemerkung.IsReadOnly = True
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = ""
        Me.txtBemerkung.LabelWidth = 80
        Me.txtBemerkung.Location = New System.Drawing.Point(167, 103)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.tlpOrtsdetails.SetRowSpan(Me.txtBemerkung, 2)
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(492, 104)
        Me.txtBemerkung.TabIndex = 30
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
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleName = "Label1"
        Me.txtOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtOrtsbezeichnung.AllowedChars = ""
        Me.txtOrtsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOrtsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOrtsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOrtsbezeichnung.ButtonImageUser = Nothing
        Me.txtOrtsbezeichnung.ButtonTabStop = False
        Me.txtOrtsbezeichnung.ButtonToolTip = ""
        Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtOrtsbezeichnung.ContextMenuInt = Nothing
        Me.txtOrtsbezeichnung.DisplayMember = ""
        Me.txtOrtsbezeichnung.DisplayText = ""
        Me.txtOrtsbezeichnung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOrtsbezeichnung.DropDownWidth = 80
        Me.txtOrtsbezeichnung.EingabeToolTip = ""
        Me.txtOrtsbezeichnung.Einheit = "Label1"
        Me.txtOrtsbezeichnung.EinheitWidth = 30
        Me.txtOrtsbezeichnung.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtOrtsbezeichnung.FileDialog_FilterIndex = 1
        Me.txtOrtsbezeichnung.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtOrtsbezeichnung.FileDialog_ShowNewFolderButton = True
        Me.txtOrtsbezeichnung.ForeColor = System.Drawing.Color.Coral
        Me.txtOrtsbezeichnung.IsButtonEnabled = True
        Me.txtOrtsbezeichnung.IsButtonVisible = False
        Me.txtOrtsbezeichnung.IsCheckForDistinctValues = True
        Me.txtOrtsbezeichnung.IsCheckForListItems = False
        Me.txtOrtsbezeichnung.IsDisableEvents = False
        Me.txtOrtsbezeichnung.IsEinheitVisible = False
        Me.txtOrtsbezeichnung.IsLabelBold = False
        Me.txtOrtsbezeichnung.IsLabelVisible = False
        Me.txtOrtsbezeichnung.IsMultiLine = False
        Me.txtOrtsbezeichnung.IsReadOnly = True
        Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
        Me.txtOrtsbezeichnung.IsShowReadOnlyBackColor = True
        Me.txtOrtsbezeichnung.IsSorted = True
        Me.txtOrtsbezeichnung.IsUseAdjustWidthComboBox = True
        Me.txtOrtsbezeichnung.Label = "Label1"
        Me.txtOrtsbezeichnung.LabelWidth = 120
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(167, 7)
        Me.txtOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtOrtsbezeichnung.MaxLength = 32767
        Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
        Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.SelectSQL = ""
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(492, 21)
        Me.txtOrtsbezeichnung.TabIndex = 0
        Me.txtOrtsbezeichnung.TagExt = Nothing
        Me.txtOrtsbezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOrtsbezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOrtsbezeichnung.TextBackColor = System.Drawing.Color.White
        Me.txtOrtsbezeichnung.TextBorderColor = Nothing
        Me.txtOrtsbezeichnung.TextColor = System.Drawing.Color.Black
        Me.txtOrtsbezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtOrtsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtOrtsbezeichnung.Value = ""
        Me.txtOrtsbezeichnung.ValueMember = ""
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleName = "Label1"
        Me.txtRegion.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtRegion.AllowedChars = ""
        Me.txtRegion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRegion.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtRegion.BackGroundColor = System.Drawing.Color.Empty
        Me.txtRegion.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtRegion.ButtonImageUser = Nothing
        Me.txtRegion.ButtonTabStop = False
        Me.txtRegion.ButtonToolTip = ""
        Me.txtRegion.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegion.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtRegion.ContextMenuInt = Nothing
        Me.txtRegion.DisplayMember = ""
        Me.txtRegion.DisplayText = ""
        Me.txtRegion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRegion.DropDownWidth = 80
        Me.txtRegion.EingabeToolTip = ""
        Me.txtRegion.Einheit = "Label1"
        Me.txtRegion.EinheitWidth = 30
        Me.txtRegion.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtRegion.FileDialog_FilterIndex = 1
        Me.txtRegion.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtRegion.FileDialog_ShowNewFolderButton = True
        Me.txtRegion.ForeColor = System.Drawing.Color.Coral
        Me.txtRegion.IsButtonEnabled = True
        Me.txtRegion.IsButtonVisible = False
        Me.txtRegion.IsCheckForDistinctValues = True
        Me.txtRegion.IsCheckForListItems = False
        Me.txtRegion.IsDisableEvents = False
        Me.txtRegion.IsEinheitVisible = False
        Me.txtRegion.IsLabelBold = False
        Me.txtRegion.IsLabelVisible = False
        Me.txtRegion.IsMultiLine = False
        Me.txtRegion.IsReadOnly = True
        Me.txtRegion.IsShowActiveBackColor = False
        Me.txtRegion.IsShowReadOnlyBackColor = True
        Me.txtRegion.IsSorted = True
        Me.txtRegion.IsUseAdjustWidthComboBox = True
        Me.txtRegion.Label = "Label1"
        Me.txtRegion.LabelWidth = 120
        Me.txtRegion.Location = New System.Drawing.Point(167, 31)
        Me.txtRegion.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRegion.MaxLength = 32767
        Me.txtRegion.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.OLEDBConnection = Nothing
        Me.txtRegion.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtRegion.SelectOnFocus = True
        Me.txtRegion.SelectSQL = ""
        Me.txtRegion.Size = New System.Drawing.Size(492, 21)
        Me.txtRegion.TabIndex = 1
        Me.txtRegion.TagExt = Nothing
        Me.txtRegion.TextActiveBackColor = System.Drawing.Color.White
        Me.txtRegion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegion.TextBackColor = System.Drawing.Color.White
        Me.txtRegion.TextBorderColor = Nothing
        Me.txtRegion.TextColor = System.Drawing.Color.Black
        Me.txtRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtRegion.Value = ""
        Me.txtRegion.ValueMember = ""
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Location = New System.Drawing.Point(10, 103)
        Me.lblBemerkung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(73, 20)
        Me.lblBemerkung.TabIndex = 26
        Me.lblBemerkung.Values.Text = "Bemerkung"
        '
        'txtMTB
        '
        Me.txtMTB.AccessibleName = ""
        Me.txtMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMTB.AllowedChars = ""
        Me.txtMTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMTB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMTB.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMTB.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMTB.ButtonImageUser = Nothing
        Me.txtMTB.ButtonTabStop = False
        Me.txtMTB.ButtonToolTip = ""
        Me.txtMTB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMTB.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMTB.ContextMenuInt = Nothing
        Me.txtMTB.DisplayMember = ""
        Me.txtMTB.DisplayText = ""
        Me.txtMTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMTB.DropDownWidth = 80
        Me.txtMTB.EingabeToolTip = ""
        Me.txtMTB.Einheit = "Label1"
        Me.txtMTB.EinheitWidth = 30
        Me.txtMTB.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMTB.FileDialog_FilterIndex = 1
        Me.txtMTB.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMTB.FileDialog_ShowNewFolderButton = True
        Me.txtMTB.ForeColor = System.Drawing.Color.Coral
        Me.txtMTB.IsButtonEnabled = True
        Me.txtMTB.IsButtonVisible = False
        Me.txtMTB.IsCheckForDistinctValues = True
        Me.txtMTB.IsCheckForListItems = False
        Me.txtMTB.IsDisableEvents = False
        Me.txtMTB.IsEinheitVisible = False
        Me.txtMTB.IsLabelBold = False
        Me.txtMTB.IsLabelVisible = False
        Me.txtMTB.IsMultiLine = False
        Me.txtMTB.IsReadOnly = True
        Me.txtMTB.IsShowActiveBackColor = False
        Me.txtMTB.IsShowReadOnlyBackColor = True
        Me.txtMTB.IsSorted = True
        Me.txtMTB.IsUseAdjustWidthComboBox = True
        Me.txtMTB.Label = ""
        Me.txtMTB.LabelWidth = 80
        Me.txtMTB.Location = New System.Drawing.Point(167, 55)
        Me.txtMTB.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMTB.MaxLength = 32767
        Me.txtMTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.OLEDBConnection = Nothing
        Me.txtMTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMTB.SelectOnFocus = True
        Me.txtMTB.SelectSQL = ""
        Me.txtMTB.Size = New System.Drawing.Size(492, 21)
        Me.txtMTB.TabIndex = 2
        Me.txtMTB.TagExt = Nothing
        Me.txtMTB.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMTB.TextBackColor = System.Drawing.Color.White
        Me.txtMTB.TextBorderColor = Nothing
        Me.txtMTB.TextColor = System.Drawing.Color.Black
        Me.txtMTB.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMTB.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMTB.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMTB.Value = ""
        Me.txtMTB.ValueMember = ""
        '
        'lblOrtsbezeichnung
        '
        Me.lblOrtsbezeichnung.Location = New System.Drawing.Point(10, 7)
        Me.lblOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtsbezeichnung.Name = "lblOrtsbezeichnung"
        Me.lblOrtsbezeichnung.Size = New System.Drawing.Size(54, 20)
        Me.lblOrtsbezeichnung.TabIndex = 7
        Me.lblOrtsbezeichnung.Values.Text = "Fundort"
        '
        'lblBetreuer
        '
        Me.lblBetreuer.Location = New System.Drawing.Point(10, 79)
        Me.lblBetreuer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBetreuer.Name = "lblBetreuer"
        Me.lblBetreuer.Size = New System.Drawing.Size(57, 20)
        Me.lblBetreuer.TabIndex = 6
        Me.lblBetreuer.Values.Text = "Betreuer"
        '
        'lblMTB
        '
        Me.lblMTB.Location = New System.Drawing.Point(10, 55)
        Me.lblMTB.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMTB.Name = "lblMTB"
        Me.lblMTB.Size = New System.Drawing.Size(74, 20)
        Me.lblMTB.TabIndex = 5
        Me.lblMTB.Values.Text = "MTB/MTBQ"
        '
        'txtBetreuer
        '
        Me.txtBetreuer.AccessibleName = "Herkunft"
        Me.txtBetreuer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBetreuer.AllowedChars = ""
        Me.txtBetreuer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBetreuer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBetreuer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBetreuer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBetreuer.ButtonImageUser = Nothing
        Me.txtBetreuer.ButtonTabStop = False
        Me.txtBetreuer.ButtonToolTip = ""
        Me.txtBetreuer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBetreuer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBetreuer.ContextMenuInt = Nothing
        Me.txtBetreuer.DisplayMember = ""
        Me.txtBetreuer.DisplayText = ""
        Me.txtBetreuer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBetreuer.DropDownWidth = 80
        Me.txtBetreuer.EingabeToolTip = ""
        Me.txtBetreuer.Einheit = "Label1"
        Me.txtBetreuer.EinheitWidth = 30
        Me.txtBetreuer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBetreuer.FileDialog_FilterIndex = 1
        Me.txtBetreuer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBetreuer.FileDialog_ShowNewFolderButton = True
        Me.txtBetreuer.ForeColor = System.Drawing.Color.Coral
        Me.txtBetreuer.IsButtonEnabled = True
        Me.txtBetreuer.IsButtonVisible = False
        Me.txtBetreuer.IsCheckForDistinctValues = True
        Me.txtBetreuer.IsCheckForListItems = False
        Me.txtBetreuer.IsDisableEvents = False
        Me.txtBetreuer.IsEinheitVisible = False
        Me.txtBetreuer.IsLabelBold = False
        Me.txtBetreuer.IsLabelVisible = False
        Me.txtBetreuer.IsMultiLine = False
        Me.txtBetreuer.IsReadOnly = True
        Me.txtBetreuer.IsShowActiveBackColor = False
        Me.txtBetreuer.IsShowReadOnlyBackColor = True
        Me.txtBetreuer.IsSorted = True
        Me.txtBetreuer.IsUseAdjustWidthComboBox = True
        Me.txtBetreuer.Label = "Herkunft"
        Me.txtBetreuer.LabelWidth = 80
        Me.txtBetreuer.Location = New System.Drawing.Point(167, 79)
        Me.txtBetreuer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBetreuer.MaxLength = 32767
        Me.txtBetreuer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBetreuer.Name = "txtBetreuer"
        Me.txtBetreuer.OLEDBConnection = Nothing
        Me.txtBetreuer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBetreuer.SelectOnFocus = True
        Me.txtBetreuer.SelectSQL = ""
        Me.txtBetreuer.Size = New System.Drawing.Size(492, 21)
        Me.txtBetreuer.TabIndex = 3
        Me.txtBetreuer.TagExt = Nothing
        Me.txtBetreuer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBetreuer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBetreuer.TextBackColor = System.Drawing.Color.White
        Me.txtBetreuer.TextBorderColor = Nothing
        Me.txtBetreuer.TextColor = System.Drawing.Color.Black
        Me.txtBetreuer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBetreuer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBetreuer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBetreuer.Value = ""
        Me.txtBetreuer.ValueMember = ""
        '
        'lblRegion
        '
        Me.lblRegion.Location = New System.Drawing.Point(10, 31)
        Me.lblRegion.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(49, 20)
        Me.lblRegion.TabIndex = 4
        Me.lblRegion.Values.Text = "Region"
        '
        'Zusatzmodule_Daten_Grossvoegel
        '
        Me.Controls.Add(Me.tlpOrtsdetails)
        Me.Name = "Zusatzmodule_Daten_Grossvoegel"
        Me.Size = New System.Drawing.Size(666, 214)
        Me.tlpOrtsdetails.ResumeLayout(False)
        Me.tlpOrtsdetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpOrtsdetails As TableLayoutPanel
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.Eingabe
    Friend WithEvents txtRegion As Standard.Controls.Eingabe
    Friend WithEvents lblBemerkung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtMTB As Standard.Controls.Eingabe
    Friend WithEvents lblOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblBetreuer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblMTB As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBetreuer As Standard.Controls.Eingabe
    Friend WithEvents lblRegion As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
End Class
