<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gebiete_Data
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Gebiete_Data))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.DataGrid_ShapeData = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Panel_Daten = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboKastentyp = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.cboGewaessertyp = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.cboLandschaftstyp = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.cboBetreuer = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.txtKastennummer = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtIDOrtFFHBFN = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.cboIDArtFFHBFN = New NORNERIO.Standard.Controls.FilterTextBoxStyle()
        Me.Panel_Ortstypen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGrid_Ortstypen = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderOrtstypen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAdd_Ortstyp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdDelete_Ortstyp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClear_Ortstyp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.Panel_ShapeData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Panel_Main = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Panel_FFH = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkFFHZeitraum6 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHZeitraum5 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHZeitraum4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkFFHZeitraum3 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.ButtonLeiste = New NORNERIO.Standard.Controls.ButtonLeisteStyle()
        CType(Me.DataGrid_ShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel_Daten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Daten.SuspendLayout()
        CType(Me.Panel_Ortstypen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Ortstypen.SuspendLayout()
        CType(Me.DataGrid_Ortstypen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel_ShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_ShapeData.SuspendLayout()
        CType(Me.Panel_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Main.SuspendLayout()
        CType(Me.Panel_FFH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_FFH.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'DataGrid_ShapeData
        '
        Me.DataGrid_ShapeData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid_ShapeData.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_ShapeData.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGrid_ShapeData.Location = New System.Drawing.Point(9, 10)
        Me.DataGrid_ShapeData.Margin = New System.Windows.Forms.Padding(10)
        Me.DataGrid_ShapeData.Name = "DataGrid_ShapeData"
        Me.DataGrid_ShapeData.Size = New System.Drawing.Size(445, 160)
        Me.DataGrid_ShapeData.TabIndex = 11
        '
        'Panel_Daten
        '
        Me.Panel_Daten.Controls.Add(Me.txtGewaesser)
        Me.Panel_Daten.Controls.Add(Me.cboKastentyp)
        Me.Panel_Daten.Controls.Add(Me.cboGewaessertyp)
        Me.Panel_Daten.Controls.Add(Me.cboLandschaftstyp)
        Me.Panel_Daten.Controls.Add(Me.cboBetreuer)
        Me.Panel_Daten.Controls.Add(Me.txtKastennummer)
        Me.Panel_Daten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Daten.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Daten.Name = "Panel_Daten"
        Me.Panel_Daten.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.Panel_Daten.Size = New System.Drawing.Size(464, 180)
        Me.Panel_Daten.TabIndex = 10
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AllowedChars = ""
        Me.txtGewaesser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGewaesser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGewaesser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGewaesser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGewaesser.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtGewaesser.ButtonTabStop = False
        Me.txtGewaesser.ButtonToolTip = ""
        Me.txtGewaesser.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtGewaesser.Datasource = Nothing
        Me.txtGewaesser.DisplayMember = ""
        Me.txtGewaesser.DisplayText = ""
        Me.txtGewaesser.EingabeToolTip = ""
        Me.txtGewaesser.IsButtonEnabled = True
        Me.txtGewaesser.IsButtonVisible = False
        Me.txtGewaesser.IsCheckForDistinctValues = True
        Me.txtGewaesser.IsCheckForListItems = False
        Me.txtGewaesser.IsLabelBold = False
        Me.txtGewaesser.IsLabelVisible = True
        Me.txtGewaesser.IsMultiLine = False
        Me.txtGewaesser.IsReadOnly = False
        Me.txtGewaesser.IsShowActiveBackColor = False
        Me.txtGewaesser.IsSorted = True
        Me.txtGewaesser.Label = "Gewässer"
        Me.txtGewaesser.LabelWidth = 140
        Me.txtGewaesser.Location = New System.Drawing.Point(9, 60)
        Me.txtGewaesser.Margin = New System.Windows.Forms.Padding(1)
        Me.txtGewaesser.MaxLength = 0
        Me.txtGewaesser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.OLEDBConnection = Nothing
        Me.txtGewaesser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGewaesser.SelectOnFocus = True
        Me.txtGewaesser.SelectSQL = ""
        Me.txtGewaesser.Size = New System.Drawing.Size(442, 21)
        Me.txtGewaesser.TabIndex = 2
        Me.txtGewaesser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGewaesser.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtGewaesser.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtGewaesser.UseSystemPasswortChar = False
        Me.txtGewaesser.Value = ""
        Me.txtGewaesser.ValueMember = ""
        '
        'cboKastentyp
        '
        Me.cboKastentyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboKastentyp.ButtonTabStop = False
        Me.cboKastentyp.ButtonToolTip = "Kastentyp auswählen"
        Me.cboKastentyp.DataTable = Nothing
        Me.cboKastentyp.DisplayMember = ""
        Me.cboKastentyp.IsButtonEnabled = True
        Me.cboKastentyp.IsLabelBold = False
        Me.cboKastentyp.IsLabelVisible = True
        Me.cboKastentyp.IsReadOnly = False
        Me.cboKastentyp.IsResetTextOnValidate = True
        Me.cboKastentyp.IsShowActiveBackColor = False
        Me.cboKastentyp.IsShowAllIfOnlyOneLeft = True
        Me.cboKastentyp.IsShowListToolTips = True
        Me.cboKastentyp.Label = "Kastentyp"
        Me.cboKastentyp.LabelWidth = 140
        Me.cboKastentyp.ListTimerInterval = 400
        Me.cboKastentyp.ListToolTipsDelay = 1000
        Me.cboKastentyp.ListToolTipsPositionDelta_X = 10
        Me.cboKastentyp.ListToolTipsPositionDelta_Y = 24
        Me.cboKastentyp.Location = New System.Drawing.Point(9, 106)
        Me.cboKastentyp.Margin = New System.Windows.Forms.Padding(1)
        Me.cboKastentyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboKastentyp.Name = "cboKastentyp"
        Me.cboKastentyp.OpenPopupIfNoneLeft = True
        Me.cboKastentyp.OwnerForm = Nothing
        Me.cboKastentyp.PopupMinimumWidth = 300
        Me.cboKastentyp.SelectOnFocus = True
        Me.cboKastentyp.Size = New System.Drawing.Size(442, 21)
        Me.cboKastentyp.TabIndex = 4
        Me.cboKastentyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboKastentyp.TextBackColor = System.Drawing.Color.White
        Me.cboKastentyp.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDownList
        Me.cboKastentyp.Value = ""
        Me.cboKastentyp.VisibleColumns = CType(resources.GetObject("cboKastentyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboGewaessertyp
        '
        Me.cboGewaessertyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGewaessertyp.ButtonTabStop = False
        Me.cboGewaessertyp.ButtonToolTip = "Gewässertyp auswählen"
        Me.cboGewaessertyp.DataTable = Nothing
        Me.cboGewaessertyp.DisplayMember = ""
        Me.cboGewaessertyp.IsButtonEnabled = True
        Me.cboGewaessertyp.IsLabelBold = False
        Me.cboGewaessertyp.IsLabelVisible = True
        Me.cboGewaessertyp.IsReadOnly = False
        Me.cboGewaessertyp.IsResetTextOnValidate = True
        Me.cboGewaessertyp.IsShowActiveBackColor = False
        Me.cboGewaessertyp.IsShowAllIfOnlyOneLeft = True
        Me.cboGewaessertyp.IsShowListToolTips = True
        Me.cboGewaessertyp.Label = "Gewässertyp"
        Me.cboGewaessertyp.LabelWidth = 140
        Me.cboGewaessertyp.ListTimerInterval = 400
        Me.cboGewaessertyp.ListToolTipsDelay = 1000
        Me.cboGewaessertyp.ListToolTipsPositionDelta_X = 10
        Me.cboGewaessertyp.ListToolTipsPositionDelta_Y = 24
        Me.cboGewaessertyp.Location = New System.Drawing.Point(9, 83)
        Me.cboGewaessertyp.Margin = New System.Windows.Forms.Padding(1)
        Me.cboGewaessertyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboGewaessertyp.Name = "cboGewaessertyp"
        Me.cboGewaessertyp.OpenPopupIfNoneLeft = True
        Me.cboGewaessertyp.OwnerForm = Nothing
        Me.cboGewaessertyp.PopupMinimumWidth = 300
        Me.cboGewaessertyp.SelectOnFocus = True
        Me.cboGewaessertyp.Size = New System.Drawing.Size(442, 21)
        Me.cboGewaessertyp.TabIndex = 3
        Me.cboGewaessertyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboGewaessertyp.TextBackColor = System.Drawing.Color.White
        Me.cboGewaessertyp.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDownList
        Me.cboGewaessertyp.Value = ""
        Me.cboGewaessertyp.VisibleColumns = CType(resources.GetObject("cboGewaessertyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboLandschaftstyp
        '
        Me.cboLandschaftstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLandschaftstyp.ButtonTabStop = False
        Me.cboLandschaftstyp.ButtonToolTip = "Landschaftstyp auswählen"
        Me.cboLandschaftstyp.DataTable = Nothing
        Me.cboLandschaftstyp.DisplayMember = ""
        Me.cboLandschaftstyp.IsButtonEnabled = True
        Me.cboLandschaftstyp.IsLabelBold = False
        Me.cboLandschaftstyp.IsLabelVisible = True
        Me.cboLandschaftstyp.IsReadOnly = False
        Me.cboLandschaftstyp.IsResetTextOnValidate = True
        Me.cboLandschaftstyp.IsShowActiveBackColor = False
        Me.cboLandschaftstyp.IsShowAllIfOnlyOneLeft = True
        Me.cboLandschaftstyp.IsShowListToolTips = True
        Me.cboLandschaftstyp.Label = "Landschaftstyp"
        Me.cboLandschaftstyp.LabelWidth = 140
        Me.cboLandschaftstyp.ListTimerInterval = 400
        Me.cboLandschaftstyp.ListToolTipsDelay = 1000
        Me.cboLandschaftstyp.ListToolTipsPositionDelta_X = 10
        Me.cboLandschaftstyp.ListToolTipsPositionDelta_Y = 24
        Me.cboLandschaftstyp.Location = New System.Drawing.Point(9, 37)
        Me.cboLandschaftstyp.Margin = New System.Windows.Forms.Padding(1)
        Me.cboLandschaftstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboLandschaftstyp.Name = "cboLandschaftstyp"
        Me.cboLandschaftstyp.OpenPopupIfNoneLeft = True
        Me.cboLandschaftstyp.OwnerForm = Nothing
        Me.cboLandschaftstyp.PopupMinimumWidth = 300
        Me.cboLandschaftstyp.SelectOnFocus = True
        Me.cboLandschaftstyp.Size = New System.Drawing.Size(442, 21)
        Me.cboLandschaftstyp.TabIndex = 1
        Me.cboLandschaftstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboLandschaftstyp.TextBackColor = System.Drawing.Color.White
        Me.cboLandschaftstyp.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDownList
        Me.cboLandschaftstyp.Value = ""
        Me.cboLandschaftstyp.VisibleColumns = CType(resources.GetObject("cboLandschaftstyp.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'cboBetreuer
        '
        Me.cboBetreuer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBetreuer.ButtonTabStop = False
        Me.cboBetreuer.ButtonToolTip = "Betreuer auswählen"
        Me.cboBetreuer.DataTable = Nothing
        Me.cboBetreuer.DisplayMember = ""
        Me.cboBetreuer.IsButtonEnabled = True
        Me.cboBetreuer.IsLabelBold = False
        Me.cboBetreuer.IsLabelVisible = True
        Me.cboBetreuer.IsReadOnly = False
        Me.cboBetreuer.IsResetTextOnValidate = True
        Me.cboBetreuer.IsShowActiveBackColor = False
        Me.cboBetreuer.IsShowAllIfOnlyOneLeft = False
        Me.cboBetreuer.IsShowListToolTips = True
        Me.cboBetreuer.Label = "Betreuer"
        Me.cboBetreuer.LabelWidth = 140
        Me.cboBetreuer.ListTimerInterval = 400
        Me.cboBetreuer.ListToolTipsDelay = 1000
        Me.cboBetreuer.ListToolTipsPositionDelta_X = 10
        Me.cboBetreuer.ListToolTipsPositionDelta_Y = 24
        Me.cboBetreuer.Location = New System.Drawing.Point(9, 14)
        Me.cboBetreuer.Margin = New System.Windows.Forms.Padding(1)
        Me.cboBetreuer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBetreuer.Name = "cboBetreuer"
        Me.cboBetreuer.OpenPopupIfNoneLeft = True
        Me.cboBetreuer.OwnerForm = Nothing
        Me.cboBetreuer.PopupMinimumWidth = 300
        Me.cboBetreuer.SelectOnFocus = True
        Me.cboBetreuer.Size = New System.Drawing.Size(442, 21)
        Me.cboBetreuer.TabIndex = 0
        Me.cboBetreuer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBetreuer.TextBackColor = System.Drawing.Color.White
        Me.cboBetreuer.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDownList
        Me.cboBetreuer.Value = ""
        Me.cboBetreuer.VisibleColumns = CType(resources.GetObject("cboBetreuer.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'txtKastennummer
        '
        Me.txtKastennummer.AllowedChars = "0123456789"
        Me.txtKastennummer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKastennummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtKastennummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtKastennummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtKastennummer.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtKastennummer.ButtonTabStop = False
        Me.txtKastennummer.ButtonToolTip = ""
        Me.txtKastennummer.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtKastennummer.Datasource = Nothing
        Me.txtKastennummer.DisplayMember = ""
        Me.txtKastennummer.DisplayText = ""
        Me.txtKastennummer.EingabeToolTip = ""
        Me.txtKastennummer.IsButtonEnabled = True
        Me.txtKastennummer.IsButtonVisible = False
        Me.txtKastennummer.IsCheckForDistinctValues = True
        Me.txtKastennummer.IsCheckForListItems = False
        Me.txtKastennummer.IsLabelBold = False
        Me.txtKastennummer.IsLabelVisible = True
        Me.txtKastennummer.IsMultiLine = False
        Me.txtKastennummer.IsReadOnly = False
        Me.txtKastennummer.IsShowActiveBackColor = False
        Me.txtKastennummer.IsSorted = True
        Me.txtKastennummer.Label = "Kastennummer"
        Me.txtKastennummer.LabelWidth = 140
        Me.txtKastennummer.Location = New System.Drawing.Point(9, 129)
        Me.txtKastennummer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtKastennummer.MaxLength = 0
        Me.txtKastennummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtKastennummer.Name = "txtKastennummer"
        Me.txtKastennummer.OLEDBConnection = Nothing
        Me.txtKastennummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtKastennummer.SelectOnFocus = True
        Me.txtKastennummer.SelectSQL = ""
        Me.txtKastennummer.Size = New System.Drawing.Size(442, 21)
        Me.txtKastennummer.TabIndex = 5
        Me.txtKastennummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtKastennummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtKastennummer.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtKastennummer.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtKastennummer.UseSystemPasswortChar = False
        Me.txtKastennummer.Value = ""
        Me.txtKastennummer.ValueMember = ""
        '
        'txtIDOrtFFHBFN
        '
        Me.txtIDOrtFFHBFN.AllowedChars = ""
        Me.txtIDOrtFFHBFN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIDOrtFFHBFN.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIDOrtFFHBFN.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIDOrtFFHBFN.BackGroundColor = System.Drawing.Color.Empty
        Me.txtIDOrtFFHBFN.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Dropdown
        Me.txtIDOrtFFHBFN.ButtonTabStop = False
        Me.txtIDOrtFFHBFN.ButtonToolTip = "ID_Ort FFH-BfN erzeugen"
        Me.txtIDOrtFFHBFN.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Off
        Me.txtIDOrtFFHBFN.Datasource = Nothing
        Me.txtIDOrtFFHBFN.DisplayMember = ""
        Me.txtIDOrtFFHBFN.DisplayText = ""
        Me.txtIDOrtFFHBFN.EingabeToolTip = ""
        Me.txtIDOrtFFHBFN.IsButtonEnabled = True
        Me.txtIDOrtFFHBFN.IsButtonVisible = True
        Me.txtIDOrtFFHBFN.IsCheckForDistinctValues = True
        Me.txtIDOrtFFHBFN.IsCheckForListItems = False
        Me.txtIDOrtFFHBFN.IsLabelBold = False
        Me.txtIDOrtFFHBFN.IsLabelVisible = True
        Me.txtIDOrtFFHBFN.IsMultiLine = False
        Me.txtIDOrtFFHBFN.IsReadOnly = False
        Me.txtIDOrtFFHBFN.IsShowActiveBackColor = False
        Me.txtIDOrtFFHBFN.IsSorted = True
        Me.txtIDOrtFFHBFN.Label = "ID_Ort FFH-BfN"
        Me.txtIDOrtFFHBFN.LabelWidth = 120
        Me.txtIDOrtFFHBFN.Location = New System.Drawing.Point(9, 37)
        Me.txtIDOrtFFHBFN.Margin = New System.Windows.Forms.Padding(1)
        Me.txtIDOrtFFHBFN.MaxLength = 0
        Me.txtIDOrtFFHBFN.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIDOrtFFHBFN.Name = "txtIDOrtFFHBFN"
        Me.txtIDOrtFFHBFN.OLEDBConnection = Nothing
        Me.txtIDOrtFFHBFN.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtIDOrtFFHBFN.SelectOnFocus = True
        Me.txtIDOrtFFHBFN.SelectSQL = ""
        Me.txtIDOrtFFHBFN.Size = New System.Drawing.Size(442, 21)
        Me.txtIDOrtFFHBFN.TabIndex = 6
        Me.txtIDOrtFFHBFN.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIDOrtFFHBFN.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIDOrtFFHBFN.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtIDOrtFFHBFN.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Textbox
        Me.txtIDOrtFFHBFN.UseSystemPasswortChar = False
        Me.txtIDOrtFFHBFN.Value = ""
        Me.txtIDOrtFFHBFN.ValueMember = ""
        '
        'cboIDArtFFHBFN
        '
        Me.cboIDArtFFHBFN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIDArtFFHBFN.ButtonTabStop = False
        Me.cboIDArtFFHBFN.ButtonToolTip = "FFH-Art auswählen"
        Me.cboIDArtFFHBFN.DataTable = Nothing
        Me.cboIDArtFFHBFN.DisplayMember = ""
        Me.cboIDArtFFHBFN.IsButtonEnabled = True
        Me.cboIDArtFFHBFN.IsLabelBold = False
        Me.cboIDArtFFHBFN.IsLabelVisible = True
        Me.cboIDArtFFHBFN.IsReadOnly = False
        Me.cboIDArtFFHBFN.IsResetTextOnValidate = True
        Me.cboIDArtFFHBFN.IsShowActiveBackColor = False
        Me.cboIDArtFFHBFN.IsShowAllIfOnlyOneLeft = False
        Me.cboIDArtFFHBFN.IsShowListToolTips = True
        Me.cboIDArtFFHBFN.Label = "ID_Art FFH-BfN"
        Me.cboIDArtFFHBFN.LabelWidth = 120
        Me.cboIDArtFFHBFN.ListTimerInterval = 400
        Me.cboIDArtFFHBFN.ListToolTipsDelay = 1000
        Me.cboIDArtFFHBFN.ListToolTipsPositionDelta_X = 10
        Me.cboIDArtFFHBFN.ListToolTipsPositionDelta_Y = 24
        Me.cboIDArtFFHBFN.Location = New System.Drawing.Point(9, 14)
        Me.cboIDArtFFHBFN.Margin = New System.Windows.Forms.Padding(1)
        Me.cboIDArtFFHBFN.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboIDArtFFHBFN.Name = "cboIDArtFFHBFN"
        Me.cboIDArtFFHBFN.OpenPopupIfNoneLeft = True
        Me.cboIDArtFFHBFN.OwnerForm = Nothing
        Me.cboIDArtFFHBFN.PopupMinimumWidth = 300
        Me.cboIDArtFFHBFN.SelectOnFocus = True
        Me.cboIDArtFFHBFN.Size = New System.Drawing.Size(442, 21)
        Me.cboIDArtFFHBFN.TabIndex = 5
        Me.cboIDArtFFHBFN.TextActiveBackColor = System.Drawing.Color.White
        Me.cboIDArtFFHBFN.TextBackColor = System.Drawing.Color.White
        Me.cboIDArtFFHBFN.Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDownList
        Me.cboIDArtFFHBFN.Value = ""
        Me.cboIDArtFFHBFN.VisibleColumns = CType(resources.GetObject("cboIDArtFFHBFN.VisibleColumns"), System.Collections.Generic.List(Of String))
        '
        'Panel_Ortstypen
        '
        Me.Panel_Ortstypen.Controls.Add(Me.DataGrid_Ortstypen)
        Me.Panel_Ortstypen.Controls.Add(Me.HeaderOrtstypen)
        Me.Panel_Ortstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Ortstypen.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Ortstypen.Name = "Panel_Ortstypen"
        Me.Panel_Ortstypen.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel_Ortstypen.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.Panel_Ortstypen.Size = New System.Drawing.Size(464, 180)
        Me.Panel_Ortstypen.TabIndex = 22
        '
        'DataGrid_Ortstypen
        '
        Me.DataGrid_Ortstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Ortstypen.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGrid_Ortstypen.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGrid_Ortstypen.Location = New System.Drawing.Point(1, 27)
        Me.DataGrid_Ortstypen.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.DataGrid_Ortstypen.Name = "DataGrid_Ortstypen"
        Me.DataGrid_Ortstypen.RowHeadersVisible = False
        Me.DataGrid_Ortstypen.Size = New System.Drawing.Size(462, 152)
        Me.DataGrid_Ortstypen.TabIndex = 22
        '
        'HeaderOrtstypen
        '
        Me.HeaderOrtstypen.AllowButtonSpecToolTips = True
        Me.HeaderOrtstypen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAdd_Ortstyp, Me.cmdDelete_Ortstyp, Me.cmdClear_Ortstyp})
        Me.HeaderOrtstypen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderOrtstypen.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderOrtstypen.Location = New System.Drawing.Point(1, 1)
        Me.HeaderOrtstypen.Name = "HeaderOrtstypen"
        Me.HeaderOrtstypen.Size = New System.Drawing.Size(462, 26)
        Me.HeaderOrtstypen.TabIndex = 23
        Me.HeaderOrtstypen.Values.Description = ""
        Me.HeaderOrtstypen.Values.Heading = "zugeordnete Ortstypen"
        Me.HeaderOrtstypen.Values.Image = Nothing
        '
        'cmdAdd_Ortstyp
        '
        Me.cmdAdd_Ortstyp.Image = My.Resources.Resources.add
        Me.cmdAdd_Ortstyp.ToolTipTitle = "Ortstypen hinzufügen"
        Me.cmdAdd_Ortstyp.UniqueName = "3037FB8AB345405209A698C042D5E79A"
        '
        'cmdDelete_Ortstyp
        '
        Me.cmdDelete_Ortstyp.Image = My.Resources.Resources.delete
        Me.cmdDelete_Ortstyp.ToolTipTitle = "Ortstypen entfernen"
        Me.cmdDelete_Ortstyp.UniqueName = "98E6704B99F24E4633AD588074D53B14"
        '
        'cmdClear_Ortstyp
        '
        Me.cmdClear_Ortstyp.Image = My.Resources.Resources.garbage
        Me.cmdClear_Ortstyp.ToolTipTitle = "Alle Ortstypen entfernen"
        Me.cmdClear_Ortstyp.UniqueName = "68C34838F9BD4A288696E3D4AE91405A"
        '
        'Panel_ShapeData
        '
        Me.Panel_ShapeData.Controls.Add(Me.DataGrid_ShapeData)
        Me.Panel_ShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_ShapeData.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ShapeData.Name = "Panel_ShapeData"
        Me.Panel_ShapeData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.Panel_ShapeData.Size = New System.Drawing.Size(464, 180)
        Me.Panel_ShapeData.TabIndex = 0
        '
        'Panel_Main
        '
        Me.Panel_Main.Controls.Add(Me.Panel_FFH)
        Me.Panel_Main.Controls.Add(Me.Panel_Daten)
        Me.Panel_Main.Controls.Add(Me.Panel_ShapeData)
        Me.Panel_Main.Controls.Add(Me.Panel_Ortstypen)
        Me.Panel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Main.Location = New System.Drawing.Point(0, 27)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.Panel_Main.Size = New System.Drawing.Size(464, 180)
        Me.Panel_Main.TabIndex = 5
        '
        'Panel_FFH
        '
        Me.Panel_FFH.Controls.Add(Me.chkFFHZeitraum6)
        Me.Panel_FFH.Controls.Add(Me.chkFFHZeitraum5)
        Me.Panel_FFH.Controls.Add(Me.chkFFHZeitraum4)
        Me.Panel_FFH.Controls.Add(Me.chkFFHZeitraum3)
        Me.Panel_FFH.Controls.Add(Me.txtIDOrtFFHBFN)
        Me.Panel_FFH.Controls.Add(Me.cboIDArtFFHBFN)
        Me.Panel_FFH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_FFH.Location = New System.Drawing.Point(0, 0)
        Me.Panel_FFH.Name = "Panel_FFH"
        Me.Panel_FFH.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.Panel_FFH.Size = New System.Drawing.Size(464, 180)
        Me.Panel_FFH.TabIndex = 11
        '
        'chkFFHZeitraum6
        '
        Me.chkFFHZeitraum6.Location = New System.Drawing.Point(16, 148)
        Me.chkFFHZeitraum6.Name = "chkFFHZeitraum6"
        Me.chkFFHZeitraum6.Size = New System.Drawing.Size(182, 20)
        Me.chkFFHZeitraum6.TabIndex = 10
        Me.chkFFHZeitraum6.Values.Text = "Berichtszeitraum 2025 - 2030"
        '
        'chkFFHZeitraum5
        '
        Me.chkFFHZeitraum5.Location = New System.Drawing.Point(16, 122)
        Me.chkFFHZeitraum5.Name = "chkFFHZeitraum5"
        Me.chkFFHZeitraum5.Size = New System.Drawing.Size(182, 20)
        Me.chkFFHZeitraum5.TabIndex = 9
        Me.chkFFHZeitraum5.Values.Text = "Berichtszeitraum 2019 - 2024"
        '
        'chkFFHZeitraum4
        '
        Me.chkFFHZeitraum4.Location = New System.Drawing.Point(16, 96)
        Me.chkFFHZeitraum4.Name = "chkFFHZeitraum4"
        Me.chkFFHZeitraum4.Size = New System.Drawing.Size(182, 20)
        Me.chkFFHZeitraum4.TabIndex = 8
        Me.chkFFHZeitraum4.Values.Text = "Berichtszeitraum 2013 - 2018"
        '
        'chkFFHZeitraum3
        '
        Me.chkFFHZeitraum3.Location = New System.Drawing.Point(16, 70)
        Me.chkFFHZeitraum3.Name = "chkFFHZeitraum3"
        Me.chkFFHZeitraum3.Size = New System.Drawing.Size(182, 20)
        Me.chkFFHZeitraum3.TabIndex = 7
        Me.chkFFHZeitraum3.Values.Text = "Berichtszeitraum 2007 - 2012"
        '
        'ButtonLeiste
        '
        Me.ButtonLeiste.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonLeiste.Location = New System.Drawing.Point(0, 0)
        Me.ButtonLeiste.MaximumSize = New System.Drawing.Size(2000, 27)
        Me.ButtonLeiste.MinimumSize = New System.Drawing.Size(25, 27)
        Me.ButtonLeiste.Name = "ButtonLeiste"
        Me.ButtonLeiste.Size = New System.Drawing.Size(464, 27)
        Me.ButtonLeiste.TabIndex = 6
        '
        'Gebiete_Data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel_Main)
        Me.Controls.Add(Me.ButtonLeiste)
        Me.Name = "Gebiete_Data"
        Me.Size = New System.Drawing.Size(464, 207)
        CType(Me.DataGrid_ShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel_Daten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Daten.ResumeLayout(False)
        CType(Me.Panel_Ortstypen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Ortstypen.ResumeLayout(False)
        Me.Panel_Ortstypen.PerformLayout()
        CType(Me.DataGrid_Ortstypen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel_ShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_ShapeData.ResumeLayout(False)
        CType(Me.Panel_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Main.ResumeLayout(False)
        CType(Me.Panel_FFH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_FFH.ResumeLayout(False)
        Me.Panel_FFH.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents DataGrid_ShapeData As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Panel_Daten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Ortstypen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtKastennummer As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents DataGrid_Ortstypen As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents Panel_ShapeData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Main As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ButtonLeiste As NORNERIO.Standard.Controls.ButtonLeisteStyle
    Friend WithEvents cboBetreuer As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents cboKastentyp As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents cboGewaessertyp As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents cboLandschaftstyp As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Private WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents cboIDArtFFHBFN As NORNERIO.Standard.Controls.FilterTextBoxStyle
    Friend WithEvents txtIDOrtFFHBFN As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents Panel_FFH As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkFFHZeitraum6 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFFHZeitraum5 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFFHZeitraum4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkFFHZeitraum3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtGewaesser As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents HeaderOrtstypen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAdd_Ortstyp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDelete_Ortstyp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClear_Ortstyp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
