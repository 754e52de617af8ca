Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Toolkit


Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditReferenzort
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditReferenzort))
		Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
		Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
		Me.optModus4 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
		Me.optModus1 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
		Me.optModus3 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
		Me.optModus2 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
		Me.HeaderGroupData = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
		Me.cmdSetVector = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
		Me.cmdShowRasterAssistent = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
		Me.cmdSearchReferenzOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
		Me.cmdEditInMapBeringung = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
		Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtReferenzort = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtToleranz = New NORNERIO.Standard.Controls.FilterTextBox()
		Me.txtKoordinaten = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtRichtungskorrektur = New NORNERIO.Standard.Controls.Eingabe()
		Me.chkUseToleranz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.chkUseOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.HeaderModus = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
		Me.ButtonSpecHeaderGroup5 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
		Me.HeaderOptionen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
		Me.ButtonSpecHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
		CType(Me.HeaderGroupData, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.HeaderGroupData.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.HeaderGroupData.Panel.SuspendLayout()
		Me.HeaderGroupData.SuspendLayout()
		CType(Me.HeaderModus, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.HeaderModus.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.HeaderModus.Panel.SuspendLayout()
		Me.HeaderModus.SuspendLayout()
		CType(Me.HeaderOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.HeaderOptionen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.HeaderOptionen.Panel.SuspendLayout()
		Me.HeaderOptionen.SuspendLayout()
		Me.SuspendLayout()
		'
		'Header
		'
		Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
		Me.Header.Dock = System.Windows.Forms.DockStyle.Top
		Me.Header.Location = New System.Drawing.Point(0, 0)
		Me.Header.Name = "Header"
		Me.Header.Size = New System.Drawing.Size(525, 31)
		Me.Header.TabIndex = 19
		Me.Header.Values.Description = ""
		Me.Header.Values.Heading = "Ort bearbeiten"
		Me.Header.Values.Image = Nothing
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
		Me.FormFooter.Location = New System.Drawing.Point(0, 475)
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
		Me.FormFooter.Size = New System.Drawing.Size(525, 38)
		Me.FormFooter.TabIndex = 20
		'
		'optModus4
		'
		Me.optModus4.Checked = True
		Me.optModus4.Location = New System.Drawing.Point(10, 5)
		Me.optModus4.Name = "optModus4"
		Me.optModus4.Size = New System.Drawing.Size(305, 20)
		Me.optModus4.TabIndex = 3
		Me.optModus4.Values.Text = "Neuen Ort und neue Richtungskorrektur setzen"
		'
		'optModus1
		'
		Me.optModus1.Location = New System.Drawing.Point(10, 31)
		Me.optModus1.Name = "optModus1"
		Me.optModus1.Size = New System.Drawing.Size(290, 20)
		Me.optModus1.TabIndex = 2
		Me.optModus1.Values.Text = "Neuen Ort setzen (keine Richtungskorrektur)"
		'
		'optModus3
		'
		Me.optModus3.Location = New System.Drawing.Point(10, 83)
		Me.optModus3.Name = "optModus3"
		Me.optModus3.Size = New System.Drawing.Size(452, 20)
		Me.optModus3.TabIndex = 1
		Me.optModus3.Values.Text = "Neuen Ort setzen (bisherigen Vektor beibehalten, Koordinaten berechnen)"
		'
		'optModus2
		'
		Me.optModus2.Location = New System.Drawing.Point(10, 57)
		Me.optModus2.Name = "optModus2"
		Me.optModus2.Size = New System.Drawing.Size(445, 20)
		Me.optModus2.TabIndex = 0
		Me.optModus2.Values.Text = "Neuen Ort setzen (bisherige Koordinaten beibehalten, Vektor berechnen)"
		'
		'HeaderGroupData
		'
		Me.HeaderGroupData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.HeaderGroupData.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdSetVector, Me.cmdShowRasterAssistent, Me.cmdSearchReferenzOrt, Me.cmdEditInMapBeringung})
		Me.HeaderGroupData.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.HeaderGroupData.HeaderVisibleSecondary = False
		Me.HeaderGroupData.Location = New System.Drawing.Point(12, 188)
		Me.HeaderGroupData.Name = "HeaderGroupData"
		'
		'HeaderGroupData.Panel
		'
		Me.HeaderGroupData.Panel.Controls.Add(Me.txtOrtsbezeichnung)
		Me.HeaderGroupData.Panel.Controls.Add(Me.txtReferenzort)
		Me.HeaderGroupData.Panel.Controls.Add(Me.txtToleranz)
		Me.HeaderGroupData.Panel.Controls.Add(Me.txtKoordinaten)
		Me.HeaderGroupData.Panel.Controls.Add(Me.txtRichtungskorrektur)
		Me.HeaderGroupData.Size = New System.Drawing.Size(501, 181)
		Me.HeaderGroupData.TabIndex = 21
		Me.HeaderGroupData.ValuesPrimary.Heading = "Bearbeitungsdaten"
		Me.HeaderGroupData.ValuesPrimary.Image = Nothing
		'
		'cmdSetVector
		'
		Me.cmdSetVector.Image = My.Resources.Resources.add
		Me.cmdSetVector.ToolTipTitle = "Richtungskorrektur erfassen"
		Me.cmdSetVector.UniqueName = "0FB8ED56BF3848450981CE91F3804681"
		'
		'cmdShowRasterAssistent
		'
		Me.cmdShowRasterAssistent.Image = My.Resources.Resources.add
		Me.cmdShowRasterAssistent.ToolTipTitle = "Raster- und Koordinatenassistent öffnen"
		Me.cmdShowRasterAssistent.UniqueName = "1B302FE39A3341333B8E8E350A8570BE"
		'
		'cmdSearchReferenzOrt
		'
		Me.cmdSearchReferenzOrt.Image = My.Resources.Resources.add
		Me.cmdSearchReferenzOrt.ToolTipTitle = "Ort suchen"
		Me.cmdSearchReferenzOrt.UniqueName = "722DD8691D584CD1D792E13BFFAF4D0D"
		'
		'cmdEditInMapBeringung
		'
		Me.cmdEditInMapBeringung.Image = My.Resources.Resources.add
		Me.cmdEditInMapBeringung.ToolTipTitle = "Öffnet die Kartenanzeige"
		Me.cmdEditInMapBeringung.UniqueName = "5D3252E006D447520FBE73841206387A"
		'
		'txtOrtsbezeichnung
		'
		Me.txtOrtsbezeichnung.AllowedChars = ""
		Me.txtOrtsbezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtOrtsbezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtOrtsbezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtOrtsbezeichnung.BackGroundColor = System.Drawing.Color.Empty
		Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtOrtsbezeichnung.ButtonTabStop = False
		Me.txtOrtsbezeichnung.ButtonToolTip = "Abweichende Koordinate erfassen"
		Me.txtOrtsbezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtOrtsbezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtOrtsbezeichnung.ContextMenuInt = Nothing
		Me.txtOrtsbezeichnung.DisplayMember = ""
		Me.txtOrtsbezeichnung.DisplayText = ""
		Me.txtOrtsbezeichnung.EingabeToolTip = ""
		Me.txtOrtsbezeichnung.Einheit = "Label1"
		Me.txtOrtsbezeichnung.EinheitWidth = 30
		Me.txtOrtsbezeichnung.ForeColor = System.Drawing.Color.Coral
		Me.txtOrtsbezeichnung.IsButtonEnabled = True
		Me.txtOrtsbezeichnung.IsButtonVisible = False
		Me.txtOrtsbezeichnung.IsCheckForDistinctValues = True
		Me.txtOrtsbezeichnung.IsCheckForListItems = False
		Me.txtOrtsbezeichnung.IsDisableEvents = False
		Me.txtOrtsbezeichnung.IsEinheitVisible = False
		Me.txtOrtsbezeichnung.IsLabelBold = False
		Me.txtOrtsbezeichnung.IsLabelVisible = True
		Me.txtOrtsbezeichnung.IsMultiLine = False
		Me.txtOrtsbezeichnung.IsReadOnly = False
		Me.txtOrtsbezeichnung.IsShowActiveBackColor = False
		Me.txtOrtsbezeichnung.IsSorted = True
		Me.txtOrtsbezeichnung.Label = "Ortsbezeichnung"
		Me.txtOrtsbezeichnung.LabelWidth = 130
		Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(10, 39)
		Me.txtOrtsbezeichnung.MaxLength = 0
		Me.txtOrtsbezeichnung.MinimumSize = New System.Drawing.Size(0, 20)
		Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
		Me.txtOrtsbezeichnung.OLEDBConnection = Nothing
		Me.txtOrtsbezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtOrtsbezeichnung.SelectOnFocus = True
		Me.txtOrtsbezeichnung.SelectSQL = ""
		Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(472, 21)
		Me.txtOrtsbezeichnung.TabIndex = 30
		Me.txtOrtsbezeichnung.TextActiveBackColor = System.Drawing.Color.White
		Me.txtOrtsbezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtOrtsbezeichnung.TextBackColor = System.Drawing.SystemColors.Window
		Me.txtOrtsbezeichnung.TextColor = System.Drawing.Color.Black
		Me.txtOrtsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtOrtsbezeichnung.Value = ""
		Me.txtOrtsbezeichnung.ValueMember = ""
		'
		'txtReferenzort
		'
		Me.txtReferenzort.AllowedChars = ""
		Me.txtReferenzort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtReferenzort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtReferenzort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtReferenzort.BackGroundColor = System.Drawing.Color.Empty
		Me.txtReferenzort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtReferenzort.ButtonTabStop = False
		Me.txtReferenzort.ButtonToolTip = "Abweichende Koordinate erfassen"
		Me.txtReferenzort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtReferenzort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtReferenzort.ContextMenuInt = Nothing
		Me.txtReferenzort.DisplayMember = ""
		Me.txtReferenzort.DisplayText = ""
		Me.txtReferenzort.EingabeToolTip = ""
		Me.txtReferenzort.Einheit = "Label1"
		Me.txtReferenzort.EinheitWidth = 30
		Me.txtReferenzort.ForeColor = System.Drawing.Color.Coral
		Me.txtReferenzort.IsButtonEnabled = True
		Me.txtReferenzort.IsButtonVisible = True
		Me.txtReferenzort.IsCheckForDistinctValues = True
		Me.txtReferenzort.IsCheckForListItems = False
		Me.txtReferenzort.IsDisableEvents = False
		Me.txtReferenzort.IsEinheitVisible = False
		Me.txtReferenzort.IsLabelBold = False
		Me.txtReferenzort.IsLabelVisible = True
		Me.txtReferenzort.IsMultiLine = False
		Me.txtReferenzort.IsReadOnly = True
		Me.txtReferenzort.IsShowActiveBackColor = False
		Me.txtReferenzort.IsSorted = True
		Me.txtReferenzort.Label = "Ort"
		Me.txtReferenzort.LabelWidth = 130
		Me.txtReferenzort.Location = New System.Drawing.Point(10, 12)
		Me.txtReferenzort.MaxLength = 0
		Me.txtReferenzort.MinimumSize = New System.Drawing.Size(0, 20)
		Me.txtReferenzort.Name = "txtReferenzort"
		Me.txtReferenzort.OLEDBConnection = Nothing
		Me.txtReferenzort.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtReferenzort.SelectOnFocus = True
		Me.txtReferenzort.SelectSQL = ""
		Me.txtReferenzort.Size = New System.Drawing.Size(472, 21)
		Me.txtReferenzort.TabIndex = 26
		Me.txtReferenzort.TextActiveBackColor = System.Drawing.Color.White
		Me.txtReferenzort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtReferenzort.TextBackColor = System.Drawing.SystemColors.Window
		Me.txtReferenzort.TextColor = System.Drawing.Color.Black
		Me.txtReferenzort.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtReferenzort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtReferenzort.Value = ""
		Me.txtReferenzort.ValueMember = ""
		'
		'txtToleranz
		'
		Me.txtToleranz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtToleranz.ButtonTabStop = False
		Me.txtToleranz.ButtonToolTip = ""
		Me.txtToleranz.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtToleranz.DataTable = Nothing
		Me.txtToleranz.DisplayMember = ""
		Me.txtToleranz.ExcludeSearchColumns = CType(resources.GetObject("txtToleranz.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtToleranz.IsButtonEnabled = True
		Me.txtToleranz.IsClosePopupIfNone = True
		Me.txtToleranz.IsLabelBold = False
		Me.txtToleranz.IsLabelVisible = True
		Me.txtToleranz.IsOpenPopupIfNone = True
		Me.txtToleranz.IsReadOnly = False
		Me.txtToleranz.IsResetTextOnValidate = True
		Me.txtToleranz.IsShowActiveBackColor = False
		Me.txtToleranz.IsShowAllIfNone = True
		Me.txtToleranz.IsShowAllIfOnlyOneLeft = False
		Me.txtToleranz.IsShowListToolTips = True
		Me.txtToleranz.Label = "Toleranz"
		Me.txtToleranz.LabelWidth = 130
		Me.txtToleranz.ListTimerInterval = 200
		Me.txtToleranz.ListToolTipsDelay = 1000
		Me.txtToleranz.ListToolTipsPositionDelta_X = 10
		Me.txtToleranz.ListToolTipsPositionDelta_Y = 24
		Me.txtToleranz.Location = New System.Drawing.Point(10, 120)
		Me.txtToleranz.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtToleranz.Name = "txtToleranz"
		Me.txtToleranz.OnlySearchColumns = CType(resources.GetObject("txtToleranz.OnlySearchColumns"), System.Collections.Generic.List(Of String))
		Me.txtToleranz.OwnerForm = Nothing
		Me.txtToleranz.PopupMinimumWidth = 300
		Me.txtToleranz.SearchInText = True
		Me.txtToleranz.SearchInValueMember = True
		Me.txtToleranz.SearchOnlyDisplayMember = False
		Me.txtToleranz.SelectOnFocus = True
		Me.txtToleranz.Size = New System.Drawing.Size(472, 21)
		Me.txtToleranz.SortDirection = System.ComponentModel.ListSortDirection.Ascending
		Me.txtToleranz.SortedColumn = ""
		Me.txtToleranz.TabIndex = 29
		Me.txtToleranz.TextActiveBackColor = System.Drawing.Color.White
		Me.txtToleranz.TextBackColor = System.Drawing.Color.White
		Me.txtToleranz.Ticks = CType(0, Long)
		Me.txtToleranz.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Entry
		Me.txtToleranz.Value = ""
		Me.txtToleranz.ValueMember = ""
		Me.txtToleranz.VisibleColumns = CType(resources.GetObject("txtToleranz.VisibleColumns"), System.Collections.Generic.List(Of String))
		'
		'txtKoordinaten
		'
		Me.txtKoordinaten.AllowedChars = ""
		Me.txtKoordinaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtKoordinaten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtKoordinaten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtKoordinaten.BackGroundColor = System.Drawing.Color.Empty
		Me.txtKoordinaten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtKoordinaten.ButtonTabStop = False
		Me.txtKoordinaten.ButtonToolTip = "Abweichende Koordinate erfassen"
		Me.txtKoordinaten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtKoordinaten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtKoordinaten.ContextMenuInt = Nothing
		Me.txtKoordinaten.DisplayMember = ""
		Me.txtKoordinaten.DisplayText = ""
		Me.txtKoordinaten.EingabeToolTip = ""
		Me.txtKoordinaten.Einheit = "Label1"
		Me.txtKoordinaten.EinheitWidth = 30
		Me.txtKoordinaten.ForeColor = System.Drawing.Color.Coral
		Me.txtKoordinaten.IsButtonEnabled = True
		Me.txtKoordinaten.IsButtonVisible = False
		Me.txtKoordinaten.IsCheckForDistinctValues = True
		Me.txtKoordinaten.IsCheckForListItems = False
		Me.txtKoordinaten.IsDisableEvents = False
		Me.txtKoordinaten.IsEinheitVisible = False
		Me.txtKoordinaten.IsLabelBold = False
		Me.txtKoordinaten.IsLabelVisible = True
		Me.txtKoordinaten.IsMultiLine = False
		Me.txtKoordinaten.IsReadOnly = True
		Me.txtKoordinaten.IsShowActiveBackColor = False
		Me.txtKoordinaten.IsSorted = True
		Me.txtKoordinaten.Label = "Koordinaten"
		Me.txtKoordinaten.LabelWidth = 130
		Me.txtKoordinaten.Location = New System.Drawing.Point(10, 66)
		Me.txtKoordinaten.MaxLength = 0
		Me.txtKoordinaten.MinimumSize = New System.Drawing.Size(0, 20)
		Me.txtKoordinaten.Name = "txtKoordinaten"
		Me.txtKoordinaten.OLEDBConnection = Nothing
		Me.txtKoordinaten.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtKoordinaten.SelectOnFocus = True
		Me.txtKoordinaten.SelectSQL = ""
		Me.txtKoordinaten.Size = New System.Drawing.Size(472, 21)
		Me.txtKoordinaten.TabIndex = 27
		Me.txtKoordinaten.TabStop = False
		Me.txtKoordinaten.TextActiveBackColor = System.Drawing.Color.White
		Me.txtKoordinaten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtKoordinaten.TextBackColor = System.Drawing.SystemColors.Window
		Me.txtKoordinaten.TextColor = System.Drawing.Color.Black
		Me.txtKoordinaten.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtKoordinaten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtKoordinaten.Value = ""
		Me.txtKoordinaten.ValueMember = ""
		'
		'txtRichtungskorrektur
		'
		Me.txtRichtungskorrektur.AllowedChars = ""
		Me.txtRichtungskorrektur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtRichtungskorrektur.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtRichtungskorrektur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtRichtungskorrektur.BackGroundColor = System.Drawing.Color.Empty
		Me.txtRichtungskorrektur.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtRichtungskorrektur.ButtonTabStop = False
		Me.txtRichtungskorrektur.ButtonToolTip = "Richtungskorrektur erfassen"
		Me.txtRichtungskorrektur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtRichtungskorrektur.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtRichtungskorrektur.ContextMenuInt = Nothing
		Me.txtRichtungskorrektur.DisplayMember = ""
		Me.txtRichtungskorrektur.DisplayText = ""
		Me.txtRichtungskorrektur.EingabeToolTip = ""
		Me.txtRichtungskorrektur.Einheit = "Label1"
		Me.txtRichtungskorrektur.EinheitWidth = 30
		Me.txtRichtungskorrektur.ForeColor = System.Drawing.Color.Coral
		Me.txtRichtungskorrektur.IsButtonEnabled = True
		Me.txtRichtungskorrektur.IsButtonVisible = False
		Me.txtRichtungskorrektur.IsCheckForDistinctValues = True
		Me.txtRichtungskorrektur.IsCheckForListItems = False
		Me.txtRichtungskorrektur.IsDisableEvents = False
		Me.txtRichtungskorrektur.IsEinheitVisible = False
		Me.txtRichtungskorrektur.IsLabelBold = False
		Me.txtRichtungskorrektur.IsLabelVisible = True
		Me.txtRichtungskorrektur.IsMultiLine = False
		Me.txtRichtungskorrektur.IsReadOnly = True
		Me.txtRichtungskorrektur.IsShowActiveBackColor = False
		Me.txtRichtungskorrektur.IsSorted = True
		Me.txtRichtungskorrektur.Label = "Richtungskorrektur"
		Me.txtRichtungskorrektur.LabelWidth = 130
		Me.txtRichtungskorrektur.Location = New System.Drawing.Point(10, 93)
		Me.txtRichtungskorrektur.MaxLength = 0
		Me.txtRichtungskorrektur.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtRichtungskorrektur.Name = "txtRichtungskorrektur"
		Me.txtRichtungskorrektur.OLEDBConnection = Nothing
		Me.txtRichtungskorrektur.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtRichtungskorrektur.SelectOnFocus = True
		Me.txtRichtungskorrektur.SelectSQL = ""
		Me.txtRichtungskorrektur.Size = New System.Drawing.Size(472, 21)
		Me.txtRichtungskorrektur.TabIndex = 28
		Me.txtRichtungskorrektur.TabStop = False
		Me.txtRichtungskorrektur.TextActiveBackColor = System.Drawing.Color.White
		Me.txtRichtungskorrektur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtRichtungskorrektur.TextBackColor = System.Drawing.SystemColors.Window
		Me.txtRichtungskorrektur.TextColor = System.Drawing.Color.Black
		Me.txtRichtungskorrektur.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtRichtungskorrektur.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtRichtungskorrektur.Value = ""
		Me.txtRichtungskorrektur.ValueMember = ""
		'
		'chkUseToleranz
		'
		Me.chkUseToleranz.Location = New System.Drawing.Point(10, 33)
		Me.chkUseToleranz.Name = "chkUseToleranz"
		Me.chkUseToleranz.Size = New System.Drawing.Size(142, 20)
		Me.chkUseToleranz.TabIndex = 31
		Me.chkUseToleranz.Values.Text = "Toleranz aktualisieren"
		'
		'chkUseOrtsbezeichnung
		'
		Me.chkUseOrtsbezeichnung.Location = New System.Drawing.Point(10, 7)
		Me.chkUseOrtsbezeichnung.Name = "chkUseOrtsbezeichnung"
		Me.chkUseOrtsbezeichnung.Size = New System.Drawing.Size(188, 20)
		Me.chkUseOrtsbezeichnung.TabIndex = 32
		Me.chkUseOrtsbezeichnung.Values.Text = "Ortsbezeichnung aktualisieren"
		'
		'HeaderModus
		'
		Me.HeaderModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.HeaderModus.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup5})
		Me.HeaderModus.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.HeaderModus.HeaderVisibleSecondary = False
		Me.HeaderModus.Location = New System.Drawing.Point(12, 44)
		Me.HeaderModus.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
		Me.HeaderModus.Name = "HeaderModus"
		'
		'HeaderModus.Panel
		'
		Me.HeaderModus.Panel.Controls.Add(Me.optModus1)
		Me.HeaderModus.Panel.Controls.Add(Me.optModus2)
		Me.HeaderModus.Panel.Controls.Add(Me.optModus3)
		Me.HeaderModus.Panel.Controls.Add(Me.optModus4)
		Me.HeaderModus.Size = New System.Drawing.Size(501, 138)
		Me.HeaderModus.TabIndex = 33
		Me.HeaderModus.ValuesPrimary.Heading = "Modus"
		Me.HeaderModus.ValuesPrimary.Image = Nothing
		'
		'ButtonSpecHeaderGroup5
		'
		Me.ButtonSpecHeaderGroup5.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
		Me.ButtonSpecHeaderGroup5.Image = My.Resources.Resources.Empty
		Me.ButtonSpecHeaderGroup5.UniqueName = "44F31D07DE744A8B8C93017644C870A6"
		'
		'HeaderOptionen
		'
		Me.HeaderOptionen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.HeaderOptionen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
		Me.HeaderOptionen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.HeaderOptionen.HeaderVisibleSecondary = False
		Me.HeaderOptionen.Location = New System.Drawing.Point(12, 375)
		Me.HeaderOptionen.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
		Me.HeaderOptionen.Name = "HeaderOptionen"
		'
		'HeaderOptionen.Panel
		'
		Me.HeaderOptionen.Panel.Controls.Add(Me.chkUseOrtsbezeichnung)
		Me.HeaderOptionen.Panel.Controls.Add(Me.chkUseToleranz)
		Me.HeaderOptionen.Size = New System.Drawing.Size(501, 87)
		Me.HeaderOptionen.TabIndex = 34
		Me.HeaderOptionen.ValuesPrimary.Heading = "Optionen"
		Me.HeaderOptionen.ValuesPrimary.Image = Nothing
		'
		'ButtonSpecHeaderGroup1
		'
		Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
		Me.ButtonSpecHeaderGroup1.Image = My.Resources.Resources.Empty
		Me.ButtonSpecHeaderGroup1.UniqueName = "44F31D07DE744A8B8C93017644C870A6"
		'
		'frmEditReferenzort
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.ClientSize = New System.Drawing.Size(525, 513)
		Me.Controls.Add(Me.HeaderOptionen)
		Me.Controls.Add(Me.HeaderModus)
		Me.Controls.Add(Me.HeaderGroupData)
		Me.Controls.Add(Me.FormFooter)
		Me.Controls.Add(Me.Header)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEditReferenzort"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "MultiBaseCS"
		CType(Me.HeaderGroupData.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.HeaderGroupData.Panel.ResumeLayout(False)
		CType(Me.HeaderGroupData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.HeaderGroupData.ResumeLayout(False)
		CType(Me.HeaderModus.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.HeaderModus.Panel.ResumeLayout(False)
		Me.HeaderModus.Panel.PerformLayout()
		CType(Me.HeaderModus, System.ComponentModel.ISupportInitialize).EndInit()
		Me.HeaderModus.ResumeLayout(False)
		CType(Me.HeaderOptionen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.HeaderOptionen.Panel.ResumeLayout(False)
		Me.HeaderOptionen.Panel.PerformLayout()
		CType(Me.HeaderOptionen, System.ComponentModel.ISupportInitialize).EndInit()
		Me.HeaderOptionen.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
	Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
	Friend WithEvents optModus2 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents optModus4 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents optModus1 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents optModus3 As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents HeaderGroupData As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Friend WithEvents txtReferenzort As NORNERIO.Standard.Controls.Eingabe
	Friend WithEvents txtToleranz As NORNERIO.Standard.Controls.FilterTextBox
	Friend WithEvents txtKoordinaten As NORNERIO.Standard.Controls.Eingabe
	Friend WithEvents txtRichtungskorrektur As NORNERIO.Standard.Controls.Eingabe

#Region " Toolkit "

	Friend WithEvents ButtonSpecHeaderGroup1 As ButtonSpecHeaderGroup
	Friend WithEvents HeaderOptionen As KryptonHeaderGroup

#End Region
	Friend WithEvents cmdSetVector As ButtonSpecHeaderGroup
	Friend WithEvents cmdShowRasterAssistent As ButtonSpecHeaderGroup
	Friend WithEvents cmdSearchReferenzOrt As ButtonSpecHeaderGroup
	Friend WithEvents cmdEditInMapBeringung As ButtonSpecHeaderGroup
	Friend WithEvents chkUseToleranz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
	Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.Eingabe
	Friend WithEvents chkUseOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
	Friend WithEvents HeaderModus As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Friend WithEvents ButtonSpecHeaderGroup5 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

End Class
End Namespace
