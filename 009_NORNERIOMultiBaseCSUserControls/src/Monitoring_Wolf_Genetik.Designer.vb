<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Monitoring_Wolf_Genetik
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Monitoring_Wolf_Genetik))
        Me.tlpGenetik = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtErgebnis = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblErgebnis = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtMutter = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblMutter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtVater = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblVater = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtHaplotyp = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblHaploTyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtIndividuum = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblIndividuum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtKoerperstellen = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblKoerperstellen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnzahlProben = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzahl = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtProtokollNr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGenetikID = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGenetikID = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGenetikprobe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGenetikprobe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtStatusGenetikprobe = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.panData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpGenetik.SuspendLayout()
        CType(Me.panData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpGenetik
        '
        Me.tlpGenetik.ColumnCount = 4
        Me.tlpGenetik.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlpGenetik.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGenetik.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlpGenetik.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGenetik.Controls.Add(Me.txtBemerkung, 1, 6)
        Me.tlpGenetik.Controls.Add(Me.lblBemerkung, 0, 6)
        Me.tlpGenetik.Controls.Add(Me.txtErgebnis, 1, 5)
        Me.tlpGenetik.Controls.Add(Me.lblErgebnis, 0, 5)
        Me.tlpGenetik.Controls.Add(Me.txtMutter, 3, 4)
        Me.tlpGenetik.Controls.Add(Me.lblMutter, 2, 4)
        Me.tlpGenetik.Controls.Add(Me.txtVater, 1, 4)
        Me.tlpGenetik.Controls.Add(Me.lblVater, 0, 4)
        Me.tlpGenetik.Controls.Add(Me.txtHaplotyp, 3, 3)
        Me.tlpGenetik.Controls.Add(Me.lblHaploTyp, 2, 3)
        Me.tlpGenetik.Controls.Add(Me.txtIndividuum, 1, 3)
        Me.tlpGenetik.Controls.Add(Me.lblIndividuum, 0, 3)
        Me.tlpGenetik.Controls.Add(Me.txtKoerperstellen, 3, 2)
        Me.tlpGenetik.Controls.Add(Me.lblKoerperstellen, 2, 2)
        Me.tlpGenetik.Controls.Add(Me.txtAnzahlProben, 1, 2)
        Me.tlpGenetik.Controls.Add(Me.lblAnzahl, 0, 2)
        Me.tlpGenetik.Controls.Add(Me.txtProtokollNr, 3, 1)
        Me.tlpGenetik.Controls.Add(Me.txtGenetikID, 1, 1)
        Me.tlpGenetik.Controls.Add(Me.KryptonLabel2, 2, 1)
        Me.tlpGenetik.Controls.Add(Me.lblGenetikID, 0, 1)
        Me.tlpGenetik.Controls.Add(Me.lblGenetikprobe, 2, 0)
        Me.tlpGenetik.Controls.Add(Me.txtGenetikprobe, 3, 0)
        Me.tlpGenetik.Controls.Add(Me.lblStatus, 0, 0)
        Me.tlpGenetik.Controls.Add(Me.txtStatusGenetikprobe, 1, 0)
        Me.tlpGenetik.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGenetik.Location = New System.Drawing.Point(5, 5)
        Me.tlpGenetik.Name = "tlpGenetik"
        Me.tlpGenetik.RowCount = 7
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpGenetik.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpGenetik.Size = New System.Drawing.Size(829, 513)
        Me.tlpGenetik.TabIndex = 1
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
        Me.tlpGenetik.SetColumnSpan(Me.txtBemerkung, 3)
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBemerkung.Label = "Elterntier: Vater"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(131, 145)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(697, 366)
        Me.txtBemerkung.TabIndex = 11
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
        Me.lblBemerkung.Size = New System.Drawing.Size(118, 20)
        Me.lblBemerkung.TabIndex = 29
        Me.lblBemerkung.Values.Text = "Bemerkung Genetik"
        '
        'txtErgebnis
        '
        Me.txtErgebnis.AllowedChars = ""
        Me.txtErgebnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErgebnis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtErgebnis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtErgebnis.BackGroundColor = System.Drawing.Color.Empty
        Me.txtErgebnis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtErgebnis.ButtonTabStop = False
        Me.txtErgebnis.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtErgebnis.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtErgebnis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.tlpGenetik.SetColumnSpan(Me.txtErgebnis, 3)
        Me.txtErgebnis.ContextMenuInt = Nothing
        Me.txtErgebnis.DisplayMember = ""
        Me.txtErgebnis.DisplayText = ""
        Me.txtErgebnis.EingabeToolTip = ""
        Me.txtErgebnis.Einheit = "Label1"
        Me.txtErgebnis.EinheitWidth = 30
        Me.txtErgebnis.ForeColor = System.Drawing.Color.Coral
        Me.txtErgebnis.IsButtonEnabled = True
        Me.txtErgebnis.IsButtonVisible = False
        Me.txtErgebnis.IsCheckForDistinctValues = True
        Me.txtErgebnis.IsCheckForListItems = False
        Me.txtErgebnis.IsDisableEvents = False
        Me.txtErgebnis.IsEinheitVisible = False
        Me.txtErgebnis.IsLabelBold = False
        Me.txtErgebnis.IsLabelVisible = False
        Me.txtErgebnis.IsMultiLine = False
        Me.txtErgebnis.IsReadOnly = False
        Me.txtErgebnis.IsShowActiveBackColor = False
        Me.txtErgebnis.IsSorted = True
        Me.txtErgebnis.Label = "Elterntier: Vater"
        Me.txtErgebnis.LabelWidth = 150
        Me.txtErgebnis.Location = New System.Drawing.Point(131, 121)
        Me.txtErgebnis.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtErgebnis.MaxLength = 0
        Me.txtErgebnis.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErgebnis.Name = "txtErgebnis"
        Me.txtErgebnis.OLEDBConnection = Nothing
        Me.txtErgebnis.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtErgebnis.SelectOnFocus = True
        Me.txtErgebnis.SelectSQL = ""
        Me.txtErgebnis.Size = New System.Drawing.Size(697, 21)
        Me.txtErgebnis.TabIndex = 10
        Me.txtErgebnis.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErgebnis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtErgebnis.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtErgebnis.TextColor = System.Drawing.Color.Black
        Me.txtErgebnis.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtErgebnis.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtErgebnis.Value = ""
        Me.txtErgebnis.ValueMember = ""
        '
        'lblErgebnis
        '
        Me.lblErgebnis.Location = New System.Drawing.Point(3, 120)
        Me.lblErgebnis.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblErgebnis.Name = "lblErgebnis"
        Me.lblErgebnis.Size = New System.Drawing.Size(57, 20)
        Me.lblErgebnis.TabIndex = 27
        Me.lblErgebnis.Values.Text = "Ergebnis"
        '
        'txtMutter
        '
        Me.txtMutter.AllowedChars = ""
        Me.txtMutter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMutter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMutter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMutter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMutter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMutter.ButtonTabStop = False
        Me.txtMutter.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtMutter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMutter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMutter.ContextMenuInt = Nothing
        Me.txtMutter.DisplayMember = ""
        Me.txtMutter.DisplayText = ""
        Me.txtMutter.EingabeToolTip = ""
        Me.txtMutter.Einheit = "Label1"
        Me.txtMutter.EinheitWidth = 30
        Me.txtMutter.ForeColor = System.Drawing.Color.Coral
        Me.txtMutter.IsButtonEnabled = True
        Me.txtMutter.IsButtonVisible = False
        Me.txtMutter.IsCheckForDistinctValues = True
        Me.txtMutter.IsCheckForListItems = False
        Me.txtMutter.IsDisableEvents = False
        Me.txtMutter.IsEinheitVisible = False
        Me.txtMutter.IsLabelBold = False
        Me.txtMutter.IsLabelVisible = False
        Me.txtMutter.IsMultiLine = False
        Me.txtMutter.IsReadOnly = False
        Me.txtMutter.IsShowActiveBackColor = False
        Me.txtMutter.IsSorted = True
        Me.txtMutter.Label = "Elterntier: Mutter"
        Me.txtMutter.LabelWidth = 150
        Me.txtMutter.Location = New System.Drawing.Point(545, 97)
        Me.txtMutter.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtMutter.MaxLength = 0
        Me.txtMutter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMutter.Name = "txtMutter"
        Me.txtMutter.OLEDBConnection = Nothing
        Me.txtMutter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMutter.SelectOnFocus = True
        Me.txtMutter.SelectSQL = ""
        Me.txtMutter.Size = New System.Drawing.Size(283, 21)
        Me.txtMutter.TabIndex = 9
        Me.txtMutter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMutter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMutter.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMutter.TextColor = System.Drawing.Color.Black
        Me.txtMutter.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMutter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMutter.Value = ""
        Me.txtMutter.ValueMember = ""
        '
        'lblMutter
        '
        Me.lblMutter.Location = New System.Drawing.Point(426, 96)
        Me.lblMutter.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblMutter.Name = "lblMutter"
        Me.lblMutter.Size = New System.Drawing.Size(103, 20)
        Me.lblMutter.TabIndex = 25
        Me.lblMutter.Values.Text = "Elterntier: Mutter"
        '
        'txtVater
        '
        Me.txtVater.AllowedChars = ""
        Me.txtVater.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVater.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVater.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtVater.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVater.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtVater.ButtonTabStop = False
        Me.txtVater.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtVater.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVater.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtVater.ContextMenuInt = Nothing
        Me.txtVater.DisplayMember = ""
        Me.txtVater.DisplayText = ""
        Me.txtVater.EingabeToolTip = ""
        Me.txtVater.Einheit = "Label1"
        Me.txtVater.EinheitWidth = 30
        Me.txtVater.ForeColor = System.Drawing.Color.Coral
        Me.txtVater.IsButtonEnabled = True
        Me.txtVater.IsButtonVisible = False
        Me.txtVater.IsCheckForDistinctValues = True
        Me.txtVater.IsCheckForListItems = False
        Me.txtVater.IsDisableEvents = False
        Me.txtVater.IsEinheitVisible = False
        Me.txtVater.IsLabelBold = False
        Me.txtVater.IsLabelVisible = False
        Me.txtVater.IsMultiLine = False
        Me.txtVater.IsReadOnly = False
        Me.txtVater.IsShowActiveBackColor = False
        Me.txtVater.IsSorted = True
        Me.txtVater.Label = "Elterntier: Vater"
        Me.txtVater.LabelWidth = 150
        Me.txtVater.Location = New System.Drawing.Point(131, 97)
        Me.txtVater.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtVater.MaxLength = 0
        Me.txtVater.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVater.Name = "txtVater"
        Me.txtVater.OLEDBConnection = Nothing
        Me.txtVater.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVater.SelectOnFocus = True
        Me.txtVater.SelectSQL = ""
        Me.txtVater.Size = New System.Drawing.Size(282, 21)
        Me.txtVater.TabIndex = 8
        Me.txtVater.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVater.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVater.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtVater.TextColor = System.Drawing.Color.Black
        Me.txtVater.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtVater.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtVater.Value = ""
        Me.txtVater.ValueMember = ""
        '
        'lblVater
        '
        Me.lblVater.Location = New System.Drawing.Point(3, 96)
        Me.lblVater.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblVater.Name = "lblVater"
        Me.lblVater.Size = New System.Drawing.Size(95, 20)
        Me.lblVater.TabIndex = 23
        Me.lblVater.Values.Text = "Elterntier: Vater"
        '
        'txtHaplotyp
        '
        Me.txtHaplotyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHaplotyp.ButtonTabStop = False
        Me.txtHaplotyp.ButtonToolTip = "Haplotyp auswählen"
        Me.txtHaplotyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHaplotyp.DataTable = Nothing
        Me.txtHaplotyp.DisplayMember = ""
        Me.txtHaplotyp.ExcludeSearchColumns = CType(resources.GetObject("txtHaplotyp.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHaplotyp.IsButtonEnabled = True
        Me.txtHaplotyp.IsClosePopupIfNone = True
        Me.txtHaplotyp.IsLabelBold = False
        Me.txtHaplotyp.IsLabelVisible = False
        Me.txtHaplotyp.IsOpenPopupIfNone = True
        Me.txtHaplotyp.IsReadOnly = False
        Me.txtHaplotyp.IsResetTextOnValidate = True
        Me.txtHaplotyp.IsShowActiveBackColor = False
        Me.txtHaplotyp.IsShowAllIfNone = True
        Me.txtHaplotyp.IsShowAllIfOnlyOneLeft = False
        Me.txtHaplotyp.IsShowListToolTips = True
        Me.txtHaplotyp.IsSorted = False
        Me.txtHaplotyp.Label = "Haplotyp"
        Me.txtHaplotyp.LabelWidth = 150
        Me.txtHaplotyp.ListTimerInterval = 400
        Me.txtHaplotyp.ListToolTipsDelay = 1000
        Me.txtHaplotyp.ListToolTipsPositionDelta_X = 10
        Me.txtHaplotyp.ListToolTipsPositionDelta_Y = 24
        Me.txtHaplotyp.Location = New System.Drawing.Point(545, 73)
        Me.txtHaplotyp.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtHaplotyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHaplotyp.Name = "txtHaplotyp"
        Me.txtHaplotyp.OnlySearchColumns = CType(resources.GetObject("txtHaplotyp.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHaplotyp.OwnerForm = Nothing
        Me.txtHaplotyp.PopupMinimumWidth = 300
        Me.txtHaplotyp.SearchInText = True
        Me.txtHaplotyp.SearchInValueMember = True
        Me.txtHaplotyp.SearchOnlyDisplayMember = False
        Me.txtHaplotyp.SelectOnFocus = True
        Me.txtHaplotyp.Size = New System.Drawing.Size(283, 21)
        Me.txtHaplotyp.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHaplotyp.SortedColumn = ""
        Me.txtHaplotyp.TabIndex = 7
        Me.txtHaplotyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHaplotyp.TextBackColor = System.Drawing.Color.White
        Me.txtHaplotyp.Ticks = CType(0, Long)
        Me.txtHaplotyp.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtHaplotyp.Value = ""
        Me.txtHaplotyp.ValueMember = ""
        Me.txtHaplotyp.VisibleColumns = CType(resources.GetObject("txtHaplotyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'lblHaploTyp
        '
        Me.lblHaploTyp.Location = New System.Drawing.Point(426, 72)
        Me.lblHaploTyp.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblHaploTyp.Name = "lblHaploTyp"
        Me.lblHaploTyp.Size = New System.Drawing.Size(68, 20)
        Me.lblHaploTyp.TabIndex = 21
        Me.lblHaploTyp.Values.Text = "Haplo-Typ"
        '
        'txtIndividuum
        '
        Me.txtIndividuum.AllowedChars = ""
        Me.txtIndividuum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIndividuum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIndividuum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIndividuum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtIndividuum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtIndividuum.ButtonTabStop = False
        Me.txtIndividuum.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtIndividuum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtIndividuum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtIndividuum.ContextMenuInt = Nothing
        Me.txtIndividuum.DisplayMember = ""
        Me.txtIndividuum.DisplayText = ""
        Me.txtIndividuum.EingabeToolTip = ""
        Me.txtIndividuum.Einheit = "Label1"
        Me.txtIndividuum.EinheitWidth = 30
        Me.txtIndividuum.ForeColor = System.Drawing.Color.Coral
        Me.txtIndividuum.IsButtonEnabled = True
        Me.txtIndividuum.IsButtonVisible = False
        Me.txtIndividuum.IsCheckForDistinctValues = True
        Me.txtIndividuum.IsCheckForListItems = False
        Me.txtIndividuum.IsDisableEvents = False
        Me.txtIndividuum.IsEinheitVisible = False
        Me.txtIndividuum.IsLabelBold = False
        Me.txtIndividuum.IsLabelVisible = False
        Me.txtIndividuum.IsMultiLine = False
        Me.txtIndividuum.IsReadOnly = False
        Me.txtIndividuum.IsShowActiveBackColor = False
        Me.txtIndividuum.IsSorted = True
        Me.txtIndividuum.Label = "Individuum"
        Me.txtIndividuum.LabelWidth = 150
        Me.txtIndividuum.Location = New System.Drawing.Point(131, 73)
        Me.txtIndividuum.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtIndividuum.MaxLength = 0
        Me.txtIndividuum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIndividuum.Name = "txtIndividuum"
        Me.txtIndividuum.OLEDBConnection = Nothing
        Me.txtIndividuum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtIndividuum.SelectOnFocus = True
        Me.txtIndividuum.SelectSQL = ""
        Me.txtIndividuum.Size = New System.Drawing.Size(282, 21)
        Me.txtIndividuum.TabIndex = 6
        Me.txtIndividuum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIndividuum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIndividuum.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtIndividuum.TextColor = System.Drawing.Color.Black
        Me.txtIndividuum.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtIndividuum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtIndividuum.Value = ""
        Me.txtIndividuum.ValueMember = ""
        '
        'lblIndividuum
        '
        Me.lblIndividuum.Location = New System.Drawing.Point(3, 72)
        Me.lblIndividuum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblIndividuum.Name = "lblIndividuum"
        Me.lblIndividuum.Size = New System.Drawing.Size(72, 20)
        Me.lblIndividuum.TabIndex = 19
        Me.lblIndividuum.Values.Text = "Individuum"
        '
        'txtKoerperstellen
        '
        Me.txtKoerperstellen.AllowedChars = ""
        Me.txtKoerperstellen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKoerperstellen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKoerperstellen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKoerperstellen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKoerperstellen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtKoerperstellen.ButtonTabStop = False
        Me.txtKoerperstellen.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtKoerperstellen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtKoerperstellen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtKoerperstellen.ContextMenuInt = Nothing
        Me.txtKoerperstellen.DisplayMember = ""
        Me.txtKoerperstellen.DisplayText = ""
        Me.txtKoerperstellen.EingabeToolTip = ""
        Me.txtKoerperstellen.Einheit = "Label1"
        Me.txtKoerperstellen.EinheitWidth = 30
        Me.txtKoerperstellen.ForeColor = System.Drawing.Color.Coral
        Me.txtKoerperstellen.IsButtonEnabled = True
        Me.txtKoerperstellen.IsButtonVisible = False
        Me.txtKoerperstellen.IsCheckForDistinctValues = True
        Me.txtKoerperstellen.IsCheckForListItems = False
        Me.txtKoerperstellen.IsDisableEvents = False
        Me.txtKoerperstellen.IsEinheitVisible = False
        Me.txtKoerperstellen.IsLabelBold = False
        Me.txtKoerperstellen.IsLabelVisible = False
        Me.txtKoerperstellen.IsMultiLine = False
        Me.txtKoerperstellen.IsReadOnly = False
        Me.txtKoerperstellen.IsShowActiveBackColor = False
        Me.txtKoerperstellen.IsSorted = True
        Me.txtKoerperstellen.Label = "Protokollnummer"
        Me.txtKoerperstellen.LabelWidth = 150
        Me.txtKoerperstellen.Location = New System.Drawing.Point(545, 49)
        Me.txtKoerperstellen.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtKoerperstellen.MaxLength = 0
        Me.txtKoerperstellen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKoerperstellen.Name = "txtKoerperstellen"
        Me.txtKoerperstellen.OLEDBConnection = Nothing
        Me.txtKoerperstellen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKoerperstellen.SelectOnFocus = True
        Me.txtKoerperstellen.SelectSQL = ""
        Me.txtKoerperstellen.Size = New System.Drawing.Size(283, 21)
        Me.txtKoerperstellen.TabIndex = 5
        Me.txtKoerperstellen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKoerperstellen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKoerperstellen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKoerperstellen.TextColor = System.Drawing.Color.Black
        Me.txtKoerperstellen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtKoerperstellen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtKoerperstellen.Value = ""
        Me.txtKoerperstellen.ValueMember = ""
        '
        'lblKoerperstellen
        '
        Me.lblKoerperstellen.Location = New System.Drawing.Point(426, 48)
        Me.lblKoerperstellen.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblKoerperstellen.Name = "lblKoerperstellen"
        Me.lblKoerperstellen.Size = New System.Drawing.Size(83, 20)
        Me.lblKoerperstellen.TabIndex = 17
        Me.lblKoerperstellen.Values.Text = "Körperstellen"
        '
        'txtAnzahlProben
        '
        Me.txtAnzahlProben.AllowedChars = "0123456789"
        Me.txtAnzahlProben.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlProben.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlProben.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlProben.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlProben.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlProben.ButtonTabStop = False
        Me.txtAnzahlProben.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtAnzahlProben.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlProben.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahlProben.ContextMenuInt = Nothing
        Me.txtAnzahlProben.DisplayMember = ""
        Me.txtAnzahlProben.DisplayText = ""
        Me.txtAnzahlProben.EingabeToolTip = ""
        Me.txtAnzahlProben.Einheit = "Label1"
        Me.txtAnzahlProben.EinheitWidth = 30
        Me.txtAnzahlProben.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlProben.IsButtonEnabled = True
        Me.txtAnzahlProben.IsButtonVisible = False
        Me.txtAnzahlProben.IsCheckForDistinctValues = True
        Me.txtAnzahlProben.IsCheckForListItems = False
        Me.txtAnzahlProben.IsDisableEvents = False
        Me.txtAnzahlProben.IsEinheitVisible = False
        Me.txtAnzahlProben.IsLabelBold = False
        Me.txtAnzahlProben.IsLabelVisible = False
        Me.txtAnzahlProben.IsMultiLine = False
        Me.txtAnzahlProben.IsReadOnly = False
        Me.txtAnzahlProben.IsShowActiveBackColor = False
        Me.txtAnzahlProben.IsSorted = True
        Me.txtAnzahlProben.Label = "Genetik-ID"
        Me.txtAnzahlProben.LabelWidth = 150
        Me.txtAnzahlProben.Location = New System.Drawing.Point(131, 49)
        Me.txtAnzahlProben.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtAnzahlProben.MaxLength = 0
        Me.txtAnzahlProben.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlProben.Name = "txtAnzahlProben"
        Me.txtAnzahlProben.OLEDBConnection = Nothing
        Me.txtAnzahlProben.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlProben.SelectOnFocus = True
        Me.txtAnzahlProben.SelectSQL = ""
        Me.txtAnzahlProben.Size = New System.Drawing.Size(282, 21)
        Me.txtAnzahlProben.TabIndex = 4
        Me.txtAnzahlProben.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlProben.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlProben.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtAnzahlProben.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlProben.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnzahlProben.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlProben.Value = ""
        Me.txtAnzahlProben.ValueMember = ""
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(3, 48)
        Me.lblAnzahl.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(90, 20)
        Me.lblAnzahl.TabIndex = 15
        Me.lblAnzahl.Values.Text = "Anzahl Proben"
        '
        'txtProtokollNr
        '
        Me.txtProtokollNr.AllowedChars = ""
        Me.txtProtokollNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProtokollNr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProtokollNr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProtokollNr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProtokollNr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtProtokollNr.ButtonTabStop = False
        Me.txtProtokollNr.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtProtokollNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtProtokollNr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtProtokollNr.ContextMenuInt = Nothing
        Me.txtProtokollNr.DisplayMember = ""
        Me.txtProtokollNr.DisplayText = ""
        Me.txtProtokollNr.EingabeToolTip = ""
        Me.txtProtokollNr.Einheit = "Label1"
        Me.txtProtokollNr.EinheitWidth = 30
        Me.txtProtokollNr.ForeColor = System.Drawing.Color.Coral
        Me.txtProtokollNr.IsButtonEnabled = True
        Me.txtProtokollNr.IsButtonVisible = False
        Me.txtProtokollNr.IsCheckForDistinctValues = True
        Me.txtProtokollNr.IsCheckForListItems = False
        Me.txtProtokollNr.IsDisableEvents = False
        Me.txtProtokollNr.IsEinheitVisible = False
        Me.txtProtokollNr.IsLabelBold = False
        Me.txtProtokollNr.IsLabelVisible = False
        Me.txtProtokollNr.IsMultiLine = False
        Me.txtProtokollNr.IsReadOnly = False
        Me.txtProtokollNr.IsShowActiveBackColor = False
        Me.txtProtokollNr.IsSorted = True
        Me.txtProtokollNr.Label = "Protokollnummer"
        Me.txtProtokollNr.LabelWidth = 150
        Me.txtProtokollNr.Location = New System.Drawing.Point(545, 25)
        Me.txtProtokollNr.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtProtokollNr.MaxLength = 0
        Me.txtProtokollNr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProtokollNr.Name = "txtProtokollNr"
        Me.txtProtokollNr.OLEDBConnection = Nothing
        Me.txtProtokollNr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProtokollNr.SelectOnFocus = True
        Me.txtProtokollNr.SelectSQL = ""
        Me.txtProtokollNr.Size = New System.Drawing.Size(283, 21)
        Me.txtProtokollNr.TabIndex = 3
        Me.txtProtokollNr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProtokollNr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProtokollNr.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtProtokollNr.TextColor = System.Drawing.Color.Black
        Me.txtProtokollNr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtProtokollNr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtProtokollNr.Value = ""
        Me.txtProtokollNr.ValueMember = ""
        '
        'txtGenetikID
        '
        Me.txtGenetikID.AllowedChars = ""
        Me.txtGenetikID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenetikID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGenetikID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGenetikID.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGenetikID.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGenetikID.ButtonTabStop = False
        Me.txtGenetikID.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtGenetikID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGenetikID.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGenetikID.ContextMenuInt = Nothing
        Me.txtGenetikID.DisplayMember = ""
        Me.txtGenetikID.DisplayText = ""
        Me.txtGenetikID.EingabeToolTip = ""
        Me.txtGenetikID.Einheit = "Label1"
        Me.txtGenetikID.EinheitWidth = 30
        Me.txtGenetikID.ForeColor = System.Drawing.Color.Coral
        Me.txtGenetikID.IsButtonEnabled = True
        Me.txtGenetikID.IsButtonVisible = False
        Me.txtGenetikID.IsCheckForDistinctValues = True
        Me.txtGenetikID.IsCheckForListItems = False
        Me.txtGenetikID.IsDisableEvents = False
        Me.txtGenetikID.IsEinheitVisible = False
        Me.txtGenetikID.IsLabelBold = False
        Me.txtGenetikID.IsLabelVisible = False
        Me.txtGenetikID.IsMultiLine = False
        Me.txtGenetikID.IsReadOnly = False
        Me.txtGenetikID.IsShowActiveBackColor = False
        Me.txtGenetikID.IsSorted = True
        Me.txtGenetikID.Label = "Genetik-ID"
        Me.txtGenetikID.LabelWidth = 150
        Me.txtGenetikID.Location = New System.Drawing.Point(131, 25)
        Me.txtGenetikID.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtGenetikID.MaxLength = 0
        Me.txtGenetikID.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenetikID.Name = "txtGenetikID"
        Me.txtGenetikID.OLEDBConnection = Nothing
        Me.txtGenetikID.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGenetikID.SelectOnFocus = True
        Me.txtGenetikID.SelectSQL = ""
        Me.txtGenetikID.Size = New System.Drawing.Size(282, 21)
        Me.txtGenetikID.TabIndex = 2
        Me.txtGenetikID.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenetikID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGenetikID.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGenetikID.TextColor = System.Drawing.Color.Black
        Me.txtGenetikID.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGenetikID.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGenetikID.Value = ""
        Me.txtGenetikID.ValueMember = ""
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(426, 24)
        Me.KryptonLabel2.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(81, 20)
        Me.KryptonLabel2.TabIndex = 12
        Me.KryptonLabel2.Values.Text = "Protokoll-Nr."
        '
        'lblGenetikID
        '
        Me.lblGenetikID.Location = New System.Drawing.Point(3, 24)
        Me.lblGenetikID.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGenetikID.Name = "lblGenetikID"
        Me.lblGenetikID.Size = New System.Drawing.Size(69, 20)
        Me.lblGenetikID.TabIndex = 11
        Me.lblGenetikID.Values.Text = "Genetik-ID"
        '
        'lblGenetikprobe
        '
        Me.lblGenetikprobe.Location = New System.Drawing.Point(426, 0)
        Me.lblGenetikprobe.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.lblGenetikprobe.Name = "lblGenetikprobe"
        Me.lblGenetikprobe.Size = New System.Drawing.Size(55, 20)
        Me.lblGenetikprobe.TabIndex = 10
        Me.lblGenetikprobe.Values.Text = "Material"
        '
        'txtGenetikprobe
        '
        Me.txtGenetikprobe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenetikprobe.ButtonTabStop = False
        Me.txtGenetikprobe.ButtonToolTip = "Institut auswählen"
        Me.txtGenetikprobe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGenetikprobe.DataTable = Nothing
        Me.txtGenetikprobe.DisplayMember = ""
        Me.txtGenetikprobe.ExcludeSearchColumns = CType(resources.GetObject("txtGenetikprobe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenetikprobe.IsButtonEnabled = True
        Me.txtGenetikprobe.IsClosePopupIfNone = True
        Me.txtGenetikprobe.IsLabelBold = False
        Me.txtGenetikprobe.IsLabelVisible = False
        Me.txtGenetikprobe.IsOpenPopupIfNone = True
        Me.txtGenetikprobe.IsReadOnly = False
        Me.txtGenetikprobe.IsResetTextOnValidate = True
        Me.txtGenetikprobe.IsShowActiveBackColor = False
        Me.txtGenetikprobe.IsShowAllIfNone = True
        Me.txtGenetikprobe.IsShowAllIfOnlyOneLeft = False
        Me.txtGenetikprobe.IsShowListToolTips = True
        Me.txtGenetikprobe.IsSorted = False
        Me.txtGenetikprobe.Label = "Status Genetikprobe"
        Me.txtGenetikprobe.LabelWidth = 150
        Me.txtGenetikprobe.ListTimerInterval = 400
        Me.txtGenetikprobe.ListToolTipsDelay = 1000
        Me.txtGenetikprobe.ListToolTipsPositionDelta_X = 10
        Me.txtGenetikprobe.ListToolTipsPositionDelta_Y = 24
        Me.txtGenetikprobe.Location = New System.Drawing.Point(545, 1)
        Me.txtGenetikprobe.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtGenetikprobe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenetikprobe.Name = "txtGenetikprobe"
        Me.txtGenetikprobe.OnlySearchColumns = CType(resources.GetObject("txtGenetikprobe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGenetikprobe.OwnerForm = Nothing
        Me.txtGenetikprobe.PopupMinimumWidth = 300
        Me.txtGenetikprobe.SearchInText = True
        Me.txtGenetikprobe.SearchInValueMember = True
        Me.txtGenetikprobe.SearchOnlyDisplayMember = False
        Me.txtGenetikprobe.SelectOnFocus = True
        Me.txtGenetikprobe.Size = New System.Drawing.Size(283, 21)
        Me.txtGenetikprobe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGenetikprobe.SortedColumn = ""
        Me.txtGenetikprobe.TabIndex = 1
        Me.txtGenetikprobe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenetikprobe.TextBackColor = System.Drawing.Color.White
        Me.txtGenetikprobe.Ticks = CType(0, Long)
        Me.txtGenetikprobe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtGenetikprobe.Value = ""
        Me.txtGenetikprobe.ValueMember = ""
        Me.txtGenetikprobe.VisibleColumns = CType(resources.GetObject("txtGenetikprobe.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(3, 0)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(122, 20)
        Me.lblStatus.TabIndex = 8
        Me.lblStatus.Values.Text = "Status Genetikprobe"
        '
        'txtStatusGenetikprobe
        '
        Me.txtStatusGenetikprobe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatusGenetikprobe.ButtonTabStop = False
        Me.txtStatusGenetikprobe.ButtonToolTip = "Status auswählen"
        Me.txtStatusGenetikprobe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStatusGenetikprobe.DataTable = Nothing
        Me.txtStatusGenetikprobe.DisplayMember = ""
        Me.txtStatusGenetikprobe.ExcludeSearchColumns = CType(resources.GetObject("txtStatusGenetikprobe.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatusGenetikprobe.IsButtonEnabled = True
        Me.txtStatusGenetikprobe.IsClosePopupIfNone = True
        Me.txtStatusGenetikprobe.IsLabelBold = False
        Me.txtStatusGenetikprobe.IsLabelVisible = False
        Me.txtStatusGenetikprobe.IsOpenPopupIfNone = True
        Me.txtStatusGenetikprobe.IsReadOnly = False
        Me.txtStatusGenetikprobe.IsResetTextOnValidate = True
        Me.txtStatusGenetikprobe.IsShowActiveBackColor = False
        Me.txtStatusGenetikprobe.IsShowAllIfNone = True
        Me.txtStatusGenetikprobe.IsShowAllIfOnlyOneLeft = False
        Me.txtStatusGenetikprobe.IsShowListToolTips = True
        Me.txtStatusGenetikprobe.IsSorted = False
        Me.txtStatusGenetikprobe.Label = "Status Genetikprobe"
        Me.txtStatusGenetikprobe.LabelWidth = 150
        Me.txtStatusGenetikprobe.ListTimerInterval = 400
        Me.txtStatusGenetikprobe.ListToolTipsDelay = 1000
        Me.txtStatusGenetikprobe.ListToolTipsPositionDelta_X = 10
        Me.txtStatusGenetikprobe.ListToolTipsPositionDelta_Y = 24
        Me.txtStatusGenetikprobe.Location = New System.Drawing.Point(131, 1)
        Me.txtStatusGenetikprobe.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.txtStatusGenetikprobe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStatusGenetikprobe.Name = "txtStatusGenetikprobe"
        Me.txtStatusGenetikprobe.OnlySearchColumns = CType(resources.GetObject("txtStatusGenetikprobe.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtStatusGenetikprobe.OwnerForm = Nothing
        Me.txtStatusGenetikprobe.PopupMinimumWidth = 300
        Me.txtStatusGenetikprobe.SearchInText = True
        Me.txtStatusGenetikprobe.SearchInValueMember = True
        Me.txtStatusGenetikprobe.SearchOnlyDisplayMember = False
        Me.txtStatusGenetikprobe.SelectOnFocus = True
        Me.txtStatusGenetikprobe.Size = New System.Drawing.Size(282, 21)
        Me.txtStatusGenetikprobe.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtStatusGenetikprobe.SortedColumn = ""
        Me.txtStatusGenetikprobe.TabIndex = 0
        Me.txtStatusGenetikprobe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStatusGenetikprobe.TextBackColor = System.Drawing.Color.White
        Me.txtStatusGenetikprobe.Ticks = CType(0, Long)
        Me.txtStatusGenetikprobe.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
        Me.txtStatusGenetikprobe.Value = ""
        Me.txtStatusGenetikprobe.ValueMember = ""
        Me.txtStatusGenetikprobe.VisibleColumns = CType(resources.GetObject("txtStatusGenetikprobe.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tlpGenetik)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Padding = New System.Windows.Forms.Padding(5)
        Me.panData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.panData.Size = New System.Drawing.Size(839, 523)
        Me.panData.TabIndex = 2
        '
        'MonitoringWolf_Genetik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.panData)
        Me.Name = "MonitoringWolf_Genetik"
        Me.Size = New System.Drawing.Size(839, 523)
        Me.tlpGenetik.ResumeLayout(False)
        Me.tlpGenetik.PerformLayout()
        CType(Me.panData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtStatusGenetikprobe As Standard.Controls.FilterTextBox
    Friend WithEvents tlpGenetik As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtMutter As Standard.Controls.Eingabe
    Private WithEvents lblMutter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtVater As Standard.Controls.Eingabe
    Private WithEvents lblVater As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtHaplotyp As Standard.Controls.FilterTextBox
    Private WithEvents lblHaploTyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtIndividuum As Standard.Controls.Eingabe
    Private WithEvents lblIndividuum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtKoerperstellen As Standard.Controls.Eingabe
    Private WithEvents lblKoerperstellen As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtAnzahlProben As Standard.Controls.Eingabe
    Private WithEvents lblAnzahl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtProtokollNr As Standard.Controls.Eingabe
    Friend WithEvents txtGenetikID As Standard.Controls.Eingabe
    Private WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblGenetikID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblGenetikprobe As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtGenetikprobe As Standard.Controls.FilterTextBox
    Private WithEvents lblStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
    Private WithEvents lblBemerkung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtErgebnis As Standard.Controls.Eingabe
    Private WithEvents lblErgebnis As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents panData As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
