<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchShapeItem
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
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLayerName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtShapeField = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFieldValue = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboEPSGShape = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.chkAllShapeItems = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1,System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2,System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = true
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowMap})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(785, 31)
        Me.Header.TabIndex = 1
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Element auswählen"
        Me.Header.Values.Image = Nothing
        '
        'cmdShowMap
        '
        Me.cmdShowMap.ToolTipTitle = "Karte anzeigen"
        Me.cmdShowMap.UniqueName = "a4ae81b5afd745b7a30396997754c405"
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = true
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = false
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = true
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = true
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = true
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = false
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = false
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 208)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = true
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = true
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = false
        Me.FormFooter.Size = New System.Drawing.Size(785, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.SplitterMain)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel.Size = New System.Drawing.Size(785, 177)
        Me.KryptonPanel.TabIndex = 3
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.txtShapeFile)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtLayerName)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtShapeField)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtFieldValue)
        Me.SplitterMain.Panel1.Controls.Add(Me.cboEPSGShape)
        Me.SplitterMain.Panel1.Controls.Add(Me.chkAllShapeItems)
        Me.SplitterMain.Panel1.PanelBackStyle =ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.GMapViewer)
        Me.SplitterMain.Panel2.PanelBackStyle =ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Size = New System.Drawing.Size(785, 177)
        Me.SplitterMain.SplitterDistance = 549
        Me.SplitterMain.TabIndex = 7
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Anchor =  CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonImageUser = Nothing
        Me.txtShapeFile.ButtonTabStop = false
        Me.txtShapeFile.ButtonToolTip = "Shape Datei öffnen ..."
        Me.txtShapeFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtShapeFile.ContextMenuInt = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.DropDownWidth = 80
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.Einheit = "Label1"
        Me.txtShapeFile.EinheitWidth = 30
        Me.txtShapeFile.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeFile.FileDialog_FilterIndex = 1
        Me.txtShapeFile.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeFile.FileDialog_ShowNewFolderButton = true
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = true
        Me.txtShapeFile.IsButtonVisible = true
        Me.txtShapeFile.IsCheckForDistinctValues = true
        Me.txtShapeFile.IsCheckForListItems = false
        Me.txtShapeFile.IsDisableEvents = false
        Me.txtShapeFile.IsEinheitVisible = false
        Me.txtShapeFile.IsLabelBold = false
        Me.txtShapeFile.IsLabelVisible = true
        Me.txtShapeFile.IsMultiLine = false
        Me.txtShapeFile.IsReadOnly = true
        Me.txtShapeFile.IsShowActiveBackColor = false
        Me.txtShapeFile.IsShowReadOnlyBackColor = true
        Me.txtShapeFile.IsSorted = true
        Me.txtShapeFile.IsUseAdjustWidthComboBox = true
        Me.txtShapeFile.Label = "Dateipfad"
        Me.txtShapeFile.LabelWidth = 130
        Me.txtShapeFile.Location = New System.Drawing.Point(12, 11)
        Me.txtShapeFile.MaxLength = 10
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = true
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(522, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextBorderColor = Nothing
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'txtLayerName
        '
        Me.txtLayerName.AllowedChars = ""
        Me.txtLayerName.Anchor =  CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtLayerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLayerName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLayerName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLayerName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLayerName.ButtonImageUser = Nothing
        Me.txtLayerName.ButtonTabStop = false
        Me.txtLayerName.ButtonToolTip = ""
        Me.txtLayerName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLayerName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLayerName.ContextMenuInt = Nothing
        Me.txtLayerName.DisplayMember = ""
        Me.txtLayerName.DisplayText = ""
        Me.txtLayerName.DropDownWidth = 80
        Me.txtLayerName.EingabeToolTip = ""
        Me.txtLayerName.Einheit = "Label1"
        Me.txtLayerName.EinheitWidth = 30
        Me.txtLayerName.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLayerName.FileDialog_FilterIndex = 1
        Me.txtLayerName.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLayerName.FileDialog_ShowNewFolderButton = true
        Me.txtLayerName.ForeColor = System.Drawing.Color.Coral
        Me.txtLayerName.IsButtonEnabled = true
        Me.txtLayerName.IsButtonVisible = false
        Me.txtLayerName.IsCheckForDistinctValues = true
        Me.txtLayerName.IsCheckForListItems = false
        Me.txtLayerName.IsDisableEvents = false
        Me.txtLayerName.IsEinheitVisible = false
        Me.txtLayerName.IsLabelBold = false
        Me.txtLayerName.IsLabelVisible = true
        Me.txtLayerName.IsMultiLine = false
        Me.txtLayerName.IsReadOnly = false
        Me.txtLayerName.IsShowActiveBackColor = false
        Me.txtLayerName.IsShowReadOnlyBackColor = true
        Me.txtLayerName.IsSorted = true
        Me.txtLayerName.IsUseAdjustWidthComboBox = true
        Me.txtLayerName.Label = "Layer (Geo-Package)"
        Me.txtLayerName.LabelWidth = 130
        Me.txtLayerName.Location = New System.Drawing.Point(12, 38)
        Me.txtLayerName.MaxLength = 0
        Me.txtLayerName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.OLEDBConnection = Nothing
        Me.txtLayerName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLayerName.SelectOnFocus = true
        Me.txtLayerName.SelectSQL = ""
        Me.txtLayerName.Size = New System.Drawing.Size(522, 21)
        Me.txtLayerName.TabIndex = 1
        Me.txtLayerName.TagExt = Nothing
        Me.txtLayerName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLayerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLayerName.TextBackColor = System.Drawing.Color.White
        Me.txtLayerName.TextBorderColor = Nothing
        Me.txtLayerName.TextColor = System.Drawing.Color.Black
        Me.txtLayerName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtLayerName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLayerName.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtLayerName.Value = ""
        Me.txtLayerName.ValueMember = ""
        '
        'txtShapeField
        '
        Me.txtShapeField.AllowedChars = ""
        Me.txtShapeField.Anchor =  CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeField.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeField.ButtonImageUser = Nothing
        Me.txtShapeField.ButtonTabStop = false
        Me.txtShapeField.ButtonToolTip = ""
        Me.txtShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtShapeField.ContextMenuInt = Nothing
        Me.txtShapeField.DisplayMember = ""
        Me.txtShapeField.DisplayText = ""
        Me.txtShapeField.DropDownWidth = 80
        Me.txtShapeField.EingabeToolTip = ""
        Me.txtShapeField.Einheit = "Label1"
        Me.txtShapeField.EinheitWidth = 30
        Me.txtShapeField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtShapeField.FileDialog_FilterIndex = 1
        Me.txtShapeField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtShapeField.FileDialog_ShowNewFolderButton = true
        Me.txtShapeField.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeField.IsButtonEnabled = true
        Me.txtShapeField.IsButtonVisible = false
        Me.txtShapeField.IsCheckForDistinctValues = true
        Me.txtShapeField.IsCheckForListItems = false
        Me.txtShapeField.IsDisableEvents = false
        Me.txtShapeField.IsEinheitVisible = false
        Me.txtShapeField.IsLabelBold = false
        Me.txtShapeField.IsLabelVisible = true
        Me.txtShapeField.IsMultiLine = false
        Me.txtShapeField.IsReadOnly = false
        Me.txtShapeField.IsShowActiveBackColor = false
        Me.txtShapeField.IsShowReadOnlyBackColor = true
        Me.txtShapeField.IsSorted = true
        Me.txtShapeField.IsUseAdjustWidthComboBox = true
        Me.txtShapeField.Label = "Attributfeld"
        Me.txtShapeField.LabelWidth = 130
        Me.txtShapeField.Location = New System.Drawing.Point(12, 92)
        Me.txtShapeField.MaxLength = 0
        Me.txtShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeField.Name = "txtShapeField"
        Me.txtShapeField.OLEDBConnection = Nothing
        Me.txtShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeField.SelectOnFocus = true
        Me.txtShapeField.SelectSQL = ""
        Me.txtShapeField.Size = New System.Drawing.Size(522, 21)
        Me.txtShapeField.TabIndex = 3
        Me.txtShapeField.TagExt = Nothing
        Me.txtShapeField.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeField.TextBackColor = System.Drawing.Color.White
        Me.txtShapeField.TextBorderColor = Nothing
        Me.txtShapeField.TextColor = System.Drawing.Color.Black
        Me.txtShapeField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtShapeField.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtShapeField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtShapeField.Value = ""
        Me.txtShapeField.ValueMember = ""
        '
        'txtFieldValue
        '
        Me.txtFieldValue.AllowedChars = ""
        Me.txtFieldValue.Anchor =  CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtFieldValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFieldValue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFieldValue.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFieldValue.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFieldValue.ButtonImageUser = Nothing
        Me.txtFieldValue.ButtonTabStop = false
        Me.txtFieldValue.ButtonToolTip = ""
        Me.txtFieldValue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFieldValue.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFieldValue.ContextMenuInt = Nothing
        Me.txtFieldValue.DisplayMember = ""
        Me.txtFieldValue.DisplayText = ""
        Me.txtFieldValue.DropDownWidth = 80
        Me.txtFieldValue.EingabeToolTip = ""
        Me.txtFieldValue.Einheit = "Label1"
        Me.txtFieldValue.EinheitWidth = 30
        Me.txtFieldValue.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFieldValue.FileDialog_FilterIndex = 1
        Me.txtFieldValue.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFieldValue.FileDialog_ShowNewFolderButton = true
        Me.txtFieldValue.ForeColor = System.Drawing.Color.Coral
        Me.txtFieldValue.IsButtonEnabled = true
        Me.txtFieldValue.IsButtonVisible = false
        Me.txtFieldValue.IsCheckForDistinctValues = true
        Me.txtFieldValue.IsCheckForListItems = false
        Me.txtFieldValue.IsDisableEvents = false
        Me.txtFieldValue.IsEinheitVisible = false
        Me.txtFieldValue.IsLabelBold = false
        Me.txtFieldValue.IsLabelVisible = true
        Me.txtFieldValue.IsMultiLine = false
        Me.txtFieldValue.IsReadOnly = false
        Me.txtFieldValue.IsShowActiveBackColor = false
        Me.txtFieldValue.IsShowReadOnlyBackColor = true
        Me.txtFieldValue.IsSorted = true
        Me.txtFieldValue.IsUseAdjustWidthComboBox = true
        Me.txtFieldValue.Label = "Attributwert"
        Me.txtFieldValue.LabelWidth = 130
        Me.txtFieldValue.Location = New System.Drawing.Point(12, 119)
        Me.txtFieldValue.MaxLength = 0
        Me.txtFieldValue.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.OLEDBConnection = Nothing
        Me.txtFieldValue.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFieldValue.SelectOnFocus = true
        Me.txtFieldValue.SelectSQL = ""
        Me.txtFieldValue.Size = New System.Drawing.Size(522, 21)
        Me.txtFieldValue.TabIndex = 4
        Me.txtFieldValue.TagExt = Nothing
        Me.txtFieldValue.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFieldValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFieldValue.TextBackColor = System.Drawing.Color.White
        Me.txtFieldValue.TextBorderColor = Nothing
        Me.txtFieldValue.TextColor = System.Drawing.Color.Black
        Me.txtFieldValue.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtFieldValue.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFieldValue.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.txtFieldValue.Value = ""
        Me.txtFieldValue.ValueMember = ""
        '
        'cboEPSGShape
        '
        Me.cboEPSGShape.AllowedSystems = ""
        Me.cboEPSGShape.Anchor =  CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Me.cboEPSGShape.IsLabelBold = false
        Me.cboEPSGShape.IsLabelVisible = true
        Me.cboEPSGShape.IsReadOnly = false
        Me.cboEPSGShape.IsShowActiveBackColor = false
        Me.cboEPSGShape.IsShowReadOnlyBackColor = true
        Me.cboEPSGShape.Label = "Referenzsystem"
        Me.cboEPSGShape.LabelWidth = 130
        Me.cboEPSGShape.Location = New System.Drawing.Point(12, 65)
        Me.cboEPSGShape.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSGShape.Name = "cboEPSGShape"
        Me.cboEPSGShape.NotAllowedSystems = ""
        Me.cboEPSGShape.Size = New System.Drawing.Size(522, 21)
        Me.cboEPSGShape.TabIndex = 2
        Me.cboEPSGShape.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEPSGShape.TextBackColor = System.Drawing.Color.White
        Me.cboEPSGShape.TextBorderColor = Nothing
        Me.cboEPSGShape.TextColor = System.Drawing.Color.Black
        Me.cboEPSGShape.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboEPSGShape.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'chkAllShapeItems
        '
        Me.chkAllShapeItems.Location = New System.Drawing.Point(143, 146)
        Me.chkAllShapeItems.Name = "chkAllShapeItems"
        Me.chkAllShapeItems.Size = New System.Drawing.Size(229, 20)
        Me.chkAllShapeItems.TabIndex = 5
        Me.chkAllShapeItems.Values.Text = "Alle enthaltenen Elemente verwenden"
        '
        'GMapViewer
        '
        Me.GMapViewer.AllowNoBackgroundMap = true
        Me.GMapViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapViewer.FundpunktName = ""
        Me.GMapViewer.IsShowButtonDrawPolygonFill = true
        Me.GMapViewer.IsShowButtonSelectItems = false
        Me.GMapViewer.IsShowButtonVectorVisible = true
        Me.GMapViewer.IsShowButtonZoomToFundpunkt = true
        Me.GMapViewer.IsShowButtonZoomToGeometries = true
        Me.GMapViewer.IsShowKachelgrenzen = false
        Me.GMapViewer.IsShowNoMapImage = true
        Me.GMapViewer.IsShowRaster = false
        Me.GMapViewer.IsShowToolTips = false
        Me.GMapViewer.Location = New System.Drawing.Point(0, 0)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(231, 177)
        Me.GMapViewer.StatusBarVisible = false
        Me.GMapViewer.TabIndex = 6
        Me.GMapViewer.TabStop = false
        Me.GMapViewer.ToolBarVisible = true
        '
        'frmSearchShapeItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 246)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmSearchShapeItem"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(false)
        CType(Me.SplitterMain.Panel1,System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(false)
        Me.SplitterMain.Panel1.PerformLayout
        CType(Me.SplitterMain.Panel2,System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(false)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtFieldValue As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtShapeField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboEPSGShape As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents chkAllShapeItems As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtLayerName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents cmdShowMap As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
