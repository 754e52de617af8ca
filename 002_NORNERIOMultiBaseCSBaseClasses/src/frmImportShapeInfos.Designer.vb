<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportShapeInfos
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtDetailFieldName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDataBaseFilter = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtPraefix = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkReplaceInfos = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtDataBaseField = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboEPSGShape = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.txtShapeField = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.HeaderMap = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtDetailFieldName)
        Me.KryptonPanel1.Controls.Add(Me.txtDataBaseFilter)
        Me.KryptonPanel1.Controls.Add(Me.txtPraefix)
        Me.KryptonPanel1.Controls.Add(Me.chkReplaceInfos)
        Me.KryptonPanel1.Controls.Add(Me.txtDataBaseField)
        Me.KryptonPanel1.Controls.Add(Me.cboEPSGShape)
        Me.KryptonPanel1.Controls.Add(Me.txtShapeField)
        Me.KryptonPanel1.Controls.Add(Me.txtShapeFile)
        Me.KryptonPanel1.Controls.Add(Me.HeaderMap)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(502, 327)
        Me.KryptonPanel1.TabIndex = 3
        '
        'txtDetailFieldName
        '
        Me.txtDetailFieldName.AllowedChars = ""
        Me.txtDetailFieldName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDetailFieldName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDetailFieldName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDetailFieldName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDetailFieldName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDetailFieldName.ButtonTabStop = False
        Me.txtDetailFieldName.ButtonToolTip = ""
        Me.txtDetailFieldName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDetailFieldName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDetailFieldName.ContextMenuInt = Nothing
        Me.txtDetailFieldName.DisplayMember = ""
        Me.txtDetailFieldName.DisplayText = ""
        Me.txtDetailFieldName.DropDownWidth = 80
        Me.txtDetailFieldName.EingabeToolTip = ""
        Me.txtDetailFieldName.Einheit = "Label1"
        Me.txtDetailFieldName.EinheitWidth = 30
        Me.txtDetailFieldName.ForeColor = System.Drawing.Color.Coral
        Me.txtDetailFieldName.IsButtonEnabled = True
        Me.txtDetailFieldName.IsButtonVisible = False
        Me.txtDetailFieldName.IsCheckForDistinctValues = True
        Me.txtDetailFieldName.IsCheckForListItems = False
        Me.txtDetailFieldName.IsDisableEvents = False
        Me.txtDetailFieldName.IsEinheitVisible = False
        Me.txtDetailFieldName.IsLabelBold = False
        Me.txtDetailFieldName.IsLabelVisible = True
        Me.txtDetailFieldName.IsMultiLine = False
        Me.txtDetailFieldName.IsReadOnly = False
        Me.txtDetailFieldName.IsShowActiveBackColor = False
        Me.txtDetailFieldName.IsShowReadOnlyBackColor = True
        Me.txtDetailFieldName.IsSorted = True
        Me.txtDetailFieldName.IsUseAdjustWidthComboBox = True
        Me.txtDetailFieldName.Label = "Zusatzfeldname"
        Me.txtDetailFieldName.LabelWidth = 120
        Me.txtDetailFieldName.Location = New System.Drawing.Point(12, 244)
        Me.txtDetailFieldName.MaxLength = 0
        Me.txtDetailFieldName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDetailFieldName.Name = "txtDetailFieldName"
        Me.txtDetailFieldName.OLEDBConnection = Nothing
        Me.txtDetailFieldName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDetailFieldName.SelectOnFocus = True
        Me.txtDetailFieldName.SelectSQL = ""
        Me.txtDetailFieldName.Size = New System.Drawing.Size(478, 21)
        Me.txtDetailFieldName.TabIndex = 5
        Me.txtDetailFieldName.TagExt = Nothing
        Me.txtDetailFieldName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDetailFieldName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDetailFieldName.TextBackColor = System.Drawing.Color.White
        Me.txtDetailFieldName.TextColor = System.Drawing.Color.Black
        Me.txtDetailFieldName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDetailFieldName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDetailFieldName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDetailFieldName.Value = ""
        Me.txtDetailFieldName.ValueMember = ""
        '
        'txtDataBaseFilter
        '
        Me.txtDataBaseFilter.AllowedChars = ""
        Me.txtDataBaseFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataBaseFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDataBaseFilter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDataBaseFilter.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDataBaseFilter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDataBaseFilter.ButtonTabStop = False
        Me.txtDataBaseFilter.ButtonToolTip = ""
        Me.txtDataBaseFilter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDataBaseFilter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDataBaseFilter.ContextMenuInt = Nothing
        Me.txtDataBaseFilter.DisplayMember = ""
        Me.txtDataBaseFilter.DisplayText = ""
        Me.txtDataBaseFilter.DropDownWidth = 80
        Me.txtDataBaseFilter.EingabeToolTip = ""
        Me.txtDataBaseFilter.Einheit = "Label1"
        Me.txtDataBaseFilter.EinheitWidth = 30
        Me.txtDataBaseFilter.ForeColor = System.Drawing.Color.Coral
        Me.txtDataBaseFilter.IsButtonEnabled = True
        Me.txtDataBaseFilter.IsButtonVisible = False
        Me.txtDataBaseFilter.IsCheckForDistinctValues = True
        Me.txtDataBaseFilter.IsCheckForListItems = False
        Me.txtDataBaseFilter.IsDisableEvents = False
        Me.txtDataBaseFilter.IsEinheitVisible = False
        Me.txtDataBaseFilter.IsLabelBold = False
        Me.txtDataBaseFilter.IsLabelVisible = True
        Me.txtDataBaseFilter.IsMultiLine = True
        Me.txtDataBaseFilter.IsReadOnly = False
        Me.txtDataBaseFilter.IsShowActiveBackColor = False
        Me.txtDataBaseFilter.IsShowReadOnlyBackColor = True
        Me.txtDataBaseFilter.IsSorted = True
        Me.txtDataBaseFilter.IsUseAdjustWidthComboBox = True
        Me.txtDataBaseFilter.Label = "Datenbank-Filter"
        Me.txtDataBaseFilter.LabelWidth = 120
        Me.txtDataBaseFilter.Location = New System.Drawing.Point(12, 129)
        Me.txtDataBaseFilter.MaxLength = 0
        Me.txtDataBaseFilter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDataBaseFilter.Name = "txtDataBaseFilter"
        Me.txtDataBaseFilter.OLEDBConnection = Nothing
        Me.txtDataBaseFilter.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDataBaseFilter.SelectOnFocus = True
        Me.txtDataBaseFilter.SelectSQL = ""
        Me.txtDataBaseFilter.Size = New System.Drawing.Size(478, 82)
        Me.txtDataBaseFilter.TabIndex = 3
        Me.txtDataBaseFilter.TagExt = Nothing
        Me.txtDataBaseFilter.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDataBaseFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDataBaseFilter.TextBackColor = System.Drawing.Color.White
        Me.txtDataBaseFilter.TextColor = System.Drawing.Color.Black
        Me.txtDataBaseFilter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDataBaseFilter.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDataBaseFilter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDataBaseFilter.Value = ""
        Me.txtDataBaseFilter.ValueMember = ""
        '
        'txtPraefix
        '
        Me.txtPraefix.AllowedChars = ""
        Me.txtPraefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPraefix.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPraefix.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPraefix.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPraefix.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPraefix.ButtonTabStop = False
        Me.txtPraefix.ButtonToolTip = ""
        Me.txtPraefix.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPraefix.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtPraefix.ContextMenuInt = Nothing
        Me.txtPraefix.DisplayMember = ""
        Me.txtPraefix.DisplayText = ""
        Me.txtPraefix.DropDownWidth = 80
        Me.txtPraefix.EingabeToolTip = ""
        Me.txtPraefix.Einheit = "Label1"
        Me.txtPraefix.EinheitWidth = 30
        Me.txtPraefix.ForeColor = System.Drawing.Color.Coral
        Me.txtPraefix.IsButtonEnabled = True
        Me.txtPraefix.IsButtonVisible = False
        Me.txtPraefix.IsCheckForDistinctValues = True
        Me.txtPraefix.IsCheckForListItems = False
        Me.txtPraefix.IsDisableEvents = False
        Me.txtPraefix.IsEinheitVisible = False
        Me.txtPraefix.IsLabelBold = False
        Me.txtPraefix.IsLabelVisible = True
        Me.txtPraefix.IsMultiLine = False
        Me.txtPraefix.IsReadOnly = False
        Me.txtPraefix.IsShowActiveBackColor = False
        Me.txtPraefix.IsShowReadOnlyBackColor = True
        Me.txtPraefix.IsSorted = True
        Me.txtPraefix.IsUseAdjustWidthComboBox = True
        Me.txtPraefix.Label = "Präfix"
        Me.txtPraefix.LabelWidth = 120
        Me.txtPraefix.Location = New System.Drawing.Point(12, 271)
        Me.txtPraefix.MaxLength = 0
        Me.txtPraefix.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPraefix.Name = "txtPraefix"
        Me.txtPraefix.OLEDBConnection = Nothing
        Me.txtPraefix.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPraefix.SelectOnFocus = True
        Me.txtPraefix.SelectSQL = ""
        Me.txtPraefix.Size = New System.Drawing.Size(478, 21)
        Me.txtPraefix.TabIndex = 6
        Me.txtPraefix.TagExt = Nothing
        Me.txtPraefix.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPraefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPraefix.TextBackColor = System.Drawing.Color.White
        Me.txtPraefix.TextColor = System.Drawing.Color.Black
        Me.txtPraefix.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPraefix.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPraefix.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPraefix.Value = ""
        Me.txtPraefix.ValueMember = ""
        '
        'chkReplaceInfos
        '
        Me.chkReplaceInfos.Location = New System.Drawing.Point(131, 298)
        Me.chkReplaceInfos.Name = "chkReplaceInfos"
        Me.chkReplaceInfos.Size = New System.Drawing.Size(207, 20)
        Me.chkReplaceInfos.TabIndex = 7
        Me.chkReplaceInfos.Values.Text = "Vorhandene Information ersetzen"
        '
        'txtDataBaseField
        '
        Me.txtDataBaseField.AllowedChars = ""
        Me.txtDataBaseField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataBaseField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDataBaseField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDataBaseField.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDataBaseField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDataBaseField.ButtonTabStop = False
        Me.txtDataBaseField.ButtonToolTip = ""
        Me.txtDataBaseField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDataBaseField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDataBaseField.ContextMenuInt = Nothing
        Me.txtDataBaseField.DisplayMember = ""
        Me.txtDataBaseField.DisplayText = ""
        Me.txtDataBaseField.DropDownWidth = 80
        Me.txtDataBaseField.EingabeToolTip = ""
        Me.txtDataBaseField.Einheit = "Label1"
        Me.txtDataBaseField.EinheitWidth = 30
        Me.txtDataBaseField.ForeColor = System.Drawing.Color.Coral
        Me.txtDataBaseField.IsButtonEnabled = True
        Me.txtDataBaseField.IsButtonVisible = False
        Me.txtDataBaseField.IsCheckForDistinctValues = True
        Me.txtDataBaseField.IsCheckForListItems = False
        Me.txtDataBaseField.IsDisableEvents = False
        Me.txtDataBaseField.IsEinheitVisible = False
        Me.txtDataBaseField.IsLabelBold = False
        Me.txtDataBaseField.IsLabelVisible = True
        Me.txtDataBaseField.IsMultiLine = False
        Me.txtDataBaseField.IsReadOnly = False
        Me.txtDataBaseField.IsShowActiveBackColor = False
        Me.txtDataBaseField.IsShowReadOnlyBackColor = True
        Me.txtDataBaseField.IsSorted = True
        Me.txtDataBaseField.IsUseAdjustWidthComboBox = True
        Me.txtDataBaseField.Label = "Datenbankfeld"
        Me.txtDataBaseField.LabelWidth = 120
        Me.txtDataBaseField.Location = New System.Drawing.Point(12, 217)
        Me.txtDataBaseField.MaxLength = 0
        Me.txtDataBaseField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDataBaseField.Name = "txtDataBaseField"
        Me.txtDataBaseField.OLEDBConnection = Nothing
        Me.txtDataBaseField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDataBaseField.SelectOnFocus = True
        Me.txtDataBaseField.SelectSQL = ""
        Me.txtDataBaseField.Size = New System.Drawing.Size(478, 21)
        Me.txtDataBaseField.TabIndex = 4
        Me.txtDataBaseField.TagExt = Nothing
        Me.txtDataBaseField.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDataBaseField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDataBaseField.TextBackColor = System.Drawing.Color.White
        Me.txtDataBaseField.TextColor = System.Drawing.Color.Black
        Me.txtDataBaseField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDataBaseField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDataBaseField.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDataBaseField.Value = ""
        Me.txtDataBaseField.ValueMember = ""
        '
        'cboEPSGShape
        '
        Me.cboEPSGShape.AllowedSystems = ""
        Me.cboEPSGShape.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
        Me.cboEPSGShape.IsLabelBold = False
        Me.cboEPSGShape.IsLabelVisible = True
        Me.cboEPSGShape.Label = "Referenzsystem"
        Me.cboEPSGShape.LabelWidth = 120
        Me.cboEPSGShape.Location = New System.Drawing.Point(12, 74)
        Me.cboEPSGShape.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSGShape.Name = "cboEPSGShape"
        Me.cboEPSGShape.NotAllowedSystems = ""
        Me.cboEPSGShape.Size = New System.Drawing.Size(478, 21)
        Me.cboEPSGShape.TabIndex = 1
        '
        'txtShapeField
        '
        Me.txtShapeField.AllowedChars = ""
        Me.txtShapeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeField.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeField.ButtonTabStop = False
        Me.txtShapeField.ButtonToolTip = ""
        Me.txtShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeField.ContextMenuInt = Nothing
        Me.txtShapeField.DisplayMember = ""
        Me.txtShapeField.DisplayText = ""
        Me.txtShapeField.DropDownWidth = 80
        Me.txtShapeField.EingabeToolTip = ""
        Me.txtShapeField.Einheit = "Label1"
        Me.txtShapeField.EinheitWidth = 30
        Me.txtShapeField.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeField.IsButtonEnabled = True
        Me.txtShapeField.IsButtonVisible = False
        Me.txtShapeField.IsCheckForDistinctValues = True
        Me.txtShapeField.IsCheckForListItems = False
        Me.txtShapeField.IsDisableEvents = False
        Me.txtShapeField.IsEinheitVisible = False
        Me.txtShapeField.IsLabelBold = False
        Me.txtShapeField.IsLabelVisible = True
        Me.txtShapeField.IsMultiLine = False
        Me.txtShapeField.IsReadOnly = False
        Me.txtShapeField.IsShowActiveBackColor = False
        Me.txtShapeField.IsShowReadOnlyBackColor = True
        Me.txtShapeField.IsSorted = True
        Me.txtShapeField.IsUseAdjustWidthComboBox = True
        Me.txtShapeField.Label = "Attributfeld"
        Me.txtShapeField.LabelWidth = 120
        Me.txtShapeField.Location = New System.Drawing.Point(12, 102)
        Me.txtShapeField.MaxLength = 0
        Me.txtShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeField.Name = "txtShapeField"
        Me.txtShapeField.OLEDBConnection = Nothing
        Me.txtShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeField.SelectOnFocus = True
        Me.txtShapeField.SelectSQL = ""
        Me.txtShapeField.Size = New System.Drawing.Size(478, 21)
        Me.txtShapeField.TabIndex = 2
        Me.txtShapeField.TagExt = Nothing
        Me.txtShapeField.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeField.TextBackColor = System.Drawing.Color.White
        Me.txtShapeField.TextColor = System.Drawing.Color.Black
        Me.txtShapeField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtShapeField.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeField.Value = ""
        Me.txtShapeField.ValueMember = ""
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonTabStop = False
        Me.txtShapeFile.ButtonToolTip = "Shape Datei öffnen ..."
        Me.txtShapeFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeFile.ContextMenuInt = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.DropDownWidth = 80
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.Einheit = "Label1"
        Me.txtShapeFile.EinheitWidth = 30
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = True
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsDisableEvents = False
        Me.txtShapeFile.IsEinheitVisible = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = True
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = True
        Me.txtShapeFile.IsShowActiveBackColor = False
        Me.txtShapeFile.IsShowReadOnlyBackColor = True
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.IsUseAdjustWidthComboBox = True
        Me.txtShapeFile.Label = "Shapedatei"
        Me.txtShapeFile.LabelWidth = 120
        Me.txtShapeFile.Location = New System.Drawing.Point(12, 46)
        Me.txtShapeFile.MaxLength = 10
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(478, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'HeaderMap
        '
        Me.HeaderMap.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMap.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMap.Name = "HeaderMap"
        Me.HeaderMap.Size = New System.Drawing.Size(502, 31)
        Me.HeaderMap.TabIndex = 5
        Me.HeaderMap.Values.Description = ""
        Me.HeaderMap.Values.Heading = "Shape-Datei Informationen importieren"
        Me.HeaderMap.Values.Image = Nothing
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 327)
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
        Me.FormFooter.Size = New System.Drawing.Size(502, 38)
        Me.FormFooter.TabIndex = 4
        '
        'frmImportShapeInfos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(502, 365)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportShapeInfos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtPraefix As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkReplaceInfos As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtDataBaseField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboEPSGShape As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents txtShapeField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents HeaderMap As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtDataBaseFilter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDetailFieldName As NORNERIO.Standard.Controls.Eingabe
End Class
