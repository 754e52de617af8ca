<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlAnsicht
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
    Me.PanelMain = New System.Windows.Forms.Panel()
    Me.GroupPanel = New System.Windows.Forms.Panel()
    Me.chkShowGeoItemsOther = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowGeoItemsNaturraum = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowGeoItemsAdministrative = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    Me.chkShowRegionen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowShapeData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowFFHMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowTimeLine = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowGefaehrdungKonfliktMassnahme = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.lblFrozenColumns = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.cboListFrozenColumns = New NORNERIO.Standard.Controls.Eingabe()
    Me.chkShowHabitat = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.lblItemFont = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.cboListItemFont = New NORNERIO.Standard.Controls.Eingabe()
    Me.lblItemSize = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.cboListItemSize = New NORNERIO.Standard.Controls.Eingabe()
    Me.cboRaster = New NORNERIO.Standard.Controls.Eingabe()
    Me.lblRaster = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.cboNotation = New NORNERIO.Standard.Controls.Eingabe()
    Me.lblNotation = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    Me.chkDisplayDisabledOrteTreeList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkDisplayDisabledOrteTree = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    Me.chkExcludeAddInData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkAntwortzeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkPflichtfelderHervorheben = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
    Me.cboVisualTheme = New NORNERIO.Standard.Controls.Eingabe()
    Me.lblEPSG = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.lblVisualTheme = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    Me.chkShowOrteUndGebieteIcon = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    Me.chkMarkActiveControl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShowRLStand = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.PanelMain.SuspendLayout()
    Me.GroupPanel.SuspendLayout()
    Me.SuspendLayout()
    '
    'PanelMain
    '
    Me.PanelMain.AutoScroll = True
    Me.PanelMain.Controls.Add(Me.GroupPanel)
    Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelMain.Location = New System.Drawing.Point(0, 0)
    Me.PanelMain.Name = "PanelMain"
    Me.PanelMain.Size = New System.Drawing.Size(583, 926)
    Me.PanelMain.TabIndex = 19
    '
    'GroupPanel
    '
    Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupPanel.Controls.Add(Me.chkShowRLStand)
    Me.GroupPanel.Controls.Add(Me.chkShowGeoItemsOther)
    Me.GroupPanel.Controls.Add(Me.chkShowGeoItemsNaturraum)
    Me.GroupPanel.Controls.Add(Me.chkShowGeoItemsAdministrative)
    Me.GroupPanel.Controls.Add(Me.KryptonHeader1)
    Me.GroupPanel.Controls.Add(Me.chkShowRegionen)
    Me.GroupPanel.Controls.Add(Me.chkShowShapeData)
    Me.GroupPanel.Controls.Add(Me.chkShowFFHMonitoring)
    Me.GroupPanel.Controls.Add(Me.chkShowTimeLine)
    Me.GroupPanel.Controls.Add(Me.chkShowGefaehrdungKonfliktMassnahme)
    Me.GroupPanel.Controls.Add(Me.lblFrozenColumns)
    Me.GroupPanel.Controls.Add(Me.cboListFrozenColumns)
    Me.GroupPanel.Controls.Add(Me.chkShowHabitat)
    Me.GroupPanel.Controls.Add(Me.lblItemFont)
    Me.GroupPanel.Controls.Add(Me.cboListItemFont)
    Me.GroupPanel.Controls.Add(Me.lblItemSize)
    Me.GroupPanel.Controls.Add(Me.cboListItemSize)
    Me.GroupPanel.Controls.Add(Me.cboRaster)
    Me.GroupPanel.Controls.Add(Me.lblRaster)
    Me.GroupPanel.Controls.Add(Me.cboNotation)
    Me.GroupPanel.Controls.Add(Me.lblNotation)
    Me.GroupPanel.Controls.Add(Me.Header1)
    Me.GroupPanel.Controls.Add(Me.chkDisplayDisabledOrteTreeList)
    Me.GroupPanel.Controls.Add(Me.chkDisplayDisabledOrteTree)
    Me.GroupPanel.Controls.Add(Me.Header3)
    Me.GroupPanel.Controls.Add(Me.chkExcludeAddInData)
    Me.GroupPanel.Controls.Add(Me.chkAntwortzeit)
    Me.GroupPanel.Controls.Add(Me.chkPflichtfelderHervorheben)
    Me.GroupPanel.Controls.Add(Me.cboEPSG)
    Me.GroupPanel.Controls.Add(Me.cboVisualTheme)
    Me.GroupPanel.Controls.Add(Me.lblEPSG)
    Me.GroupPanel.Controls.Add(Me.lblVisualTheme)
    Me.GroupPanel.Controls.Add(Me.Header4)
    Me.GroupPanel.Controls.Add(Me.chkShowOrteUndGebieteIcon)
    Me.GroupPanel.Controls.Add(Me.Header2)
    Me.GroupPanel.Controls.Add(Me.chkMarkActiveControl)
    Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
    Me.GroupPanel.Name = "GroupPanel"
    Me.GroupPanel.Size = New System.Drawing.Size(583, 921)
    Me.GroupPanel.TabIndex = 0
    '
    'chkShowGeoItemsOther
    '
    Me.chkShowGeoItemsOther.Location = New System.Drawing.Point(18, 231)
    Me.chkShowGeoItemsOther.Name = "chkShowGeoItemsOther"
    Me.chkShowGeoItemsOther.Size = New System.Drawing.Size(196, 20)
    Me.chkShowGeoItemsOther.TabIndex = 7
    Me.chkShowGeoItemsOther.Values.Text = "Andere Informationen anzeigen"
    '
    'chkShowGeoItemsNaturraum
    '
    Me.chkShowGeoItemsNaturraum.Location = New System.Drawing.Point(18, 205)
    Me.chkShowGeoItemsNaturraum.Name = "chkShowGeoItemsNaturraum"
    Me.chkShowGeoItemsNaturraum.Size = New System.Drawing.Size(243, 20)
    Me.chkShowGeoItemsNaturraum.TabIndex = 6
    Me.chkShowGeoItemsNaturraum.Values.Text = "Informationen zum Naturraum anzeigen"
    '
    'chkShowGeoItemsAdministrative
    '
    Me.chkShowGeoItemsAdministrative.Location = New System.Drawing.Point(18, 179)
    Me.chkShowGeoItemsAdministrative.Name = "chkShowGeoItemsAdministrative"
    Me.chkShowGeoItemsAdministrative.Size = New System.Drawing.Size(235, 20)
    Me.chkShowGeoItemsAdministrative.TabIndex = 5
    Me.chkShowGeoItemsAdministrative.Values.Text = "Administrative Informationen anzeigen"
    '
    'KryptonHeader1
    '
    Me.KryptonHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KryptonHeader1.AutoSize = False
    Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.KryptonHeader1.Location = New System.Drawing.Point(0, 143)
    Me.KryptonHeader1.Name = "KryptonHeader1"
    Me.KryptonHeader1.Size = New System.Drawing.Size(580, 30)
    Me.KryptonHeader1.TabIndex = 4
    Me.KryptonHeader1.Values.Description = ""
    Me.KryptonHeader1.Values.Heading = "Ansichtsoptionen für Geographische Elemente"
    Me.KryptonHeader1.Values.Image = Nothing
    '
    'chkShowRegionen
    '
    Me.chkShowRegionen.Location = New System.Drawing.Point(20, 695)
    Me.chkShowRegionen.Name = "chkShowRegionen"
    Me.chkShowRegionen.Size = New System.Drawing.Size(230, 20)
    Me.chkShowRegionen.TabIndex = 25
    Me.chkShowRegionen.Values.Text = "Bereich Räumliche Einheiten anzeigen"
    '
    'chkShowShapeData
    '
    Me.chkShowShapeData.Location = New System.Drawing.Point(20, 721)
    Me.chkShowShapeData.Name = "chkShowShapeData"
    Me.chkShowShapeData.Size = New System.Drawing.Size(190, 20)
    Me.chkShowShapeData.TabIndex = 26
    Me.chkShowShapeData.Values.Text = "Bereich Shape-Daten anzeigen"
    '
    'chkShowFFHMonitoring
    '
    Me.chkShowFFHMonitoring.Location = New System.Drawing.Point(20, 617)
    Me.chkShowFFHMonitoring.Name = "chkShowFFHMonitoring"
    Me.chkShowFFHMonitoring.Size = New System.Drawing.Size(206, 20)
    Me.chkShowFFHMonitoring.TabIndex = 22
    Me.chkShowFFHMonitoring.Values.Text = "Bereich FFH-Monitoring anzeigen"
    '
    'chkShowTimeLine
    '
    Me.chkShowTimeLine.Location = New System.Drawing.Point(20, 591)
    Me.chkShowTimeLine.Name = "chkShowTimeLine"
    Me.chkShowTimeLine.Size = New System.Drawing.Size(204, 20)
    Me.chkShowTimeLine.TabIndex = 21
    Me.chkShowTimeLine.Values.Text = "Bereich Dokumentation anzeigen"
    '
    'chkShowGefaehrdungKonfliktMassnahme
    '
    Me.chkShowGefaehrdungKonfliktMassnahme.Location = New System.Drawing.Point(20, 643)
    Me.chkShowGefaehrdungKonfliktMassnahme.Name = "chkShowGefaehrdungKonfliktMassnahme"
    Me.chkShowGefaehrdungKonfliktMassnahme.Size = New System.Drawing.Size(348, 20)
    Me.chkShowGefaehrdungKonfliktMassnahme.TabIndex = 23
    Me.chkShowGefaehrdungKonfliktMassnahme.Values.Text = "Bereich Gefährdungen, Konflikte und Maßnahmen anzeigen"
    '
    'lblFrozenColumns
    '
    Me.lblFrozenColumns.Location = New System.Drawing.Point(18, 373)
    Me.lblFrozenColumns.Name = "lblFrozenColumns"
    Me.lblFrozenColumns.Size = New System.Drawing.Size(169, 20)
    Me.lblFrozenColumns.TabIndex = 13
    Me.lblFrozenColumns.Values.Text = "Anzahl feststehender Spalten"
    '
    'cboListFrozenColumns
    '
    Me.cboListFrozenColumns.AccessibleName = ""
    Me.cboListFrozenColumns.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboListFrozenColumns.AllowedChars = ""
    Me.cboListFrozenColumns.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboListFrozenColumns.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboListFrozenColumns.BackGroundColor = System.Drawing.Color.Empty
    Me.cboListFrozenColumns.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.cboListFrozenColumns.ButtonImageUser = Nothing
    Me.cboListFrozenColumns.ButtonTabStop = False
    Me.cboListFrozenColumns.ButtonToolTip = ""
    Me.cboListFrozenColumns.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboListFrozenColumns.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.cboListFrozenColumns.ContextMenuInt = Nothing
    Me.cboListFrozenColumns.DisplayMember = ""
    Me.cboListFrozenColumns.DisplayText = ""
    Me.cboListFrozenColumns.DropDownWidth = 80
    Me.cboListFrozenColumns.EingabeToolTip = ""
    Me.cboListFrozenColumns.Einheit = "Label1"
    Me.cboListFrozenColumns.EinheitWidth = 30
    Me.cboListFrozenColumns.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.cboListFrozenColumns.FileDialog_FilterIndex = 1
    Me.cboListFrozenColumns.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.cboListFrozenColumns.FileDialog_ShowNewFolderButton = True
    Me.cboListFrozenColumns.ForeColor = System.Drawing.Color.Coral
    Me.cboListFrozenColumns.IsButtonEnabled = True
    Me.cboListFrozenColumns.IsButtonVisible = False
    Me.cboListFrozenColumns.IsCheckForDistinctValues = True
    Me.cboListFrozenColumns.IsCheckForListItems = False
    Me.cboListFrozenColumns.IsDisableEvents = False
    Me.cboListFrozenColumns.IsEinheitVisible = False
    Me.cboListFrozenColumns.IsLabelBold = False
    Me.cboListFrozenColumns.IsLabelVisible = False
    Me.cboListFrozenColumns.IsMultiLine = False
    Me.cboListFrozenColumns.IsReadOnly = False
    Me.cboListFrozenColumns.IsShowActiveBackColor = False
    Me.cboListFrozenColumns.IsShowReadOnlyBackColor = True
    Me.cboListFrozenColumns.IsSorted = False
    Me.cboListFrozenColumns.IsUseAdjustWidthComboBox = True
    Me.cboListFrozenColumns.Label = ""
    Me.cboListFrozenColumns.LabelWidth = 120
    Me.cboListFrozenColumns.Location = New System.Drawing.Point(198, 372)
    Me.cboListFrozenColumns.MaxLength = 0
    Me.cboListFrozenColumns.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboListFrozenColumns.Name = "cboListFrozenColumns"
    Me.cboListFrozenColumns.OLEDBConnection = Nothing
    Me.cboListFrozenColumns.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboListFrozenColumns.SelectOnFocus = True
    Me.cboListFrozenColumns.SelectSQL = ""
    Me.cboListFrozenColumns.Size = New System.Drawing.Size(366, 21)
    Me.cboListFrozenColumns.TabIndex = 14
    Me.cboListFrozenColumns.TagExt = Nothing
    Me.cboListFrozenColumns.TextActiveBackColor = System.Drawing.Color.White
    Me.cboListFrozenColumns.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboListFrozenColumns.TextBackColor = System.Drawing.Color.White
    Me.cboListFrozenColumns.TextBorderColor = Nothing
    Me.cboListFrozenColumns.TextColor = System.Drawing.Color.Black
    Me.cboListFrozenColumns.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboListFrozenColumns.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.cboListFrozenColumns.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
    Me.cboListFrozenColumns.Value = ""
    Me.cboListFrozenColumns.ValueMember = ""
    '
    'chkShowHabitat
    '
    Me.chkShowHabitat.Location = New System.Drawing.Point(20, 669)
    Me.chkShowHabitat.Name = "chkShowHabitat"
    Me.chkShowHabitat.Size = New System.Drawing.Size(191, 20)
    Me.chkShowHabitat.TabIndex = 24
    Me.chkShowHabitat.Values.Text = "Bereich Habitatdaten anzeigen"
    '
    'lblItemFont
    '
    Me.lblItemFont.Location = New System.Drawing.Point(18, 347)
    Me.lblItemFont.Name = "lblItemFont"
    Me.lblItemFont.Size = New System.Drawing.Size(132, 20)
    Me.lblItemFont.TabIndex = 11
    Me.lblItemFont.Values.Text = "Schriftart in den Listen"
    '
    'cboListItemFont
    '
    Me.cboListItemFont.AccessibleName = ""
    Me.cboListItemFont.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboListItemFont.AllowedChars = ""
    Me.cboListItemFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboListItemFont.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboListItemFont.BackGroundColor = System.Drawing.Color.Empty
    Me.cboListItemFont.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.cboListItemFont.ButtonImageUser = Nothing
    Me.cboListItemFont.ButtonTabStop = False
    Me.cboListItemFont.ButtonToolTip = ""
    Me.cboListItemFont.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboListItemFont.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.cboListItemFont.ContextMenuInt = Nothing
    Me.cboListItemFont.DisplayMember = ""
    Me.cboListItemFont.DisplayText = ""
    Me.cboListItemFont.DropDownWidth = 80
    Me.cboListItemFont.EingabeToolTip = ""
    Me.cboListItemFont.Einheit = "Label1"
    Me.cboListItemFont.EinheitWidth = 30
    Me.cboListItemFont.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.cboListItemFont.FileDialog_FilterIndex = 1
    Me.cboListItemFont.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.cboListItemFont.FileDialog_ShowNewFolderButton = True
    Me.cboListItemFont.ForeColor = System.Drawing.Color.Coral
    Me.cboListItemFont.IsButtonEnabled = True
    Me.cboListItemFont.IsButtonVisible = False
    Me.cboListItemFont.IsCheckForDistinctValues = True
    Me.cboListItemFont.IsCheckForListItems = False
    Me.cboListItemFont.IsDisableEvents = False
    Me.cboListItemFont.IsEinheitVisible = False
    Me.cboListItemFont.IsLabelBold = False
    Me.cboListItemFont.IsLabelVisible = False
    Me.cboListItemFont.IsMultiLine = False
    Me.cboListItemFont.IsReadOnly = False
    Me.cboListItemFont.IsShowActiveBackColor = False
    Me.cboListItemFont.IsShowReadOnlyBackColor = True
    Me.cboListItemFont.IsSorted = False
    Me.cboListItemFont.IsUseAdjustWidthComboBox = True
    Me.cboListItemFont.Label = ""
    Me.cboListItemFont.LabelWidth = 120
    Me.cboListItemFont.Location = New System.Drawing.Point(198, 346)
    Me.cboListItemFont.MaxLength = 0
    Me.cboListItemFont.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboListItemFont.Name = "cboListItemFont"
    Me.cboListItemFont.OLEDBConnection = Nothing
    Me.cboListItemFont.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboListItemFont.SelectOnFocus = True
    Me.cboListItemFont.SelectSQL = ""
    Me.cboListItemFont.Size = New System.Drawing.Size(366, 21)
    Me.cboListItemFont.TabIndex = 12
    Me.cboListItemFont.TagExt = Nothing
    Me.cboListItemFont.TextActiveBackColor = System.Drawing.Color.White
    Me.cboListItemFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboListItemFont.TextBackColor = System.Drawing.Color.White
    Me.cboListItemFont.TextBorderColor = Nothing
    Me.cboListItemFont.TextColor = System.Drawing.Color.Black
    Me.cboListItemFont.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboListItemFont.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.cboListItemFont.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
    Me.cboListItemFont.Value = ""
    Me.cboListItemFont.ValueMember = ""
    '
    'lblItemSize
    '
    Me.lblItemSize.Location = New System.Drawing.Point(18, 320)
    Me.lblItemSize.Name = "lblItemSize"
    Me.lblItemSize.Size = New System.Drawing.Size(150, 20)
    Me.lblItemSize.TabIndex = 9
    Me.lblItemSize.Values.Text = "Schriftgröße in den Listen"
    '
    'cboListItemSize
    '
    Me.cboListItemSize.AccessibleName = ""
    Me.cboListItemSize.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboListItemSize.AllowedChars = ""
    Me.cboListItemSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboListItemSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboListItemSize.BackGroundColor = System.Drawing.Color.Empty
    Me.cboListItemSize.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.cboListItemSize.ButtonImageUser = Nothing
    Me.cboListItemSize.ButtonTabStop = False
    Me.cboListItemSize.ButtonToolTip = ""
    Me.cboListItemSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboListItemSize.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.cboListItemSize.ContextMenuInt = Nothing
    Me.cboListItemSize.DisplayMember = ""
    Me.cboListItemSize.DisplayText = ""
    Me.cboListItemSize.DropDownWidth = 80
    Me.cboListItemSize.EingabeToolTip = ""
    Me.cboListItemSize.Einheit = "Label1"
    Me.cboListItemSize.EinheitWidth = 30
    Me.cboListItemSize.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.cboListItemSize.FileDialog_FilterIndex = 1
    Me.cboListItemSize.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.cboListItemSize.FileDialog_ShowNewFolderButton = True
    Me.cboListItemSize.ForeColor = System.Drawing.Color.Coral
    Me.cboListItemSize.IsButtonEnabled = True
    Me.cboListItemSize.IsButtonVisible = False
    Me.cboListItemSize.IsCheckForDistinctValues = True
    Me.cboListItemSize.IsCheckForListItems = False
    Me.cboListItemSize.IsDisableEvents = False
    Me.cboListItemSize.IsEinheitVisible = False
    Me.cboListItemSize.IsLabelBold = False
    Me.cboListItemSize.IsLabelVisible = False
    Me.cboListItemSize.IsMultiLine = False
    Me.cboListItemSize.IsReadOnly = False
    Me.cboListItemSize.IsShowActiveBackColor = False
    Me.cboListItemSize.IsShowReadOnlyBackColor = True
    Me.cboListItemSize.IsSorted = False
    Me.cboListItemSize.IsUseAdjustWidthComboBox = True
    Me.cboListItemSize.Label = ""
    Me.cboListItemSize.LabelWidth = 120
    Me.cboListItemSize.Location = New System.Drawing.Point(198, 319)
    Me.cboListItemSize.MaxLength = 0
    Me.cboListItemSize.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboListItemSize.Name = "cboListItemSize"
    Me.cboListItemSize.OLEDBConnection = Nothing
    Me.cboListItemSize.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboListItemSize.SelectOnFocus = True
    Me.cboListItemSize.SelectSQL = ""
    Me.cboListItemSize.Size = New System.Drawing.Size(366, 21)
    Me.cboListItemSize.TabIndex = 10
    Me.cboListItemSize.TagExt = Nothing
    Me.cboListItemSize.TextActiveBackColor = System.Drawing.Color.White
    Me.cboListItemSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboListItemSize.TextBackColor = System.Drawing.Color.White
    Me.cboListItemSize.TextBorderColor = Nothing
    Me.cboListItemSize.TextColor = System.Drawing.Color.Black
    Me.cboListItemSize.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboListItemSize.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.cboListItemSize.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
    Me.cboListItemSize.Value = ""
    Me.cboListItemSize.ValueMember = ""
    '
    'cboRaster
    '
    Me.cboRaster.AccessibleName = ""
    Me.cboRaster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboRaster.AllowedChars = ""
    Me.cboRaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboRaster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboRaster.BackGroundColor = System.Drawing.Color.Empty
    Me.cboRaster.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.cboRaster.ButtonImageUser = Nothing
    Me.cboRaster.ButtonTabStop = False
    Me.cboRaster.ButtonToolTip = ""
    Me.cboRaster.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboRaster.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.cboRaster.ContextMenuInt = Nothing
    Me.cboRaster.DisplayMember = ""
    Me.cboRaster.DisplayText = ""
    Me.cboRaster.DropDownWidth = 80
    Me.cboRaster.EingabeToolTip = ""
    Me.cboRaster.Einheit = "Label1"
    Me.cboRaster.EinheitWidth = 30
    Me.cboRaster.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.cboRaster.FileDialog_FilterIndex = 1
    Me.cboRaster.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.cboRaster.FileDialog_ShowNewFolderButton = True
    Me.cboRaster.ForeColor = System.Drawing.Color.Coral
    Me.cboRaster.IsButtonEnabled = True
    Me.cboRaster.IsButtonVisible = False
    Me.cboRaster.IsCheckForDistinctValues = True
    Me.cboRaster.IsCheckForListItems = False
    Me.cboRaster.IsDisableEvents = False
    Me.cboRaster.IsEinheitVisible = False
    Me.cboRaster.IsLabelBold = False
    Me.cboRaster.IsLabelVisible = False
    Me.cboRaster.IsMultiLine = False
    Me.cboRaster.IsReadOnly = False
    Me.cboRaster.IsShowActiveBackColor = False
    Me.cboRaster.IsShowReadOnlyBackColor = True
    Me.cboRaster.IsSorted = True
    Me.cboRaster.IsUseAdjustWidthComboBox = True
    Me.cboRaster.Label = ""
    Me.cboRaster.LabelWidth = 120
    Me.cboRaster.Location = New System.Drawing.Point(198, 862)
    Me.cboRaster.MaxLength = 0
    Me.cboRaster.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboRaster.Name = "cboRaster"
    Me.cboRaster.OLEDBConnection = Nothing
    Me.cboRaster.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboRaster.SelectOnFocus = True
    Me.cboRaster.SelectSQL = ""
    Me.cboRaster.Size = New System.Drawing.Size(366, 21)
    Me.cboRaster.TabIndex = 33
    Me.cboRaster.TagExt = Nothing
    Me.cboRaster.TextActiveBackColor = System.Drawing.Color.White
    Me.cboRaster.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboRaster.TextBackColor = System.Drawing.Color.White
    Me.cboRaster.TextBorderColor = Nothing
    Me.cboRaster.TextColor = System.Drawing.Color.Black
    Me.cboRaster.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboRaster.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.cboRaster.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
    Me.cboRaster.Value = ""
    Me.cboRaster.ValueMember = ""
    '
    'lblRaster
    '
    Me.lblRaster.Location = New System.Drawing.Point(18, 863)
    Me.lblRaster.Name = "lblRaster"
    Me.lblRaster.Size = New System.Drawing.Size(146, 20)
    Me.lblRaster.TabIndex = 32
    Me.lblRaster.Values.Text = "Raster in WebTile-Karten"
    '
    'cboNotation
    '
    Me.cboNotation.AccessibleName = ""
    Me.cboNotation.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboNotation.AllowedChars = ""
    Me.cboNotation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboNotation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboNotation.BackGroundColor = System.Drawing.Color.Empty
    Me.cboNotation.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.cboNotation.ButtonImageUser = Nothing
    Me.cboNotation.ButtonTabStop = False
    Me.cboNotation.ButtonToolTip = ""
    Me.cboNotation.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboNotation.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.cboNotation.ContextMenuInt = Nothing
    Me.cboNotation.DisplayMember = ""
    Me.cboNotation.DisplayText = ""
    Me.cboNotation.DropDownWidth = 80
    Me.cboNotation.EingabeToolTip = ""
    Me.cboNotation.Einheit = "Label1"
    Me.cboNotation.EinheitWidth = 30
    Me.cboNotation.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.cboNotation.FileDialog_FilterIndex = 1
    Me.cboNotation.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.cboNotation.FileDialog_ShowNewFolderButton = True
    Me.cboNotation.ForeColor = System.Drawing.Color.Coral
    Me.cboNotation.IsButtonEnabled = True
    Me.cboNotation.IsButtonVisible = False
    Me.cboNotation.IsCheckForDistinctValues = True
    Me.cboNotation.IsCheckForListItems = False
    Me.cboNotation.IsDisableEvents = False
    Me.cboNotation.IsEinheitVisible = False
    Me.cboNotation.IsLabelBold = False
    Me.cboNotation.IsLabelVisible = False
    Me.cboNotation.IsMultiLine = False
    Me.cboNotation.IsReadOnly = False
    Me.cboNotation.IsShowActiveBackColor = False
    Me.cboNotation.IsShowReadOnlyBackColor = True
    Me.cboNotation.IsSorted = True
    Me.cboNotation.IsUseAdjustWidthComboBox = True
    Me.cboNotation.Label = ""
    Me.cboNotation.LabelWidth = 120
    Me.cboNotation.Location = New System.Drawing.Point(198, 835)
    Me.cboNotation.MaxLength = 0
    Me.cboNotation.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboNotation.Name = "cboNotation"
    Me.cboNotation.OLEDBConnection = Nothing
    Me.cboNotation.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboNotation.SelectOnFocus = True
    Me.cboNotation.SelectSQL = ""
    Me.cboNotation.Size = New System.Drawing.Size(366, 21)
    Me.cboNotation.TabIndex = 31
    Me.cboNotation.TagExt = Nothing
    Me.cboNotation.TextActiveBackColor = System.Drawing.Color.White
    Me.cboNotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboNotation.TextBackColor = System.Drawing.Color.White
    Me.cboNotation.TextBorderColor = Nothing
    Me.cboNotation.TextColor = System.Drawing.Color.Black
    Me.cboNotation.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboNotation.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.cboNotation.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
    Me.cboNotation.Value = ""
    Me.cboNotation.ValueMember = ""
    '
    'lblNotation
    '
    Me.lblNotation.Location = New System.Drawing.Point(18, 836)
    Me.lblNotation.Name = "lblNotation"
    Me.lblNotation.Size = New System.Drawing.Size(163, 20)
    Me.lblNotation.TabIndex = 30
    Me.lblNotation.Values.Text = "Anzeige geogr. Koordinaten"
    '
    'Header1
    '
    Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Header1.AutoSize = False
    Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.Header1.Location = New System.Drawing.Point(0, 3)
    Me.Header1.Name = "Header1"
    Me.Header1.Size = New System.Drawing.Size(580, 30)
    Me.Header1.TabIndex = 0
    Me.Header1.Values.Description = ""
    Me.Header1.Values.Heading = "Ansichtsoptionen der Eingabe"
    Me.Header1.Values.Image = Nothing
    '
    'chkDisplayDisabledOrteTreeList
    '
    Me.chkDisplayDisabledOrteTreeList.Location = New System.Drawing.Point(20, 565)
    Me.chkDisplayDisabledOrteTreeList.Name = "chkDisplayDisabledOrteTreeList"
    Me.chkDisplayDisabledOrteTreeList.Size = New System.Drawing.Size(495, 20)
    Me.chkDisplayDisabledOrteTreeList.TabIndex = 20
    Me.chkDisplayDisabledOrteTreeList.Values.Text = "Ausgeblendete Orte in der Liste der Baumstrutur im Modul Orte und Gebiete anzeigen" &
        ""
    '
    'chkDisplayDisabledOrteTree
    '
    Me.chkDisplayDisabledOrteTree.Location = New System.Drawing.Point(20, 539)
    Me.chkDisplayDisabledOrteTree.Name = "chkDisplayDisabledOrteTree"
    Me.chkDisplayDisabledOrteTree.Size = New System.Drawing.Size(451, 20)
    Me.chkDisplayDisabledOrteTree.TabIndex = 19
    Me.chkDisplayDisabledOrteTree.Values.Text = "Ausgeblendete Orte in der Baumstruktur im Modul Orte und Gebiete anzeigen"
    '
    'Header3
    '
    Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Header3.AutoSize = False
    Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.Header3.Location = New System.Drawing.Point(0, 503)
    Me.Header3.Name = "Header3"
    Me.Header3.Size = New System.Drawing.Size(580, 30)
    Me.Header3.TabIndex = 18
    Me.Header3.Values.Description = ""
    Me.Header3.Values.Heading = "Ansichtsoptionen in Orte und Gebiete"
    Me.Header3.Values.Image = Nothing
    '
    'chkExcludeAddInData
    '
    Me.chkExcludeAddInData.Location = New System.Drawing.Point(18, 91)
    Me.chkExcludeAddInData.Name = "chkExcludeAddInData"
    Me.chkExcludeAddInData.Size = New System.Drawing.Size(276, 20)
    Me.chkExcludeAddInData.TabIndex = 3
    Me.chkExcludeAddInData.Values.Text = "Datensätze aus Zusatzmodulen nicht anzeigen"
    '
    'chkAntwortzeit
    '
    Me.chkAntwortzeit.Location = New System.Drawing.Point(20, 451)
    Me.chkAntwortzeit.Name = "chkAntwortzeit"
    Me.chkAntwortzeit.Size = New System.Drawing.Size(278, 20)
    Me.chkAntwortzeit.TabIndex = 17
    Me.chkAntwortzeit.Values.Text = "Server-Antwortzeit in der Statusleiste anzeigen"
    '
    'chkPflichtfelderHervorheben
    '
    Me.chkPflichtfelderHervorheben.Location = New System.Drawing.Point(18, 65)
    Me.chkPflichtfelderHervorheben.Name = "chkPflichtfelderHervorheben"
    Me.chkPflichtfelderHervorheben.Size = New System.Drawing.Size(161, 20)
    Me.chkPflichtfelderHervorheben.TabIndex = 2
    Me.chkPflichtfelderHervorheben.Values.Text = "Pflichtfelder hervorheben"
    '
    'cboEPSG
    '
    Me.cboEPSG.AllowedSystems = ""
    Me.cboEPSG.EPSG = CType(2397, NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems)
    Me.cboEPSG.IsLabelBold = False
    Me.cboEPSG.IsLabelVisible = False
    Me.cboEPSG.IsReadOnly = False
    Me.cboEPSG.IsShowActiveBackColor = False
    Me.cboEPSG.IsShowReadOnlyBackColor = True
    Me.cboEPSG.Label = ""
    Me.cboEPSG.LabelWidth = 120
    Me.cboEPSG.Location = New System.Drawing.Point(198, 808)
    Me.cboEPSG.Margin = New System.Windows.Forms.Padding(2)
    Me.cboEPSG.Name = "cboEPSG"
    Me.cboEPSG.NotAllowedSystems = ""
    Me.cboEPSG.Size = New System.Drawing.Size(366, 21)
    Me.cboEPSG.TabIndex = 29
    Me.cboEPSG.TextActiveBackColor = System.Drawing.Color.White
    Me.cboEPSG.TextBackColor = System.Drawing.Color.White
    Me.cboEPSG.TextBorderColor = Nothing
    Me.cboEPSG.TextColor = System.Drawing.Color.Black
    Me.cboEPSG.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboEPSG.TextReadOnlyColor = System.Drawing.Color.Black
    '
    'cboVisualTheme
    '
    Me.cboVisualTheme.AccessibleName = ""
    Me.cboVisualTheme.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboVisualTheme.AllowedChars = ""
    Me.cboVisualTheme.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboVisualTheme.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboVisualTheme.BackGroundColor = System.Drawing.Color.Empty
    Me.cboVisualTheme.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.cboVisualTheme.ButtonImageUser = Nothing
    Me.cboVisualTheme.ButtonTabStop = False
    Me.cboVisualTheme.ButtonToolTip = ""
    Me.cboVisualTheme.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboVisualTheme.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.cboVisualTheme.ContextMenuInt = Nothing
    Me.cboVisualTheme.DisplayMember = ""
    Me.cboVisualTheme.DisplayText = ""
    Me.cboVisualTheme.DropDownWidth = 80
    Me.cboVisualTheme.EingabeToolTip = ""
    Me.cboVisualTheme.Einheit = "Label1"
    Me.cboVisualTheme.EinheitWidth = 30
    Me.cboVisualTheme.FileDialog_FileFilter = "Alle Dateien|*.*"
    Me.cboVisualTheme.FileDialog_FilterIndex = 1
    Me.cboVisualTheme.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
    Me.cboVisualTheme.FileDialog_ShowNewFolderButton = True
    Me.cboVisualTheme.ForeColor = System.Drawing.Color.Coral
    Me.cboVisualTheme.IsButtonEnabled = True
    Me.cboVisualTheme.IsButtonVisible = False
    Me.cboVisualTheme.IsCheckForDistinctValues = True
    Me.cboVisualTheme.IsCheckForListItems = False
    Me.cboVisualTheme.IsDisableEvents = False
    Me.cboVisualTheme.IsEinheitVisible = False
    Me.cboVisualTheme.IsLabelBold = False
    Me.cboVisualTheme.IsLabelVisible = False
    Me.cboVisualTheme.IsMultiLine = False
    Me.cboVisualTheme.IsReadOnly = False
    Me.cboVisualTheme.IsShowActiveBackColor = False
    Me.cboVisualTheme.IsShowReadOnlyBackColor = True
    Me.cboVisualTheme.IsSorted = True
    Me.cboVisualTheme.IsUseAdjustWidthComboBox = True
    Me.cboVisualTheme.Label = ""
    Me.cboVisualTheme.LabelWidth = 120
    Me.cboVisualTheme.Location = New System.Drawing.Point(198, 889)
    Me.cboVisualTheme.MaxLength = 0
    Me.cboVisualTheme.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboVisualTheme.Name = "cboVisualTheme"
    Me.cboVisualTheme.OLEDBConnection = Nothing
    Me.cboVisualTheme.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboVisualTheme.SelectOnFocus = True
    Me.cboVisualTheme.SelectSQL = ""
    Me.cboVisualTheme.Size = New System.Drawing.Size(366, 21)
    Me.cboVisualTheme.TabIndex = 35
    Me.cboVisualTheme.TagExt = Nothing
    Me.cboVisualTheme.TextActiveBackColor = System.Drawing.Color.White
    Me.cboVisualTheme.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboVisualTheme.TextBackColor = System.Drawing.Color.White
    Me.cboVisualTheme.TextBorderColor = Nothing
    Me.cboVisualTheme.TextColor = System.Drawing.Color.Black
    Me.cboVisualTheme.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.cboVisualTheme.TextReadOnlyColor = System.Drawing.Color.Gray
    Me.cboVisualTheme.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
    Me.cboVisualTheme.Value = ""
    Me.cboVisualTheme.ValueMember = ""
    '
    'lblEPSG
    '
    Me.lblEPSG.Location = New System.Drawing.Point(18, 809)
    Me.lblEPSG.Name = "lblEPSG"
    Me.lblEPSG.Size = New System.Drawing.Size(96, 20)
    Me.lblEPSG.TabIndex = 28
    Me.lblEPSG.Values.Text = "Referenzsystem"
    '
    'lblVisualTheme
    '
    Me.lblVisualTheme.Location = New System.Drawing.Point(18, 890)
    Me.lblVisualTheme.Name = "lblVisualTheme"
    Me.lblVisualTheme.Size = New System.Drawing.Size(118, 20)
    Me.lblVisualTheme.TabIndex = 34
    Me.lblVisualTheme.Values.Text = "Anwendungsdesign"
    '
    'Header4
    '
    Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Header4.AutoSize = False
    Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.Header4.Location = New System.Drawing.Point(0, 773)
    Me.Header4.Name = "Header4"
    Me.Header4.Size = New System.Drawing.Size(580, 30)
    Me.Header4.TabIndex = 27
    Me.Header4.Values.Description = ""
    Me.Header4.Values.Heading = "Weitere Ansichtsoptionen"
    Me.Header4.Values.Image = Nothing
    '
    'chkShowOrteUndGebieteIcon
    '
    Me.chkShowOrteUndGebieteIcon.Location = New System.Drawing.Point(20, 399)
    Me.chkShowOrteUndGebieteIcon.Name = "chkShowOrteUndGebieteIcon"
    Me.chkShowOrteUndGebieteIcon.Size = New System.Drawing.Size(204, 20)
    Me.chkShowOrteUndGebieteIcon.TabIndex = 15
    Me.chkShowOrteUndGebieteIcon.Values.Text = "Icon für Ortszuordnung anzeigen"
    '
    'Header2
    '
    Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Header2.AutoSize = False
    Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
    Me.Header2.Location = New System.Drawing.Point(0, 283)
    Me.Header2.Name = "Header2"
    Me.Header2.Size = New System.Drawing.Size(580, 30)
    Me.Header2.TabIndex = 8
    Me.Header2.Values.Description = ""
    Me.Header2.Values.Heading = "Ansichtsoptionen der Liste"
    Me.Header2.Values.Image = Nothing
    '
    'chkMarkActiveControl
    '
    Me.chkMarkActiveControl.Location = New System.Drawing.Point(18, 39)
    Me.chkMarkActiveControl.Name = "chkMarkActiveControl"
    Me.chkMarkActiveControl.Size = New System.Drawing.Size(180, 20)
    Me.chkMarkActiveControl.TabIndex = 1
    Me.chkMarkActiveControl.Values.Text = "Markiere aktives Eingabefeld"
    '
    'chkShowRLStand
    '
    Me.chkShowRLStand.Location = New System.Drawing.Point(20, 425)
    Me.chkShowRLStand.Name = "chkShowRLStand"
    Me.chkShowRLStand.Size = New System.Drawing.Size(156, 20)
    Me.chkShowRLStand.TabIndex = 16
    Me.chkShowRLStand.Values.Text = "Rote Liste Stand anzeigen (Jahr)"
    '
    'ctlAnsicht
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.SystemColors.Window
    Me.Controls.Add(Me.PanelMain)
    Me.Name = "ctlAnsicht"
    Me.Size = New System.Drawing.Size(583, 926)
    Me.PanelMain.ResumeLayout(False)
    Me.GroupPanel.ResumeLayout(False)
    Me.GroupPanel.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents PanelMain As System.Windows.Forms.Panel
  Friend WithEvents GroupPanel As System.Windows.Forms.Panel
  Friend WithEvents chkDisplayDisabledOrteTreeList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkDisplayDisabledOrteTree As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents chkExcludeAddInData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkAntwortzeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkPflichtfelderHervorheben As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents cboEPSG As Standard.GIS.Combo_EPSG
  Friend WithEvents cboVisualTheme As Standard.Controls.Eingabe
  Friend WithEvents lblEPSG As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblVisualTheme As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents chkShowOrteUndGebieteIcon As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents chkMarkActiveControl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents lblNotation As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboNotation As Standard.Controls.Eingabe
  Friend WithEvents cboRaster As Standard.Controls.Eingabe
  Friend WithEvents lblRaster As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblItemSize As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboListItemSize As Standard.Controls.Eingabe
  Friend WithEvents lblItemFont As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboListItemFont As Standard.Controls.Eingabe
  Friend WithEvents chkShowHabitat As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents lblFrozenColumns As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents cboListFrozenColumns As Standard.Controls.Eingabe
  Friend WithEvents chkShowGefaehrdungKonfliktMassnahme As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowTimeLine As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowRegionen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowShapeData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowFFHMonitoring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowGeoItemsNaturraum As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowGeoItemsAdministrative As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
  Friend WithEvents chkShowGeoItemsOther As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkShowRLStand As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
