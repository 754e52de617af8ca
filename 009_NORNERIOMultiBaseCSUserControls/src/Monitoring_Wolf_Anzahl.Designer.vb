<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Monitoring_Wolf_Anzahl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Monitoring_Wolf_Anzahl))
        Me.panData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpAnzahl = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSubAdultMaennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSubAdultWeiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdultMaennlich = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdultWeiblich = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSubAdult = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtJuvenil = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtAdult = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzahlAlter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnzahlDetails = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzahlDetails = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAlterUnbekannt = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEinheit = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtAnzahl = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGeschlechtUnbekannt = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.panData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.tlpAnzahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tlpAnzahl)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(5)
        Me.panData.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panData.Size = New System.Drawing.Size(664, 231)
        Me.panData.TabIndex = 3
        '
        'tlpAnzahl
        '
        Me.tlpAnzahl.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpAnzahl.ColumnCount = 5
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAnzahl.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpAnzahl.Controls.Add(Me.txtGeschlechtUnbekannt, 1, 4)
        Me.tlpAnzahl.Controls.Add(Me.KryptonLabel2, 0, 4)
        Me.tlpAnzahl.Controls.Add(Me.txtSubAdultMaennlich, 1, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtSubAdultWeiblich, 3, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtAdultMaennlich, 1, 2)
        Me.tlpAnzahl.Controls.Add(Me.txtAdultWeiblich, 3, 2)
        Me.tlpAnzahl.Controls.Add(Me.KryptonLabel3, 0, 2)
        Me.tlpAnzahl.Controls.Add(Me.KryptonLabel1, 0, 3)
        Me.tlpAnzahl.Controls.Add(Me.txtSubAdult, 2, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtBemerkung, 1, 6)
        Me.tlpAnzahl.Controls.Add(Me.lblBemerkung, 0, 6)
        Me.tlpAnzahl.Controls.Add(Me.txtJuvenil, 3, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAdult, 1, 1)
        Me.tlpAnzahl.Controls.Add(Me.lblAnzahlAlter, 0, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahlDetails, 1, 5)
        Me.tlpAnzahl.Controls.Add(Me.lblAnzahlDetails, 0, 5)
        Me.tlpAnzahl.Controls.Add(Me.txtAlterUnbekannt, 3, 1)
        Me.tlpAnzahl.Controls.Add(Me.txtEinheit, 3, 0)
        Me.tlpAnzahl.Controls.Add(Me.txtAnzahl, 1, 0)
        Me.tlpAnzahl.Controls.Add(Me.lblAnzahl, 0, 0)
        Me.tlpAnzahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAnzahl.Location = New System.Drawing.Point(5, 5)
        Me.tlpAnzahl.Name = "tlpAnzahl"
        Me.tlpAnzahl.RowCount = 7
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAnzahl.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpAnzahl.Size = New System.Drawing.Size(654, 221)
        Me.tlpAnzahl.TabIndex = 1
        '
        'txtSubAdultMaennlich
        '
        Me.txtSubAdultMaennlich.AllowedChars = "0123456789"
        Me.txtSubAdultMaennlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubAdultMaennlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubAdultMaennlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSubAdultMaennlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSubAdultMaennlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSubAdultMaennlich.ButtonTabStop = False
        Me.txtSubAdultMaennlich.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtSubAdultMaennlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSubAdultMaennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtSubAdultMaennlich, 2)
        Me.txtSubAdultMaennlich.ContextMenuInt = Nothing
        Me.txtSubAdultMaennlich.DisplayMember = ""
        Me.txtSubAdultMaennlich.DisplayText = ""
        Me.txtSubAdultMaennlich.DropDownWidth = 80
        Me.txtSubAdultMaennlich.EingabeToolTip = ""
        Me.txtSubAdultMaennlich.Einheit = "Label1"
        Me.txtSubAdultMaennlich.EinheitWidth = 30
        Me.txtSubAdultMaennlich.ForeColor = System.Drawing.Color.Coral
        Me.txtSubAdultMaennlich.IsButtonEnabled = True
        Me.txtSubAdultMaennlich.IsButtonVisible = False
        Me.txtSubAdultMaennlich.IsCheckForDistinctValues = True
        Me.txtSubAdultMaennlich.IsCheckForListItems = False
        Me.txtSubAdultMaennlich.IsDisableEvents = False
        Me.txtSubAdultMaennlich.IsEinheitVisible = False
        Me.txtSubAdultMaennlich.IsLabelBold = False
        Me.txtSubAdultMaennlich.IsLabelVisible = False
        Me.txtSubAdultMaennlich.IsMultiLine = False
        Me.txtSubAdultMaennlich.IsReadOnly = False
        Me.txtSubAdultMaennlich.IsShowActiveBackColor = False
        Me.txtSubAdultMaennlich.IsSorted = True
        Me.txtSubAdultMaennlich.IsUseAdjustWidthComboBox = True
        Me.txtSubAdultMaennlich.Label = "Genetik-ID"
        Me.txtSubAdultMaennlich.LabelWidth = 150
        Me.txtSubAdultMaennlich.Location = New System.Drawing.Point(251, 73)
        Me.txtSubAdultMaennlich.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtSubAdultMaennlich.MaxLength = 0
        Me.txtSubAdultMaennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSubAdultMaennlich.Name = "txtSubAdultMaennlich"
        Me.txtSubAdultMaennlich.OLEDBConnection = Nothing
        Me.txtSubAdultMaennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSubAdultMaennlich.SelectOnFocus = True
        Me.txtSubAdultMaennlich.SelectSQL = ""
        Me.txtSubAdultMaennlich.Size = New System.Drawing.Size(200, 21)
        Me.txtSubAdultMaennlich.TabIndex = 8
        Me.txtSubAdultMaennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSubAdultMaennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubAdultMaennlich.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSubAdultMaennlich.TextColor = System.Drawing.Color.Black
        Me.txtSubAdultMaennlich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSubAdultMaennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSubAdultMaennlich.Value = ""
        Me.txtSubAdultMaennlich.ValueMember = ""
        '
        'txtSubAdultWeiblich
        '
        Me.txtSubAdultWeiblich.AllowedChars = "0123456789"
        Me.txtSubAdultWeiblich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubAdultWeiblich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubAdultWeiblich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSubAdultWeiblich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSubAdultWeiblich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSubAdultWeiblich.ButtonTabStop = False
        Me.txtSubAdultWeiblich.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtSubAdultWeiblich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSubAdultWeiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtSubAdultWeiblich, 2)
        Me.txtSubAdultWeiblich.ContextMenuInt = Nothing
        Me.txtSubAdultWeiblich.DisplayMember = ""
        Me.txtSubAdultWeiblich.DisplayText = ""
        Me.txtSubAdultWeiblich.DropDownWidth = 80
        Me.txtSubAdultWeiblich.EingabeToolTip = ""
        Me.txtSubAdultWeiblich.Einheit = "Label1"
        Me.txtSubAdultWeiblich.EinheitWidth = 30
        Me.txtSubAdultWeiblich.ForeColor = System.Drawing.Color.Coral
        Me.txtSubAdultWeiblich.IsButtonEnabled = True
        Me.txtSubAdultWeiblich.IsButtonVisible = False
        Me.txtSubAdultWeiblich.IsCheckForDistinctValues = True
        Me.txtSubAdultWeiblich.IsCheckForListItems = False
        Me.txtSubAdultWeiblich.IsDisableEvents = False
        Me.txtSubAdultWeiblich.IsEinheitVisible = False
        Me.txtSubAdultWeiblich.IsLabelBold = False
        Me.txtSubAdultWeiblich.IsLabelVisible = False
        Me.txtSubAdultWeiblich.IsMultiLine = False
        Me.txtSubAdultWeiblich.IsReadOnly = False
        Me.txtSubAdultWeiblich.IsShowActiveBackColor = False
        Me.txtSubAdultWeiblich.IsSorted = True
        Me.txtSubAdultWeiblich.IsUseAdjustWidthComboBox = True
        Me.txtSubAdultWeiblich.Label = "Genetik-ID"
        Me.txtSubAdultWeiblich.LabelWidth = 150
        Me.txtSubAdultWeiblich.Location = New System.Drawing.Point(453, 49)
        Me.txtSubAdultWeiblich.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtSubAdultWeiblich.MaxLength = 0
        Me.txtSubAdultWeiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSubAdultWeiblich.Name = "txtSubAdultWeiblich"
        Me.txtSubAdultWeiblich.OLEDBConnection = Nothing
        Me.txtSubAdultWeiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSubAdultWeiblich.SelectOnFocus = True
        Me.txtSubAdultWeiblich.SelectSQL = ""
        Me.txtSubAdultWeiblich.Size = New System.Drawing.Size(200, 21)
        Me.txtSubAdultWeiblich.TabIndex = 9
        Me.txtSubAdultWeiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSubAdultWeiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubAdultWeiblich.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSubAdultWeiblich.TextColor = System.Drawing.Color.Black
        Me.txtSubAdultWeiblich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSubAdultWeiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSubAdultWeiblich.Value = ""
        Me.txtSubAdultWeiblich.ValueMember = ""
        '
        'txtAdultMaennlich
        '
        Me.txtAdultMaennlich.AllowedChars = "0123456789"
        Me.txtAdultMaennlich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdultMaennlich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdultMaennlich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdultMaennlich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdultMaennlich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdultMaennlich.ButtonTabStop = False
        Me.txtAdultMaennlich.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAdultMaennlich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdultMaennlich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtAdultMaennlich, 2)
        Me.txtAdultMaennlich.ContextMenuInt = Nothing
        Me.txtAdultMaennlich.DisplayMember = ""
        Me.txtAdultMaennlich.DisplayText = ""
        Me.txtAdultMaennlich.DropDownWidth = 80
        Me.txtAdultMaennlich.EingabeToolTip = ""
        Me.txtAdultMaennlich.Einheit = "Label1"
        Me.txtAdultMaennlich.EinheitWidth = 30
        Me.txtAdultMaennlich.ForeColor = System.Drawing.Color.Coral
        Me.txtAdultMaennlich.IsButtonEnabled = True
        Me.txtAdultMaennlich.IsButtonVisible = False
        Me.txtAdultMaennlich.IsCheckForDistinctValues = True
        Me.txtAdultMaennlich.IsCheckForListItems = False
        Me.txtAdultMaennlich.IsDisableEvents = False
        Me.txtAdultMaennlich.IsEinheitVisible = False
        Me.txtAdultMaennlich.IsLabelBold = False
        Me.txtAdultMaennlich.IsLabelVisible = False
        Me.txtAdultMaennlich.IsMultiLine = False
        Me.txtAdultMaennlich.IsReadOnly = False
        Me.txtAdultMaennlich.IsShowActiveBackColor = False
        Me.txtAdultMaennlich.IsSorted = True
        Me.txtAdultMaennlich.IsUseAdjustWidthComboBox = True
        Me.txtAdultMaennlich.Label = "Genetik-ID"
        Me.txtAdultMaennlich.LabelWidth = 150
        Me.txtAdultMaennlich.Location = New System.Drawing.Point(251, 49)
        Me.txtAdultMaennlich.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAdultMaennlich.MaxLength = 0
        Me.txtAdultMaennlich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdultMaennlich.Name = "txtAdultMaennlich"
        Me.txtAdultMaennlich.OLEDBConnection = Nothing
        Me.txtAdultMaennlich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdultMaennlich.SelectOnFocus = True
        Me.txtAdultMaennlich.SelectSQL = ""
        Me.txtAdultMaennlich.Size = New System.Drawing.Size(200, 21)
        Me.txtAdultMaennlich.TabIndex = 6
        Me.txtAdultMaennlich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdultMaennlich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdultMaennlich.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAdultMaennlich.TextColor = System.Drawing.Color.Black
        Me.txtAdultMaennlich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdultMaennlich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdultMaennlich.Value = ""
        Me.txtAdultMaennlich.ValueMember = ""
        '
        'txtAdultWeiblich
        '
        Me.txtAdultWeiblich.AllowedChars = "0123456789"
        Me.txtAdultWeiblich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdultWeiblich.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdultWeiblich.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdultWeiblich.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdultWeiblich.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdultWeiblich.ButtonTabStop = False
        Me.txtAdultWeiblich.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAdultWeiblich.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdultWeiblich.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtAdultWeiblich, 2)
        Me.txtAdultWeiblich.ContextMenuInt = Nothing
        Me.txtAdultWeiblich.DisplayMember = ""
        Me.txtAdultWeiblich.DisplayText = ""
        Me.txtAdultWeiblich.DropDownWidth = 80
        Me.txtAdultWeiblich.EingabeToolTip = ""
        Me.txtAdultWeiblich.Einheit = "Label1"
        Me.txtAdultWeiblich.EinheitWidth = 30
        Me.txtAdultWeiblich.ForeColor = System.Drawing.Color.Coral
        Me.txtAdultWeiblich.IsButtonEnabled = True
        Me.txtAdultWeiblich.IsButtonVisible = False
        Me.txtAdultWeiblich.IsCheckForDistinctValues = True
        Me.txtAdultWeiblich.IsCheckForListItems = False
        Me.txtAdultWeiblich.IsDisableEvents = False
        Me.txtAdultWeiblich.IsEinheitVisible = False
        Me.txtAdultWeiblich.IsLabelBold = False
        Me.txtAdultWeiblich.IsLabelVisible = False
        Me.txtAdultWeiblich.IsMultiLine = False
        Me.txtAdultWeiblich.IsReadOnly = False
        Me.txtAdultWeiblich.IsShowActiveBackColor = False
        Me.txtAdultWeiblich.IsSorted = True
        Me.txtAdultWeiblich.IsUseAdjustWidthComboBox = True
        Me.txtAdultWeiblich.Label = "Genetik-ID"
        Me.txtAdultWeiblich.LabelWidth = 150
        Me.txtAdultWeiblich.Location = New System.Drawing.Point(453, 73)
        Me.txtAdultWeiblich.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAdultWeiblich.MaxLength = 0
        Me.txtAdultWeiblich.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdultWeiblich.Name = "txtAdultWeiblich"
        Me.txtAdultWeiblich.OLEDBConnection = Nothing
        Me.txtAdultWeiblich.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdultWeiblich.SelectOnFocus = True
        Me.txtAdultWeiblich.SelectSQL = ""
        Me.txtAdultWeiblich.Size = New System.Drawing.Size(200, 21)
        Me.txtAdultWeiblich.TabIndex = 7
        Me.txtAdultWeiblich.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdultWeiblich.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdultWeiblich.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAdultWeiblich.TextColor = System.Drawing.Color.Black
        Me.txtAdultWeiblich.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdultWeiblich.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdultWeiblich.Value = ""
        Me.txtAdultWeiblich.ValueMember = ""
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(3, 48)
        Me.KryptonLabel3.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(189, 20)
        Me.KryptonLabel3.TabIndex = 20
        Me.KryptonLabel3.Values.Text = "Anzahl Männlich/ Adult Weiblich"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 72)
        Me.KryptonLabel1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(220, 20)
        Me.KryptonLabel1.TabIndex = 18
        Me.KryptonLabel1.Values.Text = "Subadult Männlich/ Subadult Weiblich"
        '
        'txtSubAdult
        '
        Me.txtSubAdult.AllowedChars = "0123456789"
        Me.txtSubAdult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubAdult.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubAdult.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSubAdult.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSubAdult.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSubAdult.ButtonTabStop = False
        Me.txtSubAdult.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtSubAdult.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSubAdult.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSubAdult.ContextMenuInt = Nothing
        Me.txtSubAdult.DisplayMember = ""
        Me.txtSubAdult.DisplayText = ""
        Me.txtSubAdult.DropDownWidth = 80
        Me.txtSubAdult.EingabeToolTip = ""
        Me.txtSubAdult.Einheit = "Label1"
        Me.txtSubAdult.EinheitWidth = 30
        Me.txtSubAdult.ForeColor = System.Drawing.Color.Coral
        Me.txtSubAdult.IsButtonEnabled = True
        Me.txtSubAdult.IsButtonVisible = False
        Me.txtSubAdult.IsCheckForDistinctValues = True
        Me.txtSubAdult.IsCheckForListItems = False
        Me.txtSubAdult.IsDisableEvents = False
        Me.txtSubAdult.IsEinheitVisible = False
        Me.txtSubAdult.IsLabelBold = False
        Me.txtSubAdult.IsLabelVisible = False
        Me.txtSubAdult.IsMultiLine = False
        Me.txtSubAdult.IsReadOnly = False
        Me.txtSubAdult.IsShowActiveBackColor = False
        Me.txtSubAdult.IsSorted = True
        Me.txtSubAdult.IsUseAdjustWidthComboBox = True
        Me.txtSubAdult.Label = "Genetik-ID"
        Me.txtSubAdult.LabelWidth = 150
        Me.txtSubAdult.Location = New System.Drawing.Point(352, 25)
        Me.txtSubAdult.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtSubAdult.MaxLength = 0
        Me.txtSubAdult.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSubAdult.Name = "txtSubAdult"
        Me.txtSubAdult.OLEDBConnection = Nothing
        Me.txtSubAdult.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSubAdult.SelectOnFocus = True
        Me.txtSubAdult.SelectSQL = ""
        Me.txtSubAdult.Size = New System.Drawing.Size(99, 21)
        Me.txtSubAdult.TabIndex = 3
        Me.txtSubAdult.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSubAdult.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubAdult.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSubAdult.TextColor = System.Drawing.Color.Black
        Me.txtSubAdult.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSubAdult.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSubAdult.Value = ""
        Me.txtSubAdult.ValueMember = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtBemerkung, 4)
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBemerkung.IsLabelVisible = False
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Genetik-ID"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(251, 145)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(1, 1, 1, 7)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(402, 69)
        Me.txtBemerkung.TabIndex = 12
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Location = New System.Drawing.Point(3, 144)
        Me.lblBemerkung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(73, 20)
        Me.lblBemerkung.TabIndex = 17
        Me.lblBemerkung.Values.Text = "Bemerkung"
        '
        'txtJuvenil
        '
        Me.txtJuvenil.AllowedChars = "0123456789"
        Me.txtJuvenil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJuvenil.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJuvenil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJuvenil.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJuvenil.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJuvenil.ButtonTabStop = False
        Me.txtJuvenil.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtJuvenil.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJuvenil.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtJuvenil.ContextMenuInt = Nothing
        Me.txtJuvenil.DisplayMember = ""
        Me.txtJuvenil.DisplayText = ""
        Me.txtJuvenil.DropDownWidth = 80
        Me.txtJuvenil.EingabeToolTip = ""
        Me.txtJuvenil.Einheit = "Label1"
        Me.txtJuvenil.EinheitWidth = 30
        Me.txtJuvenil.ForeColor = System.Drawing.Color.Coral
        Me.txtJuvenil.IsButtonEnabled = True
        Me.txtJuvenil.IsButtonVisible = False
        Me.txtJuvenil.IsCheckForDistinctValues = True
        Me.txtJuvenil.IsCheckForListItems = False
        Me.txtJuvenil.IsDisableEvents = False
        Me.txtJuvenil.IsEinheitVisible = False
        Me.txtJuvenil.IsLabelBold = False
        Me.txtJuvenil.IsLabelVisible = False
        Me.txtJuvenil.IsMultiLine = False
        Me.txtJuvenil.IsReadOnly = False
        Me.txtJuvenil.IsShowActiveBackColor = False
        Me.txtJuvenil.IsSorted = True
        Me.txtJuvenil.IsUseAdjustWidthComboBox = True
        Me.txtJuvenil.Label = "Genetik-ID"
        Me.txtJuvenil.LabelWidth = 150
        Me.txtJuvenil.Location = New System.Drawing.Point(453, 25)
        Me.txtJuvenil.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtJuvenil.MaxLength = 0
        Me.txtJuvenil.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJuvenil.Name = "txtJuvenil"
        Me.txtJuvenil.OLEDBConnection = Nothing
        Me.txtJuvenil.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJuvenil.SelectOnFocus = True
        Me.txtJuvenil.SelectSQL = ""
        Me.txtJuvenil.Size = New System.Drawing.Size(99, 21)
        Me.txtJuvenil.TabIndex = 4
        Me.txtJuvenil.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJuvenil.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJuvenil.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtJuvenil.TextColor = System.Drawing.Color.Black
        Me.txtJuvenil.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJuvenil.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJuvenil.Value = ""
        Me.txtJuvenil.ValueMember = ""
        '
        'txtAdult
        '
        Me.txtAdult.AllowedChars = "0123456789"
        Me.txtAdult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdult.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdult.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdult.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAdult.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAdult.ButtonTabStop = False
        Me.txtAdult.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAdult.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAdult.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAdult.ContextMenuInt = Nothing
        Me.txtAdult.DisplayMember = ""
        Me.txtAdult.DisplayText = ""
        Me.txtAdult.DropDownWidth = 80
        Me.txtAdult.EingabeToolTip = ""
        Me.txtAdult.Einheit = "Label1"
        Me.txtAdult.EinheitWidth = 30
        Me.txtAdult.ForeColor = System.Drawing.Color.Coral
        Me.txtAdult.IsButtonEnabled = True
        Me.txtAdult.IsButtonVisible = False
        Me.txtAdult.IsCheckForDistinctValues = True
        Me.txtAdult.IsCheckForListItems = False
        Me.txtAdult.IsDisableEvents = False
        Me.txtAdult.IsEinheitVisible = False
        Me.txtAdult.IsLabelBold = False
        Me.txtAdult.IsLabelVisible = False
        Me.txtAdult.IsMultiLine = False
        Me.txtAdult.IsReadOnly = False
        Me.txtAdult.IsShowActiveBackColor = False
        Me.txtAdult.IsSorted = True
        Me.txtAdult.IsUseAdjustWidthComboBox = True
        Me.txtAdult.Label = "Genetik-ID"
        Me.txtAdult.LabelWidth = 150
        Me.txtAdult.Location = New System.Drawing.Point(251, 25)
        Me.txtAdult.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAdult.MaxLength = 0
        Me.txtAdult.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdult.Name = "txtAdult"
        Me.txtAdult.OLEDBConnection = Nothing
        Me.txtAdult.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAdult.SelectOnFocus = True
        Me.txtAdult.SelectSQL = ""
        Me.txtAdult.Size = New System.Drawing.Size(99, 21)
        Me.txtAdult.TabIndex = 2
        Me.txtAdult.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAdult.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAdult.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAdult.TextColor = System.Drawing.Color.Black
        Me.txtAdult.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAdult.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAdult.Value = ""
        Me.txtAdult.ValueMember = ""
        '
        'lblAnzahlAlter
        '
        Me.lblAnzahlAlter.Location = New System.Drawing.Point(3, 24)
        Me.lblAnzahlAlter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahlAlter.Name = "lblAnzahlAlter"
        Me.lblAnzahlAlter.Size = New System.Drawing.Size(239, 20)
        Me.lblAnzahlAlter.TabIndex = 14
        Me.lblAnzahlAlter.Values.Text = "Adult/ Subadult/ Juvenil/ Alter Unbekannt"
        '
        'txtAnzahlDetails
        '
        Me.txtAnzahlDetails.AllowedChars = ""
        Me.txtAnzahlDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlDetails.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlDetails.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlDetails.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlDetails.ButtonTabStop = False
        Me.txtAnzahlDetails.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAnzahlDetails.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlDetails.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtAnzahlDetails, 4)
        Me.txtAnzahlDetails.ContextMenuInt = Nothing
        Me.txtAnzahlDetails.DisplayMember = ""
        Me.txtAnzahlDetails.DisplayText = ""
        Me.txtAnzahlDetails.DropDownWidth = 80
        Me.txtAnzahlDetails.EingabeToolTip = ""
        Me.txtAnzahlDetails.Einheit = "Label1"
        Me.txtAnzahlDetails.EinheitWidth = 30
        Me.txtAnzahlDetails.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlDetails.IsButtonEnabled = True
        Me.txtAnzahlDetails.IsButtonVisible = False
        Me.txtAnzahlDetails.IsCheckForDistinctValues = True
        Me.txtAnzahlDetails.IsCheckForListItems = False
        Me.txtAnzahlDetails.IsDisableEvents = False
        Me.txtAnzahlDetails.IsEinheitVisible = False
        Me.txtAnzahlDetails.IsLabelBold = False
        Me.txtAnzahlDetails.IsLabelVisible = False
        Me.txtAnzahlDetails.IsMultiLine = False
        Me.txtAnzahlDetails.IsReadOnly = False
        Me.txtAnzahlDetails.IsShowActiveBackColor = False
        Me.txtAnzahlDetails.IsSorted = True
        Me.txtAnzahlDetails.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlDetails.Label = "Genetik-ID"
        Me.txtAnzahlDetails.LabelWidth = 150
        Me.txtAnzahlDetails.Location = New System.Drawing.Point(251, 121)
        Me.txtAnzahlDetails.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAnzahlDetails.MaxLength = 0
        Me.txtAnzahlDetails.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlDetails.Name = "txtAnzahlDetails"
        Me.txtAnzahlDetails.OLEDBConnection = Nothing
        Me.txtAnzahlDetails.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlDetails.SelectOnFocus = True
        Me.txtAnzahlDetails.SelectSQL = ""
        Me.txtAnzahlDetails.Size = New System.Drawing.Size(402, 21)
        Me.txtAnzahlDetails.TabIndex = 11
        Me.txtAnzahlDetails.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlDetails.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlDetails.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAnzahlDetails.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlDetails.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnzahlDetails.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlDetails.Value = ""
        Me.txtAnzahlDetails.ValueMember = ""
        '
        'lblAnzahlDetails
        '
        Me.lblAnzahlDetails.Location = New System.Drawing.Point(3, 120)
        Me.lblAnzahlDetails.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahlDetails.Name = "lblAnzahlDetails"
        Me.lblAnzahlDetails.Size = New System.Drawing.Size(108, 20)
        Me.lblAnzahlDetails.TabIndex = 13
        Me.lblAnzahlDetails.Values.Text = "Details zur Anzahl"
        '
        'txtAlterUnbekannt
        '
        Me.txtAlterUnbekannt.AllowedChars = "0123456789"
        Me.txtAlterUnbekannt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlterUnbekannt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlterUnbekannt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAlterUnbekannt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAlterUnbekannt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAlterUnbekannt.ButtonTabStop = False
        Me.txtAlterUnbekannt.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAlterUnbekannt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlterUnbekannt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAlterUnbekannt.ContextMenuInt = Nothing
        Me.txtAlterUnbekannt.DisplayMember = ""
        Me.txtAlterUnbekannt.DisplayText = ""
        Me.txtAlterUnbekannt.DropDownWidth = 80
        Me.txtAlterUnbekannt.EingabeToolTip = ""
        Me.txtAlterUnbekannt.Einheit = "Label1"
        Me.txtAlterUnbekannt.EinheitWidth = 30
        Me.txtAlterUnbekannt.ForeColor = System.Drawing.Color.Coral
        Me.txtAlterUnbekannt.IsButtonEnabled = True
        Me.txtAlterUnbekannt.IsButtonVisible = False
        Me.txtAlterUnbekannt.IsCheckForDistinctValues = True
        Me.txtAlterUnbekannt.IsCheckForListItems = False
        Me.txtAlterUnbekannt.IsDisableEvents = False
        Me.txtAlterUnbekannt.IsEinheitVisible = False
        Me.txtAlterUnbekannt.IsLabelBold = False
        Me.txtAlterUnbekannt.IsLabelVisible = False
        Me.txtAlterUnbekannt.IsMultiLine = False
        Me.txtAlterUnbekannt.IsReadOnly = False
        Me.txtAlterUnbekannt.IsShowActiveBackColor = False
        Me.txtAlterUnbekannt.IsSorted = True
        Me.txtAlterUnbekannt.IsUseAdjustWidthComboBox = True
        Me.txtAlterUnbekannt.Label = "Genetik-ID"
        Me.txtAlterUnbekannt.LabelWidth = 150
        Me.txtAlterUnbekannt.Location = New System.Drawing.Point(554, 25)
        Me.txtAlterUnbekannt.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAlterUnbekannt.MaxLength = 0
        Me.txtAlterUnbekannt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAlterUnbekannt.Name = "txtAlterUnbekannt"
        Me.txtAlterUnbekannt.OLEDBConnection = Nothing
        Me.txtAlterUnbekannt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAlterUnbekannt.SelectOnFocus = True
        Me.txtAlterUnbekannt.SelectSQL = ""
        Me.txtAlterUnbekannt.Size = New System.Drawing.Size(99, 21)
        Me.txtAlterUnbekannt.TabIndex = 5
        Me.txtAlterUnbekannt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAlterUnbekannt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlterUnbekannt.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAlterUnbekannt.TextColor = System.Drawing.Color.Black
        Me.txtAlterUnbekannt.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAlterUnbekannt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAlterUnbekannt.Value = ""
        Me.txtAlterUnbekannt.ValueMember = ""
        '
        'txtEinheit
        '
        Me.txtEinheit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEinheit.ButtonTabStop = False
        Me.txtEinheit.ButtonToolTip = "Haplotyp auswählen"
        Me.txtEinheit.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.tlpAnzahl.SetColumnSpan(Me.txtEinheit, 2)
        Me.txtEinheit.DataTable = Nothing
        Me.txtEinheit.DisplayMember = ""
        Me.txtEinheit.ExcludeSearchColumns = CType(resources.GetObject("txtEinheit.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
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
        Me.txtEinheit.IsShowListToolTips = True
        Me.txtEinheit.IsSorted = False
        Me.txtEinheit.Label = "Haplotyp"
        Me.txtEinheit.LabelWidth = 150
        Me.txtEinheit.ListTimerInterval = 400
        Me.txtEinheit.ListToolTipsDelay = 1000
        Me.txtEinheit.ListToolTipsPositionDelta_X = 10
        Me.txtEinheit.ListToolTipsPositionDelta_Y = 24
        Me.txtEinheit.Location = New System.Drawing.Point(453, 1)
        Me.txtEinheit.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtEinheit.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.OnlySearchColumns = CType(resources.GetObject("txtEinheit.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtEinheit.OwnerForm = Nothing
        Me.txtEinheit.PopupMinimumWidth = 300
        Me.txtEinheit.SearchInText = True
        Me.txtEinheit.SearchInValueMember = True
        Me.txtEinheit.SearchOnlyDisplayMember = False
        Me.txtEinheit.SelectOnFocus = True
        Me.txtEinheit.Size = New System.Drawing.Size(200, 21)
        Me.txtEinheit.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtEinheit.SortedColumn = ""
        Me.txtEinheit.TabIndex = 1
        Me.txtEinheit.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEinheit.TextBackColor = System.Drawing.Color.White
        Me.txtEinheit.Ticks = CType(0, Long)
        Me.txtEinheit.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.txtEinheit.Value = ""
        Me.txtEinheit.ValueMember = ""
        Me.txtEinheit.VisibleColumns = CType(resources.GetObject("txtEinheit.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtAnzahl
        '
        Me.txtAnzahl.AllowedChars = "0123456789"
        Me.txtAnzahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl.ButtonTabStop = False
        Me.txtAnzahl.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAnzahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtAnzahl, 2)
        Me.txtAnzahl.ContextMenuInt = Nothing
        Me.txtAnzahl.DisplayMember = ""
        Me.txtAnzahl.DisplayText = ""
        Me.txtAnzahl.DropDownWidth = 80
        Me.txtAnzahl.EingabeToolTip = ""
        Me.txtAnzahl.Einheit = "Label1"
        Me.txtAnzahl.EinheitWidth = 30
        Me.txtAnzahl.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl.IsButtonEnabled = True
        Me.txtAnzahl.IsButtonVisible = False
        Me.txtAnzahl.IsCheckForDistinctValues = True
        Me.txtAnzahl.IsCheckForListItems = False
        Me.txtAnzahl.IsDisableEvents = False
        Me.txtAnzahl.IsEinheitVisible = False
        Me.txtAnzahl.IsLabelBold = False
        Me.txtAnzahl.IsLabelVisible = False
        Me.txtAnzahl.IsMultiLine = False
        Me.txtAnzahl.IsReadOnly = False
        Me.txtAnzahl.IsShowActiveBackColor = False
        Me.txtAnzahl.IsSorted = True
        Me.txtAnzahl.IsUseAdjustWidthComboBox = True
        Me.txtAnzahl.Label = "Genetik-ID"
        Me.txtAnzahl.LabelWidth = 150
        Me.txtAnzahl.Location = New System.Drawing.Point(251, 1)
        Me.txtAnzahl.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAnzahl.MaxLength = 0
        Me.txtAnzahl.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl.Name = "txtAnzahl"
        Me.txtAnzahl.OLEDBConnection = Nothing
        Me.txtAnzahl.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl.SelectOnFocus = True
        Me.txtAnzahl.SelectSQL = ""
        Me.txtAnzahl.Size = New System.Drawing.Size(200, 21)
        Me.txtAnzahl.TabIndex = 0
        Me.txtAnzahl.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAnzahl.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnzahl.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl.Value = ""
        Me.txtAnzahl.ValueMember = ""
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(3, 0)
        Me.lblAnzahl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(137, 20)
        Me.lblAnzahl.TabIndex = 11
        Me.lblAnzahl.Values.Text = "Anzahl Gesamt/ Einheit"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 96)
        Me.KryptonLabel2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(131, 20)
        Me.KryptonLabel2.TabIndex = 21
        Me.KryptonLabel2.Values.Text = "Geschlecht unbekannt"
        '
        'txtGeschlechtUnbekannt
        '
        Me.txtGeschlechtUnbekannt.AllowedChars = "0123456789"
        Me.txtGeschlechtUnbekannt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGeschlechtUnbekannt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeschlechtUnbekannt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeschlechtUnbekannt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeschlechtUnbekannt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeschlechtUnbekannt.ButtonTabStop = False
        Me.txtGeschlechtUnbekannt.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtGeschlechtUnbekannt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeschlechtUnbekannt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpAnzahl.SetColumnSpan(Me.txtGeschlechtUnbekannt, 4)
        Me.txtGeschlechtUnbekannt.ContextMenuInt = Nothing
        Me.txtGeschlechtUnbekannt.DisplayMember = ""
        Me.txtGeschlechtUnbekannt.DisplayText = ""
        Me.txtGeschlechtUnbekannt.DropDownWidth = 80
        Me.txtGeschlechtUnbekannt.EingabeToolTip = ""
        Me.txtGeschlechtUnbekannt.Einheit = "Label1"
        Me.txtGeschlechtUnbekannt.EinheitWidth = 30
        Me.txtGeschlechtUnbekannt.ForeColor = System.Drawing.Color.Coral
        Me.txtGeschlechtUnbekannt.IsButtonEnabled = True
        Me.txtGeschlechtUnbekannt.IsButtonVisible = False
        Me.txtGeschlechtUnbekannt.IsCheckForDistinctValues = True
        Me.txtGeschlechtUnbekannt.IsCheckForListItems = False
        Me.txtGeschlechtUnbekannt.IsDisableEvents = False
        Me.txtGeschlechtUnbekannt.IsEinheitVisible = False
        Me.txtGeschlechtUnbekannt.IsLabelBold = False
        Me.txtGeschlechtUnbekannt.IsLabelVisible = False
        Me.txtGeschlechtUnbekannt.IsMultiLine = False
        Me.txtGeschlechtUnbekannt.IsReadOnly = False
        Me.txtGeschlechtUnbekannt.IsShowActiveBackColor = False
        Me.txtGeschlechtUnbekannt.IsSorted = True
        Me.txtGeschlechtUnbekannt.IsUseAdjustWidthComboBox = True
        Me.txtGeschlechtUnbekannt.Label = "Genetik-ID"
        Me.txtGeschlechtUnbekannt.LabelWidth = 150
        Me.txtGeschlechtUnbekannt.Location = New System.Drawing.Point(251, 97)
        Me.txtGeschlechtUnbekannt.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtGeschlechtUnbekannt.MaxLength = 0
        Me.txtGeschlechtUnbekannt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeschlechtUnbekannt.Name = "txtGeschlechtUnbekannt"
        Me.txtGeschlechtUnbekannt.OLEDBConnection = Nothing
        Me.txtGeschlechtUnbekannt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeschlechtUnbekannt.SelectOnFocus = True
        Me.txtGeschlechtUnbekannt.SelectSQL = ""
        Me.txtGeschlechtUnbekannt.Size = New System.Drawing.Size(402, 21)
        Me.txtGeschlechtUnbekannt.TabIndex = 10
        Me.txtGeschlechtUnbekannt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeschlechtUnbekannt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeschlechtUnbekannt.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGeschlechtUnbekannt.TextColor = System.Drawing.Color.Black
        Me.txtGeschlechtUnbekannt.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGeschlechtUnbekannt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeschlechtUnbekannt.Value = ""
        Me.txtGeschlechtUnbekannt.ValueMember = ""
        '
        'MonitoringWolf_Anzahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panData)
        Me.Name = "MonitoringWolf_Anzahl"
        Me.Size = New System.Drawing.Size(664, 231)
        CType(Me.panData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.tlpAnzahl.ResumeLayout(False)
        Me.tlpAnzahl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tlpAnzahl As TableLayoutPanel
    Friend WithEvents txtAnzahl As Standard.Controls.Eingabe
    Private WithEvents lblAnzahl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtEinheit As Standard.Controls.FilterTextBox
    Friend WithEvents txtAlterUnbekannt As Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlDetails As Standard.Controls.Eingabe
    Private WithEvents lblAnzahlDetails As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtJuvenil As Standard.Controls.Eingabe
    Friend WithEvents txtAdult As Standard.Controls.Eingabe
    Private WithEvents lblAnzahlAlter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
    Private WithEvents lblBemerkung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtSubAdultMaennlich As Standard.Controls.Eingabe
    Friend WithEvents txtSubAdultWeiblich As Standard.Controls.Eingabe
    Friend WithEvents txtAdultMaennlich As Standard.Controls.Eingabe
    Friend WithEvents txtAdultWeiblich As Standard.Controls.Eingabe
    Private WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtSubAdult As Standard.Controls.Eingabe
    Friend WithEvents txtGeschlechtUnbekannt As Standard.Controls.Eingabe
    Private WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
