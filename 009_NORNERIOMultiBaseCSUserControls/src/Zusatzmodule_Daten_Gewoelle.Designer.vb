<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Zusatzmodule_Daten_Gewoelle
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zusatzmodule_Daten_Gewoelle))
        Me.tlpOrtsdetails = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBestimmer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblBestimmer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSammlung = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.lblSammlung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeutegreifer = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBemerkung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBeutegreifer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblHerkunft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.tlpOrtsdetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpOrtsdetails
        '
        Me.tlpOrtsdetails.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpOrtsdetails.ColumnCount = 2
        Me.tlpOrtsdetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpOrtsdetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOrtsdetails.Controls.Add(Me.txtBestimmer, 1, 3)
        Me.tlpOrtsdetails.Controls.Add(Me.lblBestimmer, 0, 3)
        Me.tlpOrtsdetails.Controls.Add(Me.txtSammlung, 1, 5)
        Me.tlpOrtsdetails.Controls.Add(Me.lblSammlung, 0, 5)
        Me.tlpOrtsdetails.Controls.Add(Me.txtOrtsbezeichnung, 1, 0)
        Me.tlpOrtsdetails.Controls.Add(Me.txtHerkunft, 1, 6)
        Me.tlpOrtsdetails.Controls.Add(Me.txtBeutegreifer, 1, 4)
        Me.tlpOrtsdetails.Controls.Add(Me.txtBeobachter, 1, 2)
        Me.tlpOrtsdetails.Controls.Add(Me.txtBemerkung, 1, 7)
        Me.tlpOrtsdetails.Controls.Add(Me.txtDatum, 1, 1)
        Me.tlpOrtsdetails.Controls.Add(Me.lblBemerkung, 0, 7)
        Me.tlpOrtsdetails.Controls.Add(Me.lblDatum, 0, 1)
        Me.tlpOrtsdetails.Controls.Add(Me.lblBeutegreifer, 0, 4)
        Me.tlpOrtsdetails.Controls.Add(Me.lblBeobachter, 0, 2)
        Me.tlpOrtsdetails.Controls.Add(Me.lblOrtsbezeichnung, 0, 0)
        Me.tlpOrtsdetails.Controls.Add(Me.lblHerkunft, 0, 6)
        Me.tlpOrtsdetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOrtsdetails.Location = New System.Drawing.Point(0, 0)
        Me.tlpOrtsdetails.Name = "tlpOrtsdetails"
        Me.tlpOrtsdetails.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpOrtsdetails.RowCount = 8
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpOrtsdetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpOrtsdetails.Size = New System.Drawing.Size(526, 250)
        Me.tlpOrtsdetails.TabIndex = 2
        '
        'txtBestimmer
        '
        Me.txtBestimmer.AccessibleName = "Sammler der Probe"
        Me.txtBestimmer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBestimmer.ButtonTabStop = False
        Me.txtBestimmer.ButtonToolTip = "Sammler suchen..."
        Me.txtBestimmer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBestimmer.DataFilter = ""
        Me.txtBestimmer.DataTable = Nothing
        Me.txtBestimmer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBestimmer.DisplayMember = ""
        Me.txtBestimmer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBestimmer.ExcludeSearchColumns = CType(resources.GetObject("txtBestimmer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.InfoText = ""
        Me.txtBestimmer.IsButtonEnabled = True
        Me.txtBestimmer.IsClosePopupIfNone = True
        Me.txtBestimmer.IsLabelBold = False
        Me.txtBestimmer.IsLabelVisible = False
        Me.txtBestimmer.IsOpenPopupIfNone = True
        Me.txtBestimmer.IsReadOnly = False
        Me.txtBestimmer.IsResetTextOnValidate = True
        Me.txtBestimmer.IsShowActiveBackColor = False
        Me.txtBestimmer.IsShowAllIfNone = True
        Me.txtBestimmer.IsShowAllIfOnlyOneLeft = False
        Me.txtBestimmer.IsShowInfoTextTooltip = False
        Me.txtBestimmer.IsShowListToolTips = True
        Me.txtBestimmer.IsShowReadOnlyBackColor = True
        Me.txtBestimmer.IsSorted = True
        Me.txtBestimmer.Label = "Sammler der Probe"
        Me.txtBestimmer.LabelWidth = 80
        Me.txtBestimmer.ListTimerInterval = 200
        Me.txtBestimmer.ListToolTipsDelay = 1000
        Me.txtBestimmer.ListToolTipsPositionDelta_X = 10
        Me.txtBestimmer.ListToolTipsPositionDelta_Y = 24
        Me.txtBestimmer.Location = New System.Drawing.Point(167, 79)
        Me.txtBestimmer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBestimmer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBestimmer.Name = "txtBestimmer"
        Me.txtBestimmer.OnlySearchColumns = CType(resources.GetObject("txtBestimmer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.OwnerForm = Nothing
        Me.txtBestimmer.PopupMinimumWidth = 300
        Me.txtBestimmer.SearchInText = True
        Me.txtBestimmer.SearchInValueMember = True
        Me.txtBestimmer.SearchOnlyDisplayMember = False
        Me.txtBestimmer.SelectOnFocus = True
        Me.txtBestimmer.Size = New System.Drawing.Size(352, 24)
        Me.txtBestimmer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBestimmer.SortedColumn = ""
        Me.txtBestimmer.TabIndex = 4
        Me.txtBestimmer.TagExt = Nothing
        Me.txtBestimmer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBestimmer.TextBackColor = System.Drawing.Color.White
        Me.txtBestimmer.TextBorderColor = Nothing
        Me.txtBestimmer.TextColor = System.Drawing.Color.Black
        Me.txtBestimmer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBestimmer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBestimmer.Ticks = CType(0, Long)
        Me.txtBestimmer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBestimmer.Value = ""
        Me.txtBestimmer.ValueMember = ""
        Me.txtBestimmer.VisibleColumns = CType(resources.GetObject("txtBestimmer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBestimmer.WatermarkText = ""
        '
        'lblBestimmer
        '
        Me.lblBestimmer.Location = New System.Drawing.Point(10, 79)
        Me.lblBestimmer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBestimmer.Name = "lblBestimmer"
        Me.lblBestimmer.Size = New System.Drawing.Size(69, 20)
        Me.lblBestimmer.TabIndex = 29
        Me.lblBestimmer.Values.Text = "Bestimmer"
        '
        'txtSammlung
        '
        Me.txtSammlung.AccessibleName = "Sammlung"
        Me.txtSammlung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtSammlung.ButtonTabStop = False
        Me.txtSammlung.ButtonToolTip = "Herkunft suchen..."
        Me.txtSammlung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSammlung.DataFilter = ""
        Me.txtSammlung.DataTable = Nothing
        Me.txtSammlung.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtSammlung.DisplayMember = ""
        Me.txtSammlung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSammlung.ExcludeSearchColumns = CType(resources.GetObject("txtSammlung.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.InfoText = ""
        Me.txtSammlung.IsButtonEnabled = True
        Me.txtSammlung.IsClosePopupIfNone = True
        Me.txtSammlung.IsLabelBold = False
        Me.txtSammlung.IsLabelVisible = False
        Me.txtSammlung.IsOpenPopupIfNone = True
        Me.txtSammlung.IsReadOnly = False
        Me.txtSammlung.IsResetTextOnValidate = True
        Me.txtSammlung.IsShowActiveBackColor = False
        Me.txtSammlung.IsShowAllIfNone = True
        Me.txtSammlung.IsShowAllIfOnlyOneLeft = False
        Me.txtSammlung.IsShowInfoTextTooltip = False
        Me.txtSammlung.IsShowListToolTips = True
        Me.txtSammlung.IsShowReadOnlyBackColor = True
        Me.txtSammlung.IsSorted = True
        Me.txtSammlung.Label = "Sammlung"
        Me.txtSammlung.LabelWidth = 80
        Me.txtSammlung.ListTimerInterval = 200
        Me.txtSammlung.ListToolTipsDelay = 1000
        Me.txtSammlung.ListToolTipsPositionDelta_X = 10
        Me.txtSammlung.ListToolTipsPositionDelta_Y = 24
        Me.txtSammlung.Location = New System.Drawing.Point(167, 127)
        Me.txtSammlung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSammlung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.OnlySearchColumns = CType(resources.GetObject("txtSammlung.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.OwnerForm = Nothing
        Me.txtSammlung.PopupMinimumWidth = 300
        Me.txtSammlung.SearchInText = True
        Me.txtSammlung.SearchInValueMember = True
        Me.txtSammlung.SearchOnlyDisplayMember = False
        Me.txtSammlung.SelectOnFocus = True
        Me.txtSammlung.Size = New System.Drawing.Size(352, 24)
        Me.txtSammlung.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtSammlung.SortedColumn = ""
        Me.txtSammlung.TabIndex = 6
        Me.txtSammlung.TagExt = Nothing
        Me.txtSammlung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextBackColor = System.Drawing.Color.White
        Me.txtSammlung.TextBorderColor = Nothing
        Me.txtSammlung.TextColor = System.Drawing.Color.Black
        Me.txtSammlung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSammlung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSammlung.Ticks = CType(0, Long)
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtSammlung.Value = ""
        Me.txtSammlung.ValueMember = ""
        Me.txtSammlung.VisibleColumns = CType(resources.GetObject("txtSammlung.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtSammlung.WatermarkText = ""
        '
        'lblSammlung
        '
        Me.lblSammlung.Location = New System.Drawing.Point(10, 127)
        Me.lblSammlung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSammlung.Name = "lblSammlung"
        Me.lblSammlung.Size = New System.Drawing.Size(69, 20)
        Me.lblSammlung.TabIndex = 28
        Me.lblSammlung.Values.Text = "Sammlung"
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
        Me.txtOrtsbezeichnung.ButtonToolTip = "Fundort suchen..."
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
        Me.txtOrtsbezeichnung.IsButtonVisible = True
        Me.txtOrtsbezeichnung.IsCheckForDistinctValues = True
        Me.txtOrtsbezeichnung.IsCheckForListItems = False
        Me.txtOrtsbezeichnung.IsDisableEvents = False
        Me.txtOrtsbezeichnung.IsEinheitVisible = False
        Me.txtOrtsbezeichnung.IsLabelBold = False
        Me.txtOrtsbezeichnung.IsLabelVisible = False
        Me.txtOrtsbezeichnung.IsMultiLine = False
        Me.txtOrtsbezeichnung.IsReadOnly = False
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
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(352, 21)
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
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleName = "Beobachter"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.ButtonTabStop = False
        Me.txtHerkunft.ButtonToolTip = "Herkunft suchen..."
        Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHerkunft.DataFilter = ""
        Me.txtHerkunft.DataTable = Nothing
        Me.txtHerkunft.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtHerkunft.DisplayMember = ""
        Me.txtHerkunft.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtHerkunft.ListTimerInterval = 200
        Me.txtHerkunft.ListToolTipsDelay = 1000
        Me.txtHerkunft.ListToolTipsPositionDelta_X = 10
        Me.txtHerkunft.ListToolTipsPositionDelta_Y = 24
        Me.txtHerkunft.Location = New System.Drawing.Point(167, 151)
        Me.txtHerkunft.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.OnlySearchColumns = CType(resources.GetObject("txtHerkunft.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.OwnerForm = Nothing
        Me.txtHerkunft.PopupMinimumWidth = 300
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.SearchOnlyDisplayMember = False
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(352, 24)
        Me.txtHerkunft.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtHerkunft.SortedColumn = ""
        Me.txtHerkunft.TabIndex = 7
        Me.txtHerkunft.TagExt = Nothing
        Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBackColor = System.Drawing.Color.White
        Me.txtHerkunft.TextBorderColor = Nothing
        Me.txtHerkunft.TextColor = System.Drawing.Color.Black
        Me.txtHerkunft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHerkunft.Ticks = CType(0, Long)
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtHerkunft.Value = ""
        Me.txtHerkunft.ValueMember = ""
        Me.txtHerkunft.VisibleColumns = CType(resources.GetObject("txtHerkunft.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtHerkunft.WatermarkText = ""
        '
        'txtBeutegreifer
        '
        Me.txtBeutegreifer.AccessibleName = "Beobachter"
        Me.txtBeutegreifer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBeutegreifer.ButtonTabStop = False
        Me.txtBeutegreifer.ButtonToolTip = "Beutegreifer suchen..."
        Me.txtBeutegreifer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeutegreifer.DataFilter = ""
        Me.txtBeutegreifer.DataTable = Nothing
        Me.txtBeutegreifer.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBeutegreifer.DisplayMember = ""
        Me.txtBeutegreifer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBeutegreifer.ExcludeSearchColumns = CType(resources.GetObject("txtBeutegreifer.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeutegreifer.InfoText = ""
        Me.txtBeutegreifer.IsButtonEnabled = True
        Me.txtBeutegreifer.IsClosePopupIfNone = True
        Me.txtBeutegreifer.IsLabelBold = False
        Me.txtBeutegreifer.IsLabelVisible = False
        Me.txtBeutegreifer.IsOpenPopupIfNone = True
        Me.txtBeutegreifer.IsReadOnly = False
        Me.txtBeutegreifer.IsResetTextOnValidate = True
        Me.txtBeutegreifer.IsShowActiveBackColor = False
        Me.txtBeutegreifer.IsShowAllIfNone = True
        Me.txtBeutegreifer.IsShowAllIfOnlyOneLeft = False
        Me.txtBeutegreifer.IsShowInfoTextTooltip = False
        Me.txtBeutegreifer.IsShowListToolTips = True
        Me.txtBeutegreifer.IsShowReadOnlyBackColor = True
        Me.txtBeutegreifer.IsSorted = True
        Me.txtBeutegreifer.Label = "Beobachter"
        Me.txtBeutegreifer.LabelWidth = 80
        Me.txtBeutegreifer.ListTimerInterval = 200
        Me.txtBeutegreifer.ListToolTipsDelay = 1000
        Me.txtBeutegreifer.ListToolTipsPositionDelta_X = 10
        Me.txtBeutegreifer.ListToolTipsPositionDelta_Y = 24
        Me.txtBeutegreifer.Location = New System.Drawing.Point(167, 103)
        Me.txtBeutegreifer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBeutegreifer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeutegreifer.Name = "txtBeutegreifer"
        Me.txtBeutegreifer.OnlySearchColumns = CType(resources.GetObject("txtBeutegreifer.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeutegreifer.OwnerForm = Nothing
        Me.txtBeutegreifer.PopupMinimumWidth = 300
        Me.txtBeutegreifer.SearchInText = True
        Me.txtBeutegreifer.SearchInValueMember = True
        Me.txtBeutegreifer.SearchOnlyDisplayMember = False
        Me.txtBeutegreifer.SelectOnFocus = True
        Me.txtBeutegreifer.Size = New System.Drawing.Size(352, 24)
        Me.txtBeutegreifer.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtBeutegreifer.SortedColumn = ""
        Me.txtBeutegreifer.TabIndex = 5
        Me.txtBeutegreifer.TagExt = Nothing
        Me.txtBeutegreifer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeutegreifer.TextBackColor = System.Drawing.Color.White
        Me.txtBeutegreifer.TextBorderColor = Nothing
        Me.txtBeutegreifer.TextColor = System.Drawing.Color.Black
        Me.txtBeutegreifer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeutegreifer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeutegreifer.Ticks = CType(0, Long)
        Me.txtBeutegreifer.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBeutegreifer.Value = ""
        Me.txtBeutegreifer.ValueMember = ""
        Me.txtBeutegreifer.VisibleColumns = CType(resources.GetObject("txtBeutegreifer.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeutegreifer.WatermarkText = ""
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleName = "Sammler der Probe"
        Me.txtBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBeobachter.ButtonTabStop = False
        Me.txtBeobachter.ButtonToolTip = "Sammler suchen..."
        Me.txtBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeobachter.DataFilter = ""
        Me.txtBeobachter.DataTable = Nothing
        Me.txtBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
        Me.txtBeobachter.DisplayMember = ""
        Me.txtBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.txtBeobachter.Label = "Sammler der Probe"
        Me.txtBeobachter.LabelWidth = 80
        Me.txtBeobachter.ListTimerInterval = 200
        Me.txtBeobachter.ListToolTipsDelay = 1000
        Me.txtBeobachter.ListToolTipsPositionDelta_X = 10
        Me.txtBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.txtBeobachter.Location = New System.Drawing.Point(167, 55)
        Me.txtBeobachter.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.OnlySearchColumns = CType(resources.GetObject("txtBeobachter.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.OwnerForm = Nothing
        Me.txtBeobachter.PopupMinimumWidth = 300
        Me.txtBeobachter.SearchInText = True
        Me.txtBeobachter.SearchInValueMember = True
        Me.txtBeobachter.SearchOnlyDisplayMember = False
        Me.txtBeobachter.SelectOnFocus = True
        Me.txtBeobachter.Size = New System.Drawing.Size(352, 24)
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
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
        Me.txtBeobachter.Value = ""
        Me.txtBeobachter.ValueMember = ""
        Me.txtBeobachter.VisibleColumns = CType(resources.GetObject("txtBeobachter.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtBeobachter.WatermarkText = ""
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
        Me.txtBemerkung.Location = New System.Drawing.Point(167, 175)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(352, 68)
        Me.txtBemerkung.TabIndex = 8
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
        'txtDatum
        '
        Me.txtDatum.AccessibleName = "Label1"
        Me.txtDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatum.AllowedChars = "0123456789."
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatum.ButtonImageUser = Nothing
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = "Datum auswählen"
        Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatum.ContextMenuInt = Nothing
        Me.txtDatum.DisplayMember = ""
        Me.txtDatum.DisplayText = ""
        Me.txtDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDatum.DropDownWidth = 80
        Me.txtDatum.EingabeToolTip = ""
        Me.txtDatum.Einheit = "Label1"
        Me.txtDatum.EinheitWidth = 30
        Me.txtDatum.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatum.FileDialog_FilterIndex = 1
        Me.txtDatum.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatum.FileDialog_ShowNewFolderButton = True
        Me.txtDatum.ForeColor = System.Drawing.Color.Coral
        Me.txtDatum.IsButtonEnabled = True
        Me.txtDatum.IsButtonVisible = True
        Me.txtDatum.IsCheckForDistinctValues = True
        Me.txtDatum.IsCheckForListItems = False
        Me.txtDatum.IsDisableEvents = False
        Me.txtDatum.IsEinheitVisible = False
        Me.txtDatum.IsLabelBold = False
        Me.txtDatum.IsLabelVisible = False
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = True
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsShowReadOnlyBackColor = True
        Me.txtDatum.IsSorted = True
        Me.txtDatum.IsUseAdjustWidthComboBox = True
        Me.txtDatum.Label = "Label1"
        Me.txtDatum.LabelWidth = 120
        Me.txtDatum.Location = New System.Drawing.Point(167, 31)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatum.MaxLength = 10
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(352, 24)
        Me.txtDatum.TabIndex = 1
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextBorderColor = Nothing
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'lblBemerkung
        '
        Me.lblBemerkung.Location = New System.Drawing.Point(10, 175)
        Me.lblBemerkung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBemerkung.Name = "lblBemerkung"
        Me.lblBemerkung.Size = New System.Drawing.Size(73, 20)
        Me.lblBemerkung.TabIndex = 26
        Me.lblBemerkung.Values.Text = "Bemerkung"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 31)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 7
        Me.lblDatum.Values.Text = "Datum"
        '
        'lblBeutegreifer
        '
        Me.lblBeutegreifer.Location = New System.Drawing.Point(10, 103)
        Me.lblBeutegreifer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBeutegreifer.Name = "lblBeutegreifer"
        Me.lblBeutegreifer.Size = New System.Drawing.Size(77, 20)
        Me.lblBeutegreifer.TabIndex = 6
        Me.lblBeutegreifer.Values.Text = "Beutegreifer"
        '
        'lblBeobachter
        '
        Me.lblBeobachter.Location = New System.Drawing.Point(10, 55)
        Me.lblBeobachter.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBeobachter.Name = "lblBeobachter"
        Me.lblBeobachter.Size = New System.Drawing.Size(115, 20)
        Me.lblBeobachter.TabIndex = 5
        Me.lblBeobachter.Values.Text = "Sammler der Probe"
        '
        'lblOrtsbezeichnung
        '
        Me.lblOrtsbezeichnung.Location = New System.Drawing.Point(10, 7)
        Me.lblOrtsbezeichnung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblOrtsbezeichnung.Name = "lblOrtsbezeichnung"
        Me.lblOrtsbezeichnung.Size = New System.Drawing.Size(103, 20)
        Me.lblOrtsbezeichnung.TabIndex = 4
        Me.lblOrtsbezeichnung.Values.Text = "Ortsbezeichnung"
        '
        'lblHerkunft
        '
        Me.lblHerkunft.Location = New System.Drawing.Point(10, 151)
        Me.lblHerkunft.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHerkunft.Name = "lblHerkunft"
        Me.lblHerkunft.Size = New System.Drawing.Size(58, 20)
        Me.lblHerkunft.TabIndex = 9
        Me.lblHerkunft.Values.Text = "Herkunft"
        '
        'Zusatzmodule_Daten_Gewoelle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 250)
        Me.Controls.Add(Me.tlpOrtsdetails)
        Me.Name = "Zusatzmodule_Daten_Gewoelle"
        Me.Size = New System.Drawing.Size(526, 250)
        Me.tlpOrtsdetails.ResumeLayout(False)
        Me.tlpOrtsdetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpOrtsdetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblBemerkung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblBeutegreifer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblBeobachter As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblHerkunft As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBeutegreifer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBestimmer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblBestimmer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtSammlung As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents lblSammlung As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
