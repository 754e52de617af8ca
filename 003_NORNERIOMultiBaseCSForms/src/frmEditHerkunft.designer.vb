<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditHerkunft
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
            Me.components = New System.ComponentModel.Container
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditHerkunft))
            Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
            Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe
            Me.txtHerkunft = New NORNERIO.Standard.Controls.Eingabe
            Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
            Me.txtGUIDHerkunft = New NORNERIO.Standard.Controls.Eingabe
            Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
            Me.cmdLockStatus = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
            Me.cmdOffiziell = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
            Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
            Me.txtSynchronisation = New NORNERIO.Standard.Controls.FilterTextBox
            Me.txtKuerzel = New NORNERIO.Standard.Controls.Eingabe
            Me.cmdDeleteUntersuchungsgebiet = New ComponentFactory.Krypton.Toolkit.KryptonButton
            Me.chkOnlineAuskunft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
            Me.txtAnzahl = New NORNERIO.Standard.Controls.Eingabe
            Me.txtErfassungszeitraum = New NORNERIO.Standard.Controls.Eingabe
            Me.cboArtenspektrum = New NORNERIO.Standard.Controls.Eingabe
            Me.txtArten = New NORNERIO.Standard.Controls.Eingabe
            Me.cboErfassungsmethodik = New NORNERIO.Standard.Controls.Eingabe
            Me.txtUntersuchungsgebiet = New NORNERIO.Standard.Controls.Eingabe
            Me.cboErfassungstyp = New NORNERIO.Standard.Controls.Eingabe
            Me.txtKontakt = New NORNERIO.Standard.Controls.Eingabe
            Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
            CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SplitterMain.Panel1.SuspendLayout()
            CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SplitterMain.Panel2.SuspendLayout()
            Me.SplitterMain.SuspendLayout()
            Me.SuspendLayout()
            '
            'FormFooter
            '
            Me.FormFooter.ApplyButtonEnabled = True
            Me.FormFooter.ApplyButtonText = "&Übernehmen"
            Me.FormFooter.ApplyButtonVisible = True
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
            Me.FormFooter.Location = New System.Drawing.Point(0, 412)
            Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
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
            Me.FormFooter.Size = New System.Drawing.Size(931, 38)
            Me.FormFooter.TabIndex = 0
            '
            'txtBemerkung
            '
            Me.txtBemerkung.AllowedChars = ""
            Me.txtBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
            Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtBemerkung.ButtonTabStop = False
            Me.txtBemerkung.ButtonToolTip = ""
            Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtBemerkung.ContextMenuInt = Nothing
            Me.txtBemerkung.DisplayMember = ""
            Me.txtBemerkung.DisplayText = ""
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
            Me.txtBemerkung.IsLabelVisible = True
            Me.txtBemerkung.IsMultiLine = True
            Me.txtBemerkung.IsReadOnly = False
            Me.txtBemerkung.IsShowActiveBackColor = False
            Me.txtBemerkung.IsSorted = True
            Me.txtBemerkung.IsUseAdjustWidthComboBox = True
            Me.txtBemerkung.Label = "Bemerkung"
            Me.txtBemerkung.LabelWidth = 150
            Me.txtBemerkung.Location = New System.Drawing.Point(3, 87)
            Me.txtBemerkung.MaxLength = 32767
            Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtBemerkung.Name = "txtBemerkung"
            Me.txtBemerkung.OLEDBConnection = Nothing
            Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtBemerkung.SelectOnFocus = True
            Me.txtBemerkung.SelectSQL = ""
            Me.txtBemerkung.Size = New System.Drawing.Size(434, 190)
            Me.txtBemerkung.TabIndex = 4
            Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
            Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtBemerkung.TextColor = System.Drawing.Color.Black
            Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtBemerkung.Value = ""
            Me.txtBemerkung.ValueMember = ""
            '
            'txtHerkunft
            '
            Me.txtHerkunft.AllowedChars = ""
            Me.txtHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtHerkunft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtHerkunft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtHerkunft.BackGroundColor = System.Drawing.Color.Empty
            Me.txtHerkunft.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtHerkunft.ButtonTabStop = False
            Me.txtHerkunft.ButtonToolTip = ""
            Me.txtHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtHerkunft.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtHerkunft.ContextMenuInt = Nothing
            Me.txtHerkunft.DisplayMember = ""
            Me.txtHerkunft.DisplayText = ""
            Me.txtHerkunft.DropDownWidth = 80
            Me.txtHerkunft.EingabeToolTip = ""
            Me.txtHerkunft.Einheit = "Label1"
            Me.txtHerkunft.EinheitWidth = 30
            Me.txtHerkunft.ForeColor = System.Drawing.Color.Coral
            Me.txtHerkunft.IsButtonEnabled = True
            Me.txtHerkunft.IsButtonVisible = False
            Me.txtHerkunft.IsCheckForDistinctValues = True
            Me.txtHerkunft.IsCheckForListItems = False
            Me.txtHerkunft.IsDisableEvents = False
            Me.txtHerkunft.IsEinheitVisible = False
            Me.txtHerkunft.IsLabelBold = True
            Me.txtHerkunft.IsLabelVisible = True
            Me.txtHerkunft.IsMultiLine = False
            Me.txtHerkunft.IsReadOnly = False
            Me.txtHerkunft.IsShowActiveBackColor = False
            Me.txtHerkunft.IsSorted = True
            Me.txtHerkunft.IsUseAdjustWidthComboBox = True
            Me.txtHerkunft.Label = "Herkunft (Datenpaket)"
            Me.txtHerkunft.LabelWidth = 150
            Me.txtHerkunft.Location = New System.Drawing.Point(3, 33)
            Me.txtHerkunft.MaxLength = 32767
            Me.txtHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtHerkunft.Name = "txtHerkunft"
            Me.txtHerkunft.OLEDBConnection = Nothing
            Me.txtHerkunft.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtHerkunft.SelectOnFocus = True
            Me.txtHerkunft.SelectSQL = ""
            Me.txtHerkunft.Size = New System.Drawing.Size(434, 21)
            Me.txtHerkunft.TabIndex = 2
            Me.txtHerkunft.TextActiveBackColor = System.Drawing.Color.White
            Me.txtHerkunft.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtHerkunft.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtHerkunft.TextColor = System.Drawing.Color.Black
            Me.txtHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtHerkunft.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtHerkunft.Value = ""
            Me.txtHerkunft.ValueMember = ""
            '
            'chkIsVisible
            '
            Me.chkIsVisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.chkIsVisible.Location = New System.Drawing.Point(373, 6)
            Me.chkIsVisible.Name = "chkIsVisible"
            Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
            Me.chkIsVisible.TabIndex = 1
            Me.chkIsVisible.Values.Text = "Sichtbar"
            '
            'txtGUIDHerkunft
            '
            Me.txtGUIDHerkunft.AllowedChars = ""
            Me.txtGUIDHerkunft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtGUIDHerkunft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtGUIDHerkunft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtGUIDHerkunft.BackGroundColor = System.Drawing.Color.Empty
            Me.txtGUIDHerkunft.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtGUIDHerkunft.ButtonTabStop = False
            Me.txtGUIDHerkunft.ButtonToolTip = ""
            Me.txtGUIDHerkunft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtGUIDHerkunft.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtGUIDHerkunft.ContextMenuInt = Nothing
            Me.txtGUIDHerkunft.DisplayMember = ""
            Me.txtGUIDHerkunft.DisplayText = ""
            Me.txtGUIDHerkunft.DropDownWidth = 80
            Me.txtGUIDHerkunft.EingabeToolTip = ""
            Me.txtGUIDHerkunft.Einheit = "Label1"
            Me.txtGUIDHerkunft.EinheitWidth = 30
            Me.txtGUIDHerkunft.ForeColor = System.Drawing.Color.Coral
            Me.txtGUIDHerkunft.IsButtonEnabled = True
            Me.txtGUIDHerkunft.IsButtonVisible = False
            Me.txtGUIDHerkunft.IsCheckForDistinctValues = True
            Me.txtGUIDHerkunft.IsCheckForListItems = False
            Me.txtGUIDHerkunft.IsDisableEvents = False
            Me.txtGUIDHerkunft.IsEinheitVisible = False
            Me.txtGUIDHerkunft.IsLabelBold = False
            Me.txtGUIDHerkunft.IsLabelVisible = True
            Me.txtGUIDHerkunft.IsMultiLine = False
            Me.txtGUIDHerkunft.IsReadOnly = True
            Me.txtGUIDHerkunft.IsShowActiveBackColor = False
            Me.txtGUIDHerkunft.IsSorted = True
            Me.txtGUIDHerkunft.IsUseAdjustWidthComboBox = True
            Me.txtGUIDHerkunft.Label = "GUID-Herkunft"
            Me.txtGUIDHerkunft.LabelWidth = 150
            Me.txtGUIDHerkunft.Location = New System.Drawing.Point(3, 6)
            Me.txtGUIDHerkunft.MaxLength = 32767
            Me.txtGUIDHerkunft.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtGUIDHerkunft.Name = "txtGUIDHerkunft"
            Me.txtGUIDHerkunft.OLEDBConnection = Nothing
            Me.txtGUIDHerkunft.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtGUIDHerkunft.SelectOnFocus = True
            Me.txtGUIDHerkunft.SelectSQL = ""
            Me.txtGUIDHerkunft.Size = New System.Drawing.Size(364, 21)
            Me.txtGUIDHerkunft.TabIndex = 0
            Me.txtGUIDHerkunft.TextActiveBackColor = System.Drawing.Color.White
            Me.txtGUIDHerkunft.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtGUIDHerkunft.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtGUIDHerkunft.TextColor = System.Drawing.Color.Black
            Me.txtGUIDHerkunft.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtGUIDHerkunft.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtGUIDHerkunft.Value = ""
            Me.txtGUIDHerkunft.ValueMember = ""
            '
            'Header
            '
            Me.Header.AllowButtonSpecToolTips = True
            Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
            Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdLockStatus, Me.cmdOffiziell})
            Me.Header.Dock = System.Windows.Forms.DockStyle.Top
            Me.Header.Location = New System.Drawing.Point(0, 0)
            Me.Header.Name = "Header"
            Me.Header.Size = New System.Drawing.Size(931, 31)
            Me.Header.TabIndex = 17
            Me.Header.Values.Description = ""
            Me.Header.Values.Heading = "Herkunft bearbeiten"
            Me.Header.Values.Image = Nothing
            '
            'cmdLockStatus
            '
            Me.cmdLockStatus.Image = My.Resources.Resources.add
            Me.cmdLockStatus.ToolTipTitle = "Änderungsschutz"
            Me.cmdLockStatus.UniqueName = "EED2BD971126451B379AB863925831B9"
            '
            'cmdOffiziell
            '
            Me.cmdOffiziell.Image = My.Resources.Resources.add
            Me.cmdOffiziell.ToolTipTitle = "Offizielles Element"
            Me.cmdOffiziell.UniqueName = "0602A73625A44D0D12981AFAB5EA6B61"
            '
            'SplitterMain
            '
            Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
            Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.SplitterMain.IsSplitterFixed = True
            Me.SplitterMain.Location = New System.Drawing.Point(0, 31)
            Me.SplitterMain.Name = "SplitterMain"
            '
            'SplitterMain.Panel1
            '
            Me.SplitterMain.Panel1.Controls.Add(Me.txtSynchronisation)
            Me.SplitterMain.Panel1.Controls.Add(Me.txtKuerzel)
            Me.SplitterMain.Panel1.Controls.Add(Me.txtGUIDHerkunft)
            Me.SplitterMain.Panel1.Controls.Add(Me.chkIsVisible)
            Me.SplitterMain.Panel1.Controls.Add(Me.txtHerkunft)
            Me.SplitterMain.Panel1.Controls.Add(Me.txtBemerkung)
            Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
            '
            'SplitterMain.Panel2
            '
            Me.SplitterMain.Panel2.Controls.Add(Me.cmdDeleteUntersuchungsgebiet)
            Me.SplitterMain.Panel2.Controls.Add(Me.chkOnlineAuskunft)
            Me.SplitterMain.Panel2.Controls.Add(Me.txtAnzahl)
            Me.SplitterMain.Panel2.Controls.Add(Me.txtErfassungszeitraum)
            Me.SplitterMain.Panel2.Controls.Add(Me.cboArtenspektrum)
            Me.SplitterMain.Panel2.Controls.Add(Me.txtArten)
            Me.SplitterMain.Panel2.Controls.Add(Me.cboErfassungsmethodik)
            Me.SplitterMain.Panel2.Controls.Add(Me.txtUntersuchungsgebiet)
            Me.SplitterMain.Panel2.Controls.Add(Me.cboErfassungstyp)
            Me.SplitterMain.Panel2.Controls.Add(Me.txtKontakt)
            Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
            Me.SplitterMain.Size = New System.Drawing.Size(931, 381)
            Me.SplitterMain.SplitterDistance = 451
            Me.SplitterMain.SplitterWidth = 3
            Me.SplitterMain.TabIndex = 12
            '
            'txtSynchronisation
            '
            Me.txtSynchronisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtSynchronisation.ButtonTabStop = False
            Me.txtSynchronisation.ButtonToolTip = ""
            Me.txtSynchronisation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtSynchronisation.DataFilter = ""
            Me.txtSynchronisation.DataTable = Nothing
            Me.txtSynchronisation.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.NotSet
            Me.txtSynchronisation.DisplayMember = ""
            Me.txtSynchronisation.ExcludeSearchColumns = CType(resources.GetObject("txtSynchronisation.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
            Me.txtSynchronisation.IsButtonEnabled = True
            Me.txtSynchronisation.IsClosePopupIfNone = True
            Me.txtSynchronisation.IsLabelBold = False
            Me.txtSynchronisation.IsLabelVisible = True
            Me.txtSynchronisation.IsOpenPopupIfNone = True
            Me.txtSynchronisation.IsReadOnly = False
            Me.txtSynchronisation.IsResetTextOnValidate = True
            Me.txtSynchronisation.IsShowActiveBackColor = False
            Me.txtSynchronisation.IsShowAllIfNone = True
            Me.txtSynchronisation.IsShowAllIfOnlyOneLeft = False
            Me.txtSynchronisation.IsShowListToolTips = True
            Me.txtSynchronisation.IsSorted = True
            Me.txtSynchronisation.Label = "Synchronisation"
            Me.txtSynchronisation.LabelWidth = 150
            Me.txtSynchronisation.ListTimerInterval = 400
            Me.txtSynchronisation.ListToolTipsDelay = 1000
            Me.txtSynchronisation.ListToolTipsPositionDelta_X = 10
            Me.txtSynchronisation.ListToolTipsPositionDelta_Y = 24
            Me.txtSynchronisation.Location = New System.Drawing.Point(3, 283)
            Me.txtSynchronisation.Margin = New System.Windows.Forms.Padding(1)
            Me.txtSynchronisation.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtSynchronisation.Name = "txtSynchronisation"
            Me.txtSynchronisation.OnlySearchColumns = CType(resources.GetObject("txtSynchronisation.OnlySearchColumns"), System.Collections.Generic.List(Of String))
            Me.txtSynchronisation.OwnerForm = Nothing
            Me.txtSynchronisation.PopupMinimumWidth = 300
            Me.txtSynchronisation.SearchInText = True
            Me.txtSynchronisation.SearchInValueMember = True
            Me.txtSynchronisation.SearchOnlyDisplayMember = False
            Me.txtSynchronisation.SelectOnFocus = True
            Me.txtSynchronisation.Size = New System.Drawing.Size(434, 21)
            Me.txtSynchronisation.SortDirection = System.ComponentModel.ListSortDirection.Ascending
            Me.txtSynchronisation.SortedColumn = ""
            Me.txtSynchronisation.TabIndex = 5
            Me.txtSynchronisation.TextActiveBackColor = System.Drawing.Color.White
            Me.txtSynchronisation.TextBackColor = System.Drawing.Color.White
            Me.txtSynchronisation.Ticks = CType(0, Long)
            Me.txtSynchronisation.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
            Me.txtSynchronisation.Value = ""
            Me.txtSynchronisation.ValueMember = ""
            Me.txtSynchronisation.VisibleColumns = CType(resources.GetObject("txtSynchronisation.VisibleColumns"), System.Collections.Generic.List(Of String))
            Me.txtSynchronisation.WatermarkText = ""
            '
            'txtKuerzel
            '
            Me.txtKuerzel.AllowedChars = ""
            Me.txtKuerzel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtKuerzel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtKuerzel.BackGroundColor = System.Drawing.Color.Empty
            Me.txtKuerzel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtKuerzel.ButtonTabStop = False
            Me.txtKuerzel.ButtonToolTip = ""
            Me.txtKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtKuerzel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtKuerzel.ContextMenuInt = Nothing
            Me.txtKuerzel.DisplayMember = ""
            Me.txtKuerzel.DisplayText = ""
            Me.txtKuerzel.DropDownWidth = 80
            Me.txtKuerzel.EingabeToolTip = ""
            Me.txtKuerzel.Einheit = "Label1"
            Me.txtKuerzel.EinheitWidth = 30
            Me.txtKuerzel.ForeColor = System.Drawing.Color.Coral
            Me.txtKuerzel.IsButtonEnabled = True
            Me.txtKuerzel.IsButtonVisible = False
            Me.txtKuerzel.IsCheckForDistinctValues = True
            Me.txtKuerzel.IsCheckForListItems = False
            Me.txtKuerzel.IsDisableEvents = False
            Me.txtKuerzel.IsEinheitVisible = False
            Me.txtKuerzel.IsLabelBold = False
            Me.txtKuerzel.IsLabelVisible = True
            Me.txtKuerzel.IsMultiLine = False
            Me.txtKuerzel.IsReadOnly = False
            Me.txtKuerzel.IsShowActiveBackColor = False
            Me.txtKuerzel.IsSorted = True
            Me.txtKuerzel.IsUseAdjustWidthComboBox = True
            Me.txtKuerzel.Label = "Kürzel"
            Me.txtKuerzel.LabelWidth = 150
            Me.txtKuerzel.Location = New System.Drawing.Point(3, 60)
            Me.txtKuerzel.MaxLength = 10
            Me.txtKuerzel.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtKuerzel.Name = "txtKuerzel"
            Me.txtKuerzel.OLEDBConnection = Nothing
            Me.txtKuerzel.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtKuerzel.SelectOnFocus = True
            Me.txtKuerzel.SelectSQL = ""
            Me.txtKuerzel.Size = New System.Drawing.Size(434, 21)
            Me.txtKuerzel.TabIndex = 3
            Me.txtKuerzel.TextActiveBackColor = System.Drawing.Color.White
            Me.txtKuerzel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtKuerzel.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtKuerzel.TextColor = System.Drawing.Color.Black
            Me.txtKuerzel.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtKuerzel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtKuerzel.Value = ""
            Me.txtKuerzel.ValueMember = ""
            '
            'cmdDeleteUntersuchungsgebiet
            '
            Me.cmdDeleteUntersuchungsgebiet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cmdDeleteUntersuchungsgebiet.Location = New System.Drawing.Point(435, 105)
            Me.cmdDeleteUntersuchungsgebiet.Name = "cmdDeleteUntersuchungsgebiet"
            Me.cmdDeleteUntersuchungsgebiet.Size = New System.Drawing.Size(30, 22)
            Me.cmdDeleteUntersuchungsgebiet.TabIndex = 9
            Me.cmdDeleteUntersuchungsgebiet.Values.Text = ""
            '
            'chkOnlineAuskunft
            '
            Me.chkOnlineAuskunft.Location = New System.Drawing.Point(154, 354)
            Me.chkOnlineAuskunft.Name = "chkOnlineAuskunft"
            Me.chkOnlineAuskunft.Size = New System.Drawing.Size(113, 20)
            Me.chkOnlineAuskunft.TabIndex = 8
            Me.chkOnlineAuskunft.Values.Text = "Online-Auskunft"
            '
            'txtAnzahl
            '
            Me.txtAnzahl.AllowedChars = "0123456789"
            Me.txtAnzahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAnzahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtAnzahl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtAnzahl.BackGroundColor = System.Drawing.Color.Empty
            Me.txtAnzahl.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtAnzahl.ButtonTabStop = False
            Me.txtAnzahl.ButtonToolTip = ""
            Me.txtAnzahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtAnzahl.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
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
            Me.txtAnzahl.IsLabelVisible = True
            Me.txtAnzahl.IsMultiLine = False
            Me.txtAnzahl.IsReadOnly = False
            Me.txtAnzahl.IsShowActiveBackColor = False
            Me.txtAnzahl.IsSorted = True
            Me.txtAnzahl.IsUseAdjustWidthComboBox = True
            Me.txtAnzahl.Label = "Anzahl Beobachtungen"
            Me.txtAnzahl.LabelWidth = 150
            Me.txtAnzahl.Location = New System.Drawing.Point(3, 327)
            Me.txtAnzahl.MaxLength = 32767
            Me.txtAnzahl.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtAnzahl.Name = "txtAnzahl"
            Me.txtAnzahl.OLEDBConnection = Nothing
            Me.txtAnzahl.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtAnzahl.SelectOnFocus = True
            Me.txtAnzahl.SelectSQL = ""
            Me.txtAnzahl.Size = New System.Drawing.Size(462, 21)
            Me.txtAnzahl.TabIndex = 7
            Me.txtAnzahl.TextActiveBackColor = System.Drawing.Color.White
            Me.txtAnzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtAnzahl.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtAnzahl.TextColor = System.Drawing.Color.Black
            Me.txtAnzahl.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtAnzahl.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtAnzahl.Value = ""
            Me.txtAnzahl.ValueMember = ""
            '
            'txtErfassungszeitraum
            '
            Me.txtErfassungszeitraum.AllowedChars = ""
            Me.txtErfassungszeitraum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtErfassungszeitraum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtErfassungszeitraum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtErfassungszeitraum.BackGroundColor = System.Drawing.Color.Empty
            Me.txtErfassungszeitraum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtErfassungszeitraum.ButtonTabStop = False
            Me.txtErfassungszeitraum.ButtonToolTip = ""
            Me.txtErfassungszeitraum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtErfassungszeitraum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtErfassungszeitraum.ContextMenuInt = Nothing
            Me.txtErfassungszeitraum.DisplayMember = ""
            Me.txtErfassungszeitraum.DisplayText = ""
            Me.txtErfassungszeitraum.DropDownWidth = 80
            Me.txtErfassungszeitraum.EingabeToolTip = ""
            Me.txtErfassungszeitraum.Einheit = "Label1"
            Me.txtErfassungszeitraum.EinheitWidth = 30
            Me.txtErfassungszeitraum.ForeColor = System.Drawing.Color.Coral
            Me.txtErfassungszeitraum.IsButtonEnabled = True
            Me.txtErfassungszeitraum.IsButtonVisible = False
            Me.txtErfassungszeitraum.IsCheckForDistinctValues = True
            Me.txtErfassungszeitraum.IsCheckForListItems = False
            Me.txtErfassungszeitraum.IsDisableEvents = False
            Me.txtErfassungszeitraum.IsEinheitVisible = False
            Me.txtErfassungszeitraum.IsLabelBold = False
            Me.txtErfassungszeitraum.IsLabelVisible = True
            Me.txtErfassungszeitraum.IsMultiLine = True
            Me.txtErfassungszeitraum.IsReadOnly = False
            Me.txtErfassungszeitraum.IsShowActiveBackColor = False
            Me.txtErfassungszeitraum.IsSorted = True
            Me.txtErfassungszeitraum.IsUseAdjustWidthComboBox = True
            Me.txtErfassungszeitraum.Label = "Erfassungszeitraum"
            Me.txtErfassungszeitraum.LabelWidth = 150
            Me.txtErfassungszeitraum.Location = New System.Drawing.Point(3, 256)
            Me.txtErfassungszeitraum.MaxLength = 32767
            Me.txtErfassungszeitraum.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtErfassungszeitraum.Name = "txtErfassungszeitraum"
            Me.txtErfassungszeitraum.OLEDBConnection = Nothing
            Me.txtErfassungszeitraum.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtErfassungszeitraum.SelectOnFocus = True
            Me.txtErfassungszeitraum.SelectSQL = ""
            Me.txtErfassungszeitraum.Size = New System.Drawing.Size(462, 65)
            Me.txtErfassungszeitraum.TabIndex = 6
            Me.txtErfassungszeitraum.TextActiveBackColor = System.Drawing.Color.White
            Me.txtErfassungszeitraum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtErfassungszeitraum.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtErfassungszeitraum.TextColor = System.Drawing.Color.Black
            Me.txtErfassungszeitraum.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtErfassungszeitraum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtErfassungszeitraum.Value = ""
            Me.txtErfassungszeitraum.ValueMember = ""
            '
            'cboArtenspektrum
            '
            Me.cboArtenspektrum.AllowedChars = ""
            Me.cboArtenspektrum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cboArtenspektrum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.cboArtenspektrum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.cboArtenspektrum.BackGroundColor = System.Drawing.Color.Empty
            Me.cboArtenspektrum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.cboArtenspektrum.ButtonTabStop = False
            Me.cboArtenspektrum.ButtonToolTip = ""
            Me.cboArtenspektrum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.cboArtenspektrum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.cboArtenspektrum.ContextMenuInt = Nothing
            Me.cboArtenspektrum.DisplayMember = ""
            Me.cboArtenspektrum.DisplayText = ""
            Me.cboArtenspektrum.DropDownWidth = 80
            Me.cboArtenspektrum.EingabeToolTip = ""
            Me.cboArtenspektrum.Einheit = "Label1"
            Me.cboArtenspektrum.EinheitWidth = 30
            Me.cboArtenspektrum.ForeColor = System.Drawing.Color.Coral
            Me.cboArtenspektrum.IsButtonEnabled = True
            Me.cboArtenspektrum.IsButtonVisible = False
            Me.cboArtenspektrum.IsCheckForDistinctValues = True
            Me.cboArtenspektrum.IsCheckForListItems = False
            Me.cboArtenspektrum.IsDisableEvents = False
            Me.cboArtenspektrum.IsEinheitVisible = False
            Me.cboArtenspektrum.IsLabelBold = False
            Me.cboArtenspektrum.IsLabelVisible = True
            Me.cboArtenspektrum.IsMultiLine = False
            Me.cboArtenspektrum.IsReadOnly = False
            Me.cboArtenspektrum.IsShowActiveBackColor = False
            Me.cboArtenspektrum.IsSorted = False
            Me.cboArtenspektrum.IsUseAdjustWidthComboBox = True
            Me.cboArtenspektrum.Label = "Artenspektrum"
            Me.cboArtenspektrum.LabelWidth = 150
            Me.cboArtenspektrum.Location = New System.Drawing.Point(3, 202)
            Me.cboArtenspektrum.MaxLength = 0
            Me.cboArtenspektrum.MinimumSize = New System.Drawing.Size(0, 21)
            Me.cboArtenspektrum.Name = "cboArtenspektrum"
            Me.cboArtenspektrum.OLEDBConnection = Nothing
            Me.cboArtenspektrum.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.cboArtenspektrum.SelectOnFocus = True
            Me.cboArtenspektrum.SelectSQL = ""
            Me.cboArtenspektrum.Size = New System.Drawing.Size(462, 21)
            Me.cboArtenspektrum.TabIndex = 4
            Me.cboArtenspektrum.TextActiveBackColor = System.Drawing.Color.White
            Me.cboArtenspektrum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.cboArtenspektrum.TextBackColor = System.Drawing.Color.White
            Me.cboArtenspektrum.TextColor = System.Drawing.Color.Black
            Me.cboArtenspektrum.TextReadOnlyColor = System.Drawing.Color.Black
            Me.cboArtenspektrum.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
            Me.cboArtenspektrum.Value = ""
            Me.cboArtenspektrum.ValueMember = ""
            '
            'txtArten
            '
            Me.txtArten.AllowedChars = ""
            Me.txtArten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtArten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtArten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtArten.BackGroundColor = System.Drawing.Color.Empty
            Me.txtArten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtArten.ButtonTabStop = False
            Me.txtArten.ButtonToolTip = ""
            Me.txtArten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtArten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtArten.ContextMenuInt = Nothing
            Me.txtArten.DisplayMember = ""
            Me.txtArten.DisplayText = ""
            Me.txtArten.DropDownWidth = 80
            Me.txtArten.EingabeToolTip = ""
            Me.txtArten.Einheit = "Label1"
            Me.txtArten.EinheitWidth = 30
            Me.txtArten.ForeColor = System.Drawing.Color.Coral
            Me.txtArten.IsButtonEnabled = True
            Me.txtArten.IsButtonVisible = False
            Me.txtArten.IsCheckForDistinctValues = True
            Me.txtArten.IsCheckForListItems = False
            Me.txtArten.IsDisableEvents = False
            Me.txtArten.IsEinheitVisible = False
            Me.txtArten.IsLabelBold = False
            Me.txtArten.IsLabelVisible = True
            Me.txtArten.IsMultiLine = True
            Me.txtArten.IsReadOnly = False
            Me.txtArten.IsShowActiveBackColor = False
            Me.txtArten.IsSorted = True
            Me.txtArten.IsUseAdjustWidthComboBox = True
            Me.txtArten.Label = "Erfasste Arten"
            Me.txtArten.LabelWidth = 150
            Me.txtArten.Location = New System.Drawing.Point(3, 132)
            Me.txtArten.MaxLength = 32767
            Me.txtArten.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtArten.Name = "txtArten"
            Me.txtArten.OLEDBConnection = Nothing
            Me.txtArten.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtArten.SelectOnFocus = True
            Me.txtArten.SelectSQL = ""
            Me.txtArten.Size = New System.Drawing.Size(462, 64)
            Me.txtArten.TabIndex = 3
            Me.txtArten.TextActiveBackColor = System.Drawing.Color.White
            Me.txtArten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtArten.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtArten.TextColor = System.Drawing.Color.Black
            Me.txtArten.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtArten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtArten.Value = ""
            Me.txtArten.ValueMember = ""
            '
            'cboErfassungsmethodik
            '
            Me.cboErfassungsmethodik.AllowedChars = ""
            Me.cboErfassungsmethodik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cboErfassungsmethodik.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.cboErfassungsmethodik.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.cboErfassungsmethodik.BackGroundColor = System.Drawing.Color.Empty
            Me.cboErfassungsmethodik.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.cboErfassungsmethodik.ButtonTabStop = False
            Me.cboErfassungsmethodik.ButtonToolTip = ""
            Me.cboErfassungsmethodik.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.cboErfassungsmethodik.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.cboErfassungsmethodik.ContextMenuInt = Nothing
            Me.cboErfassungsmethodik.DisplayMember = ""
            Me.cboErfassungsmethodik.DisplayText = ""
            Me.cboErfassungsmethodik.DropDownWidth = 80
            Me.cboErfassungsmethodik.EingabeToolTip = ""
            Me.cboErfassungsmethodik.Einheit = "Label1"
            Me.cboErfassungsmethodik.EinheitWidth = 30
            Me.cboErfassungsmethodik.ForeColor = System.Drawing.Color.Coral
            Me.cboErfassungsmethodik.IsButtonEnabled = True
            Me.cboErfassungsmethodik.IsButtonVisible = False
            Me.cboErfassungsmethodik.IsCheckForDistinctValues = True
            Me.cboErfassungsmethodik.IsCheckForListItems = False
            Me.cboErfassungsmethodik.IsDisableEvents = False
            Me.cboErfassungsmethodik.IsEinheitVisible = False
            Me.cboErfassungsmethodik.IsLabelBold = False
            Me.cboErfassungsmethodik.IsLabelVisible = True
            Me.cboErfassungsmethodik.IsMultiLine = False
            Me.cboErfassungsmethodik.IsReadOnly = False
            Me.cboErfassungsmethodik.IsShowActiveBackColor = False
            Me.cboErfassungsmethodik.IsSorted = True
            Me.cboErfassungsmethodik.IsUseAdjustWidthComboBox = True
            Me.cboErfassungsmethodik.Label = "Erfassungsmethodik"
            Me.cboErfassungsmethodik.LabelWidth = 150
            Me.cboErfassungsmethodik.Location = New System.Drawing.Point(3, 229)
            Me.cboErfassungsmethodik.MaxLength = 0
            Me.cboErfassungsmethodik.MinimumSize = New System.Drawing.Size(0, 21)
            Me.cboErfassungsmethodik.Name = "cboErfassungsmethodik"
            Me.cboErfassungsmethodik.OLEDBConnection = Nothing
            Me.cboErfassungsmethodik.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.cboErfassungsmethodik.SelectOnFocus = True
            Me.cboErfassungsmethodik.SelectSQL = ""
            Me.cboErfassungsmethodik.Size = New System.Drawing.Size(462, 21)
            Me.cboErfassungsmethodik.TabIndex = 5
            Me.cboErfassungsmethodik.TextActiveBackColor = System.Drawing.Color.White
            Me.cboErfassungsmethodik.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.cboErfassungsmethodik.TextBackColor = System.Drawing.Color.White
            Me.cboErfassungsmethodik.TextColor = System.Drawing.Color.Black
            Me.cboErfassungsmethodik.TextReadOnlyColor = System.Drawing.Color.Black
            Me.cboErfassungsmethodik.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
            Me.cboErfassungsmethodik.Value = ""
            Me.cboErfassungsmethodik.ValueMember = ""
            '
            'txtUntersuchungsgebiet
            '
            Me.txtUntersuchungsgebiet.AllowedChars = ""
            Me.txtUntersuchungsgebiet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtUntersuchungsgebiet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtUntersuchungsgebiet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtUntersuchungsgebiet.BackGroundColor = System.Drawing.Color.Empty
            Me.txtUntersuchungsgebiet.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtUntersuchungsgebiet.ButtonTabStop = False
            Me.txtUntersuchungsgebiet.ButtonToolTip = "Untersuchungsgebiet auswählen"
            Me.txtUntersuchungsgebiet.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtUntersuchungsgebiet.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtUntersuchungsgebiet.ContextMenuInt = Nothing
            Me.txtUntersuchungsgebiet.DisplayMember = ""
            Me.txtUntersuchungsgebiet.DisplayText = ""
            Me.txtUntersuchungsgebiet.DropDownWidth = 80
            Me.txtUntersuchungsgebiet.EingabeToolTip = ""
            Me.txtUntersuchungsgebiet.Einheit = "Label1"
            Me.txtUntersuchungsgebiet.EinheitWidth = 30
            Me.txtUntersuchungsgebiet.ForeColor = System.Drawing.Color.Coral
            Me.txtUntersuchungsgebiet.IsButtonEnabled = True
            Me.txtUntersuchungsgebiet.IsButtonVisible = True
            Me.txtUntersuchungsgebiet.IsCheckForDistinctValues = True
            Me.txtUntersuchungsgebiet.IsCheckForListItems = False
            Me.txtUntersuchungsgebiet.IsDisableEvents = False
            Me.txtUntersuchungsgebiet.IsEinheitVisible = False
            Me.txtUntersuchungsgebiet.IsLabelBold = False
            Me.txtUntersuchungsgebiet.IsLabelVisible = True
            Me.txtUntersuchungsgebiet.IsMultiLine = False
            Me.txtUntersuchungsgebiet.IsReadOnly = True
            Me.txtUntersuchungsgebiet.IsShowActiveBackColor = False
            Me.txtUntersuchungsgebiet.IsSorted = False
            Me.txtUntersuchungsgebiet.IsUseAdjustWidthComboBox = True
            Me.txtUntersuchungsgebiet.Label = "Untersuchungsgebiet"
            Me.txtUntersuchungsgebiet.LabelWidth = 150
            Me.txtUntersuchungsgebiet.Location = New System.Drawing.Point(3, 106)
            Me.txtUntersuchungsgebiet.MaxLength = 0
            Me.txtUntersuchungsgebiet.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtUntersuchungsgebiet.Name = "txtUntersuchungsgebiet"
            Me.txtUntersuchungsgebiet.OLEDBConnection = Nothing
            Me.txtUntersuchungsgebiet.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtUntersuchungsgebiet.SelectOnFocus = True
            Me.txtUntersuchungsgebiet.SelectSQL = ""
            Me.txtUntersuchungsgebiet.Size = New System.Drawing.Size(426, 21)
            Me.txtUntersuchungsgebiet.TabIndex = 2
            Me.txtUntersuchungsgebiet.TextActiveBackColor = System.Drawing.Color.White
            Me.txtUntersuchungsgebiet.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtUntersuchungsgebiet.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtUntersuchungsgebiet.TextColor = System.Drawing.Color.Black
            Me.txtUntersuchungsgebiet.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtUntersuchungsgebiet.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtUntersuchungsgebiet.Value = ""
            Me.txtUntersuchungsgebiet.ValueMember = ""
            '
            'cboErfassungstyp
            '
            Me.cboErfassungstyp.AllowedChars = ""
            Me.cboErfassungstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cboErfassungstyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.cboErfassungstyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.cboErfassungstyp.BackGroundColor = System.Drawing.Color.Empty
            Me.cboErfassungstyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.cboErfassungstyp.ButtonTabStop = False
            Me.cboErfassungstyp.ButtonToolTip = ""
            Me.cboErfassungstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.cboErfassungstyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.cboErfassungstyp.ContextMenuInt = Nothing
            Me.cboErfassungstyp.DisplayMember = ""
            Me.cboErfassungstyp.DisplayText = ""
            Me.cboErfassungstyp.DropDownWidth = 80
            Me.cboErfassungstyp.EingabeToolTip = ""
            Me.cboErfassungstyp.Einheit = "Label1"
            Me.cboErfassungstyp.EinheitWidth = 30
            Me.cboErfassungstyp.ForeColor = System.Drawing.Color.Coral
            Me.cboErfassungstyp.IsButtonEnabled = True
            Me.cboErfassungstyp.IsButtonVisible = False
            Me.cboErfassungstyp.IsCheckForDistinctValues = True
            Me.cboErfassungstyp.IsCheckForListItems = False
            Me.cboErfassungstyp.IsDisableEvents = False
            Me.cboErfassungstyp.IsEinheitVisible = False
            Me.cboErfassungstyp.IsLabelBold = False
            Me.cboErfassungstyp.IsLabelVisible = True
            Me.cboErfassungstyp.IsMultiLine = False
            Me.cboErfassungstyp.IsReadOnly = False
            Me.cboErfassungstyp.IsShowActiveBackColor = False
            Me.cboErfassungstyp.IsSorted = True
            Me.cboErfassungstyp.IsUseAdjustWidthComboBox = True
            Me.cboErfassungstyp.Label = "Erfassungstyp"
            Me.cboErfassungstyp.LabelWidth = 150
            Me.cboErfassungstyp.Location = New System.Drawing.Point(3, 78)
            Me.cboErfassungstyp.MaxLength = 0
            Me.cboErfassungstyp.MinimumSize = New System.Drawing.Size(0, 21)
            Me.cboErfassungstyp.Name = "cboErfassungstyp"
            Me.cboErfassungstyp.OLEDBConnection = Nothing
            Me.cboErfassungstyp.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.cboErfassungstyp.SelectOnFocus = True
            Me.cboErfassungstyp.SelectSQL = ""
            Me.cboErfassungstyp.Size = New System.Drawing.Size(462, 21)
            Me.cboErfassungstyp.TabIndex = 1
            Me.cboErfassungstyp.TextActiveBackColor = System.Drawing.Color.White
            Me.cboErfassungstyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.cboErfassungstyp.TextBackColor = System.Drawing.Color.White
            Me.cboErfassungstyp.TextColor = System.Drawing.Color.Black
            Me.cboErfassungstyp.TextReadOnlyColor = System.Drawing.Color.Black
            Me.cboErfassungstyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
            Me.cboErfassungstyp.Value = ""
            Me.cboErfassungstyp.ValueMember = ""
            '
            'txtKontakt
            '
            Me.txtKontakt.AllowedChars = ""
            Me.txtKontakt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtKontakt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
            Me.txtKontakt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.txtKontakt.BackGroundColor = System.Drawing.Color.Empty
            Me.txtKontakt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
            Me.txtKontakt.ButtonTabStop = False
            Me.txtKontakt.ButtonToolTip = ""
            Me.txtKontakt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
            Me.txtKontakt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
            Me.txtKontakt.ContextMenuInt = Nothing
            Me.txtKontakt.DisplayMember = ""
            Me.txtKontakt.DisplayText = ""
            Me.txtKontakt.DropDownWidth = 80
            Me.txtKontakt.EingabeToolTip = ""
            Me.txtKontakt.Einheit = "Label1"
            Me.txtKontakt.EinheitWidth = 30
            Me.txtKontakt.ForeColor = System.Drawing.Color.Coral
            Me.txtKontakt.IsButtonEnabled = True
            Me.txtKontakt.IsButtonVisible = False
            Me.txtKontakt.IsCheckForDistinctValues = True
            Me.txtKontakt.IsCheckForListItems = False
            Me.txtKontakt.IsDisableEvents = False
            Me.txtKontakt.IsEinheitVisible = False
            Me.txtKontakt.IsLabelBold = False
            Me.txtKontakt.IsLabelVisible = True
            Me.txtKontakt.IsMultiLine = True
            Me.txtKontakt.IsReadOnly = False
            Me.txtKontakt.IsShowActiveBackColor = False
            Me.txtKontakt.IsSorted = True
            Me.txtKontakt.IsUseAdjustWidthComboBox = True
            Me.txtKontakt.Label = "Kontakt"
            Me.txtKontakt.LabelWidth = 150
            Me.txtKontakt.Location = New System.Drawing.Point(3, 6)
            Me.txtKontakt.MaxLength = 32767
            Me.txtKontakt.MinimumSize = New System.Drawing.Size(0, 21)
            Me.txtKontakt.Name = "txtKontakt"
            Me.txtKontakt.OLEDBConnection = Nothing
            Me.txtKontakt.Scrollbars = System.Windows.Forms.ScrollBars.None
            Me.txtKontakt.SelectOnFocus = True
            Me.txtKontakt.SelectSQL = ""
            Me.txtKontakt.Size = New System.Drawing.Size(462, 66)
            Me.txtKontakt.TabIndex = 0
            Me.txtKontakt.TextActiveBackColor = System.Drawing.Color.White
            Me.txtKontakt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            Me.txtKontakt.TextBackColor = System.Drawing.SystemColors.Window
            Me.txtKontakt.TextColor = System.Drawing.Color.Black
            Me.txtKontakt.TextReadOnlyColor = System.Drawing.Color.Black
            Me.txtKontakt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
            Me.txtKontakt.Value = ""
            Me.txtKontakt.ValueMember = ""
            '
            'frmEditHerkunft
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(931, 450)
            Me.Controls.Add(Me.SplitterMain)
            Me.Controls.Add(Me.Header)
            Me.Controls.Add(Me.FormFooter)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmEditHerkunft"
            Me.ShowIcon = False
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "MultiBaseCS"
            CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.SplitterMain.Panel1.ResumeLayout(False)
            Me.SplitterMain.Panel1.PerformLayout()
            CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
            Me.SplitterMain.Panel2.ResumeLayout(False)
            Me.SplitterMain.Panel2.PerformLayout()
            CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
            Me.SplitterMain.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

      End Sub
      Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
      Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents chkIsVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
      Friend WithEvents txtGUIDHerkunft As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
      Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
      Friend WithEvents txtAnzahl As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents txtErfassungszeitraum As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents cboArtenspektrum As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents txtArten As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents cboErfassungsmethodik As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents txtUntersuchungsgebiet As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents cboErfassungstyp As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents txtKontakt As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents chkOnlineAuskunft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
      Friend WithEvents txtKuerzel As NORNERIO.Standard.Controls.Eingabe
      Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.FilterTextBox
      Friend WithEvents cmdLockStatus As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
      Friend WithEvents cmdOffiziell As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
      Friend WithEvents cmdDeleteUntersuchungsgebiet As ComponentFactory.Krypton.Toolkit.KryptonButton
      Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
