<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptions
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
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkCheckUpdate = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSchreibschutz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkInfoBackup = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.lblBundesland = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblIcon = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBiotop = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboBiotoptyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboIcon = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.chkLogForDaten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cboArtenTypMin = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblArtentypMin = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboArtenTypMax = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblArtentypMax = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkIsAlertBundeslandArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboAnzeigeArtenauswahl = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnzeigeArten = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkIsUseListItemStyles = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkIsShowOnlyBundeslandArten = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtDeleteRows = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkIsShowTaxaUngueltig = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkIsShowTaxaSynonyme = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_Bundesland()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.txtWorkerItemsSplitterCount = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.cboIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(661, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Startoptionen"
        Me.Header1.Values.Image = Nothing
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 91)
        Me.Header2.Name = "Header2"
        Me.Header2.Size = New System.Drawing.Size(661, 30)
        Me.Header2.TabIndex = 3
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Update- und Sicherungsfunktionen"
        Me.Header2.Values.Image = Nothing
        '
        'chkCheckUpdate
        '
        Me.chkCheckUpdate.Location = New System.Drawing.Point(17, 127)
        Me.chkCheckUpdate.Name = "chkCheckUpdate"
        Me.chkCheckUpdate.Size = New System.Drawing.Size(185, 20)
        Me.chkCheckUpdate.TabIndex = 1
        Me.chkCheckUpdate.Values.Text = "Automatische Updateprüfung"
        '
        'chkSchreibschutz
        '
        Me.chkSchreibschutz.Location = New System.Drawing.Point(17, 39)
        Me.chkSchreibschutz.Name = "chkSchreibschutz"
        Me.chkSchreibschutz.Size = New System.Drawing.Size(221, 20)
        Me.chkSchreibschutz.TabIndex = 0
        Me.chkSchreibschutz.Values.Text = "Datenbank mit Schreibschutz öffnen"
        '
        'chkInfoBackup
        '
        Me.chkInfoBackup.Location = New System.Drawing.Point(17, 153)
        Me.chkInfoBackup.Name = "chkInfoBackup"
        Me.chkInfoBackup.Size = New System.Drawing.Size(298, 20)
        Me.chkInfoBackup.TabIndex = 2
        Me.chkInfoBackup.Values.Text = "Periodischer Hinweis zur Sicherung der Datenbank"
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 205)
        Me.Header3.Name = "Header3"
        Me.Header3.Size = New System.Drawing.Size(661, 30)
        Me.Header3.TabIndex = 8
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Weitere Programmoptionen"
        Me.Header3.Values.Image = Nothing
        '
        'lblBundesland
        '
        Me.lblBundesland.Location = New System.Drawing.Point(15, 241)
        Me.lblBundesland.Name = "lblBundesland"
        Me.lblBundesland.Size = New System.Drawing.Size(247, 20)
        Me.lblBundesland.TabIndex = 3
        Me.lblBundesland.Values.Text = "Bundesland (Standard für diese Datenbank)"
        '
        'lblIcon
        '
        Me.lblIcon.Location = New System.Drawing.Point(15, 293)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(163, 20)
        Me.lblIcon.TabIndex = 7
        Me.lblIcon.Values.Text = "Icon für Fundpunktvorschau"
        '
        'lblBiotop
        '
        Me.lblBiotop.Location = New System.Drawing.Point(15, 267)
        Me.lblBiotop.Name = "lblBiotop"
        Me.lblBiotop.Size = New System.Drawing.Size(272, 20)
        Me.lblBiotop.TabIndex = 5
        Me.lblBiotop.Values.Text = "Biotoptypenliste (Standard für diese Datenbank)"
        '
        'cboBiotoptyp
        '
        Me.cboBiotoptyp.AccessibleName = "Label1"
        Me.cboBiotoptyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBiotoptyp.AllowedChars = ""
        Me.cboBiotoptyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBiotoptyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBiotoptyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBiotoptyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBiotoptyp.ButtonImageUser = Nothing
        Me.cboBiotoptyp.ButtonTabStop = False
        Me.cboBiotoptyp.ButtonToolTip = ""
        Me.cboBiotoptyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBiotoptyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboBiotoptyp.ContextMenuInt = Nothing
        Me.cboBiotoptyp.DisplayMember = ""
        Me.cboBiotoptyp.DisplayText = ""
        Me.cboBiotoptyp.DropDownWidth = 80
        Me.cboBiotoptyp.EingabeToolTip = ""
        Me.cboBiotoptyp.Einheit = "Label1"
        Me.cboBiotoptyp.EinheitWidth = 30
        Me.cboBiotoptyp.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboBiotoptyp.FileDialog_FilterIndex = 1
        Me.cboBiotoptyp.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboBiotoptyp.FileDialog_ShowNewFolderButton = True
        Me.cboBiotoptyp.ForeColor = System.Drawing.Color.Coral
        Me.cboBiotoptyp.IsButtonEnabled = True
        Me.cboBiotoptyp.IsButtonVisible = False
        Me.cboBiotoptyp.IsCheckForDistinctValues = True
        Me.cboBiotoptyp.IsCheckForListItems = False
        Me.cboBiotoptyp.IsDisableEvents = False
        Me.cboBiotoptyp.IsEinheitVisible = False
        Me.cboBiotoptyp.IsLabelBold = False
        Me.cboBiotoptyp.IsLabelVisible = False
        Me.cboBiotoptyp.IsMultiLine = False
        Me.cboBiotoptyp.IsReadOnly = False
        Me.cboBiotoptyp.IsShowActiveBackColor = False
        Me.cboBiotoptyp.IsShowReadOnlyBackColor = True
        Me.cboBiotoptyp.IsSorted = True
        Me.cboBiotoptyp.IsUseAdjustWidthComboBox = True
        Me.cboBiotoptyp.Label = "Label1"
        Me.cboBiotoptyp.LabelWidth = 120
        Me.cboBiotoptyp.Location = New System.Drawing.Point(288, 267)
        Me.cboBiotoptyp.Margin = New System.Windows.Forms.Padding(1)
        Me.cboBiotoptyp.MaxLength = 0
        Me.cboBiotoptyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBiotoptyp.Name = "cboBiotoptyp"
        Me.cboBiotoptyp.OLEDBConnection = Nothing
        Me.cboBiotoptyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBiotoptyp.SelectOnFocus = True
        Me.cboBiotoptyp.SelectSQL = ""
        Me.cboBiotoptyp.Size = New System.Drawing.Size(340, 21)
        Me.cboBiotoptyp.TabIndex = 6
        Me.cboBiotoptyp.TagExt = Nothing
        Me.cboBiotoptyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBiotoptyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBiotoptyp.TextBackColor = System.Drawing.Color.White
        Me.cboBiotoptyp.TextBorderColor = Nothing
        Me.cboBiotoptyp.TextColor = System.Drawing.Color.Black
        Me.cboBiotoptyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBiotoptyp.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboBiotoptyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboBiotoptyp.Value = ""
        Me.cboBiotoptyp.ValueMember = ""
        '
        'cboIcon
        '
        Me.cboIcon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIcon.DropDownWidth = 340
        Me.cboIcon.IntegralHeight = False
        Me.cboIcon.Location = New System.Drawing.Point(288, 293)
        Me.cboIcon.Name = "cboIcon"
        Me.cboIcon.Size = New System.Drawing.Size(340, 21)
        Me.cboIcon.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboIcon.TabIndex = 8
        '
        'chkLogForDaten
        '
        Me.chkLogForDaten.Location = New System.Drawing.Point(17, 708)
        Me.chkLogForDaten.Name = "chkLogForDaten"
        Me.chkLogForDaten.Size = New System.Drawing.Size(287, 20)
        Me.chkLogForDaten.TabIndex = 24
        Me.chkLogForDaten.Values.Text = "Änderungslog für Beobachtungsdaten speichern"
        '
        'Header5
        '
        Me.Header5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header5.AutoSize = False
        Me.Header5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header5.Location = New System.Drawing.Point(0, 672)
        Me.Header5.Name = "Header5"
        Me.Header5.Size = New System.Drawing.Size(661, 30)
        Me.Header5.TabIndex = 29
        Me.Header5.Values.Description = ""
        Me.Header5.Values.Heading = "Änderungsverfolgung"
        Me.Header5.Values.Image = Nothing
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 401)
        Me.Header4.Name = "Header4"
        Me.Header4.Size = New System.Drawing.Size(661, 30)
        Me.Header4.TabIndex = 17
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Optionen für die Artenauswahl"
        Me.Header4.Values.Image = Nothing
        '
        'cboArtenTypMin
        '
        Me.cboArtenTypMin.AccessibleName = "Label1"
        Me.cboArtenTypMin.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboArtenTypMin.AllowedChars = ""
        Me.cboArtenTypMin.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArtenTypMin.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboArtenTypMin.BackGroundColor = System.Drawing.Color.Empty
        Me.cboArtenTypMin.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboArtenTypMin.ButtonImageUser = Nothing
        Me.cboArtenTypMin.ButtonTabStop = False
        Me.cboArtenTypMin.ButtonToolTip = ""
        Me.cboArtenTypMin.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArtenTypMin.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboArtenTypMin.ContextMenuInt = Nothing
        Me.cboArtenTypMin.DisplayMember = ""
        Me.cboArtenTypMin.DisplayText = ""
        Me.cboArtenTypMin.DropDownWidth = 80
        Me.cboArtenTypMin.EingabeToolTip = ""
        Me.cboArtenTypMin.Einheit = "Label1"
        Me.cboArtenTypMin.EinheitWidth = 30
        Me.cboArtenTypMin.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboArtenTypMin.FileDialog_FilterIndex = 1
        Me.cboArtenTypMin.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboArtenTypMin.FileDialog_ShowNewFolderButton = True
        Me.cboArtenTypMin.ForeColor = System.Drawing.Color.Coral
        Me.cboArtenTypMin.IsButtonEnabled = True
        Me.cboArtenTypMin.IsButtonVisible = False
        Me.cboArtenTypMin.IsCheckForDistinctValues = True
        Me.cboArtenTypMin.IsCheckForListItems = False
        Me.cboArtenTypMin.IsDisableEvents = False
        Me.cboArtenTypMin.IsEinheitVisible = False
        Me.cboArtenTypMin.IsLabelBold = False
        Me.cboArtenTypMin.IsLabelVisible = False
        Me.cboArtenTypMin.IsMultiLine = False
        Me.cboArtenTypMin.IsReadOnly = False
        Me.cboArtenTypMin.IsShowActiveBackColor = False
        Me.cboArtenTypMin.IsShowReadOnlyBackColor = True
        Me.cboArtenTypMin.IsSorted = False
        Me.cboArtenTypMin.IsUseAdjustWidthComboBox = True
        Me.cboArtenTypMin.Label = "Label1"
        Me.cboArtenTypMin.LabelWidth = 120
        Me.cboArtenTypMin.Location = New System.Drawing.Point(288, 462)
        Me.cboArtenTypMin.MaxLength = 0
        Me.cboArtenTypMin.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArtenTypMin.Name = "cboArtenTypMin"
        Me.cboArtenTypMin.OLEDBConnection = Nothing
        Me.cboArtenTypMin.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboArtenTypMin.SelectOnFocus = True
        Me.cboArtenTypMin.SelectSQL = ""
        Me.cboArtenTypMin.Size = New System.Drawing.Size(340, 21)
        Me.cboArtenTypMin.TabIndex = 16
        Me.cboArtenTypMin.TagExt = Nothing
        Me.cboArtenTypMin.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArtenTypMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboArtenTypMin.TextBackColor = System.Drawing.Color.White
        Me.cboArtenTypMin.TextBorderColor = Nothing
        Me.cboArtenTypMin.TextColor = System.Drawing.Color.Black
        Me.cboArtenTypMin.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboArtenTypMin.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboArtenTypMin.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboArtenTypMin.Value = ""
        Me.cboArtenTypMin.ValueMember = ""
        '
        'lblArtentypMin
        '
        Me.lblArtentypMin.Location = New System.Drawing.Point(17, 463)
        Me.lblArtentypMin.Name = "lblArtentypMin"
        Me.lblArtentypMin.Size = New System.Drawing.Size(146, 20)
        Me.lblArtentypMin.TabIndex = 15
        Me.lblArtentypMin.Values.Text = "Minimale Erfassungstiefe"
        '
        'cboArtenTypMax
        '
        Me.cboArtenTypMax.AccessibleName = "Label1"
        Me.cboArtenTypMax.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboArtenTypMax.AllowedChars = ""
        Me.cboArtenTypMax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArtenTypMax.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboArtenTypMax.BackGroundColor = System.Drawing.Color.Empty
        Me.cboArtenTypMax.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboArtenTypMax.ButtonImageUser = Nothing
        Me.cboArtenTypMax.ButtonTabStop = False
        Me.cboArtenTypMax.ButtonToolTip = ""
        Me.cboArtenTypMax.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArtenTypMax.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboArtenTypMax.ContextMenuInt = Nothing
        Me.cboArtenTypMax.DisplayMember = ""
        Me.cboArtenTypMax.DisplayText = ""
        Me.cboArtenTypMax.DropDownWidth = 80
        Me.cboArtenTypMax.EingabeToolTip = ""
        Me.cboArtenTypMax.Einheit = "Label1"
        Me.cboArtenTypMax.EinheitWidth = 30
        Me.cboArtenTypMax.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboArtenTypMax.FileDialog_FilterIndex = 1
        Me.cboArtenTypMax.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboArtenTypMax.FileDialog_ShowNewFolderButton = True
        Me.cboArtenTypMax.ForeColor = System.Drawing.Color.Coral
        Me.cboArtenTypMax.IsButtonEnabled = True
        Me.cboArtenTypMax.IsButtonVisible = False
        Me.cboArtenTypMax.IsCheckForDistinctValues = True
        Me.cboArtenTypMax.IsCheckForListItems = False
        Me.cboArtenTypMax.IsDisableEvents = False
        Me.cboArtenTypMax.IsEinheitVisible = False
        Me.cboArtenTypMax.IsLabelBold = False
        Me.cboArtenTypMax.IsLabelVisible = False
        Me.cboArtenTypMax.IsMultiLine = False
        Me.cboArtenTypMax.IsReadOnly = False
        Me.cboArtenTypMax.IsShowActiveBackColor = False
        Me.cboArtenTypMax.IsShowReadOnlyBackColor = True
        Me.cboArtenTypMax.IsSorted = False
        Me.cboArtenTypMax.IsUseAdjustWidthComboBox = True
        Me.cboArtenTypMax.Label = "Label1"
        Me.cboArtenTypMax.LabelWidth = 120
        Me.cboArtenTypMax.Location = New System.Drawing.Point(288, 489)
        Me.cboArtenTypMax.MaxLength = 0
        Me.cboArtenTypMax.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArtenTypMax.Name = "cboArtenTypMax"
        Me.cboArtenTypMax.OLEDBConnection = Nothing
        Me.cboArtenTypMax.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboArtenTypMax.SelectOnFocus = True
        Me.cboArtenTypMax.SelectSQL = ""
        Me.cboArtenTypMax.Size = New System.Drawing.Size(340, 21)
        Me.cboArtenTypMax.TabIndex = 18
        Me.cboArtenTypMax.TagExt = Nothing
        Me.cboArtenTypMax.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArtenTypMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboArtenTypMax.TextBackColor = System.Drawing.Color.White
        Me.cboArtenTypMax.TextBorderColor = Nothing
        Me.cboArtenTypMax.TextColor = System.Drawing.Color.Black
        Me.cboArtenTypMax.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboArtenTypMax.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboArtenTypMax.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboArtenTypMax.Value = ""
        Me.cboArtenTypMax.ValueMember = ""
        '
        'lblArtentypMax
        '
        Me.lblArtentypMax.Location = New System.Drawing.Point(17, 490)
        Me.lblArtentypMax.Name = "lblArtentypMax"
        Me.lblArtentypMax.Size = New System.Drawing.Size(148, 20)
        Me.lblArtentypMax.TabIndex = 17
        Me.lblArtentypMax.Values.Text = "Maximale Erfassungstiefe"
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.txtWorkerItemsSplitterCount)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel1)
        Me.GroupPanel.Controls.Add(Me.chkIsAlertBundeslandArten)
        Me.GroupPanel.Controls.Add(Me.cboAnzeigeArtenauswahl)
        Me.GroupPanel.Controls.Add(Me.lblAnzeigeArten)
        Me.GroupPanel.Controls.Add(Me.chkIsUseListItemStyles)
        Me.GroupPanel.Controls.Add(Me.chkIsShowOnlyBundeslandArten)
        Me.GroupPanel.Controls.Add(Me.txtDeleteRows)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel5)
        Me.GroupPanel.Controls.Add(Me.chkIsShowTaxaUngueltig)
        Me.GroupPanel.Controls.Add(Me.chkIsShowTaxaSynonyme)
        Me.GroupPanel.Controls.Add(Me.cboArtenTypMax)
        Me.GroupPanel.Controls.Add(Me.lblArtentypMax)
        Me.GroupPanel.Controls.Add(Me.cboArtenTypMin)
        Me.GroupPanel.Controls.Add(Me.lblArtentypMin)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.Header5)
        Me.GroupPanel.Controls.Add(Me.chkLogForDaten)
        Me.GroupPanel.Controls.Add(Me.cboIcon)
        Me.GroupPanel.Controls.Add(Me.cboBiotoptyp)
        Me.GroupPanel.Controls.Add(Me.lblBiotop)
        Me.GroupPanel.Controls.Add(Me.cboBundesland)
        Me.GroupPanel.Controls.Add(Me.lblIcon)
        Me.GroupPanel.Controls.Add(Me.lblBundesland)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Controls.Add(Me.chkInfoBackup)
        Me.GroupPanel.Controls.Add(Me.chkSchreibschutz)
        Me.GroupPanel.Controls.Add(Me.chkCheckUpdate)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(664, 744)
        Me.GroupPanel.TabIndex = 0
        '
        'chkIsAlertBundeslandArten
        '
        Me.chkIsAlertBundeslandArten.Location = New System.Drawing.Point(17, 620)
        Me.chkIsAlertBundeslandArten.Name = "chkIsAlertBundeslandArten"
        Me.chkIsAlertBundeslandArten.Size = New System.Drawing.Size(413, 20)
        Me.chkIsAlertBundeslandArten.TabIndex = 23
        Me.chkIsAlertBundeslandArten.Values.Text = "Warnung bei Auswahl einer Art ohne Bundeslandvorkommen ausgeben "
        '
        'cboAnzeigeArtenauswahl
        '
        Me.cboAnzeigeArtenauswahl.AccessibleName = ""
        Me.cboAnzeigeArtenauswahl.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboAnzeigeArtenauswahl.AllowedChars = ""
        Me.cboAnzeigeArtenauswahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAnzeigeArtenauswahl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboAnzeigeArtenauswahl.BackGroundColor = System.Drawing.Color.Empty
        Me.cboAnzeigeArtenauswahl.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboAnzeigeArtenauswahl.ButtonImageUser = Nothing
        Me.cboAnzeigeArtenauswahl.ButtonTabStop = False
        Me.cboAnzeigeArtenauswahl.ButtonToolTip = ""
        Me.cboAnzeigeArtenauswahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAnzeigeArtenauswahl.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboAnzeigeArtenauswahl.ContextMenuInt = Nothing
        Me.cboAnzeigeArtenauswahl.DisplayMember = ""
        Me.cboAnzeigeArtenauswahl.DisplayText = ""
        Me.cboAnzeigeArtenauswahl.DropDownWidth = 80
        Me.cboAnzeigeArtenauswahl.EingabeToolTip = ""
        Me.cboAnzeigeArtenauswahl.Einheit = "Label1"
        Me.cboAnzeigeArtenauswahl.EinheitWidth = 30
        Me.cboAnzeigeArtenauswahl.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboAnzeigeArtenauswahl.FileDialog_FilterIndex = 1
        Me.cboAnzeigeArtenauswahl.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboAnzeigeArtenauswahl.FileDialog_ShowNewFolderButton = True
        Me.cboAnzeigeArtenauswahl.ForeColor = System.Drawing.Color.Coral
        Me.cboAnzeigeArtenauswahl.IsButtonEnabled = True
        Me.cboAnzeigeArtenauswahl.IsButtonVisible = False
        Me.cboAnzeigeArtenauswahl.IsCheckForDistinctValues = True
        Me.cboAnzeigeArtenauswahl.IsCheckForListItems = False
        Me.cboAnzeigeArtenauswahl.IsDisableEvents = False
        Me.cboAnzeigeArtenauswahl.IsEinheitVisible = False
        Me.cboAnzeigeArtenauswahl.IsLabelBold = False
        Me.cboAnzeigeArtenauswahl.IsLabelVisible = False
        Me.cboAnzeigeArtenauswahl.IsMultiLine = False
        Me.cboAnzeigeArtenauswahl.IsReadOnly = False
        Me.cboAnzeigeArtenauswahl.IsShowActiveBackColor = False
        Me.cboAnzeigeArtenauswahl.IsShowReadOnlyBackColor = True
        Me.cboAnzeigeArtenauswahl.IsSorted = True
        Me.cboAnzeigeArtenauswahl.IsUseAdjustWidthComboBox = True
        Me.cboAnzeigeArtenauswahl.Label = ""
        Me.cboAnzeigeArtenauswahl.LabelWidth = 120
        Me.cboAnzeigeArtenauswahl.Location = New System.Drawing.Point(288, 437)
        Me.cboAnzeigeArtenauswahl.Margin = New System.Windows.Forms.Padding(1)
        Me.cboAnzeigeArtenauswahl.MaxLength = 0
        Me.cboAnzeigeArtenauswahl.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboAnzeigeArtenauswahl.Name = "cboAnzeigeArtenauswahl"
        Me.cboAnzeigeArtenauswahl.OLEDBConnection = Nothing
        Me.cboAnzeigeArtenauswahl.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboAnzeigeArtenauswahl.SelectOnFocus = True
        Me.cboAnzeigeArtenauswahl.SelectSQL = ""
        Me.cboAnzeigeArtenauswahl.Size = New System.Drawing.Size(340, 21)
        Me.cboAnzeigeArtenauswahl.TabIndex = 14
        Me.cboAnzeigeArtenauswahl.TagExt = Nothing
        Me.cboAnzeigeArtenauswahl.TextActiveBackColor = System.Drawing.Color.White
        Me.cboAnzeigeArtenauswahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboAnzeigeArtenauswahl.TextBackColor = System.Drawing.Color.White
        Me.cboAnzeigeArtenauswahl.TextBorderColor = Nothing
        Me.cboAnzeigeArtenauswahl.TextColor = System.Drawing.Color.Black
        Me.cboAnzeigeArtenauswahl.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboAnzeigeArtenauswahl.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboAnzeigeArtenauswahl.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboAnzeigeArtenauswahl.Value = ""
        Me.cboAnzeigeArtenauswahl.ValueMember = ""
        '
        'lblAnzeigeArten
        '
        Me.lblAnzeigeArten.Location = New System.Drawing.Point(17, 438)
        Me.lblAnzeigeArten.Name = "lblAnzeigeArten"
        Me.lblAnzeigeArten.Size = New System.Drawing.Size(131, 20)
        Me.lblAnzeigeArten.TabIndex = 13
        Me.lblAnzeigeArten.Values.Text = "Anzeige Artenauswahl"
        '
        'chkIsUseListItemStyles
        '
        Me.chkIsUseListItemStyles.Location = New System.Drawing.Point(17, 568)
        Me.chkIsUseListItemStyles.Name = "chkIsUseListItemStyles"
        Me.chkIsUseListItemStyles.Size = New System.Drawing.Size(352, 20)
        Me.chkIsUseListItemStyles.TabIndex = 21
        Me.chkIsUseListItemStyles.Values.Text = "Synonyme und ungültige Taxa in Artenauswahl hervorheben"
        '
        'chkIsShowOnlyBundeslandArten
        '
        Me.chkIsShowOnlyBundeslandArten.Location = New System.Drawing.Point(17, 594)
        Me.chkIsShowOnlyBundeslandArten.Name = "chkIsShowOnlyBundeslandArten"
        Me.chkIsShowOnlyBundeslandArten.Size = New System.Drawing.Size(356, 20)
        Me.chkIsShowOnlyBundeslandArten.TabIndex = 22
        Me.chkIsShowOnlyBundeslandArten.Values.Text = "Artenauswahlliste nach Bundeslandvorkommen einschränken"
        '
        'txtDeleteRows
        '
        Me.txtDeleteRows.AccessibleName = "Label1"
        Me.txtDeleteRows.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDeleteRows.AllowedChars = "0123456789"
        Me.txtDeleteRows.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDeleteRows.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDeleteRows.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDeleteRows.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDeleteRows.ButtonImageUser = Nothing
        Me.txtDeleteRows.ButtonTabStop = False
        Me.txtDeleteRows.ButtonToolTip = ""
        Me.txtDeleteRows.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDeleteRows.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDeleteRows.ContextMenuInt = Nothing
        Me.txtDeleteRows.DisplayMember = ""
        Me.txtDeleteRows.DisplayText = ""
        Me.txtDeleteRows.DropDownWidth = 80
        Me.txtDeleteRows.EingabeToolTip = ""
        Me.txtDeleteRows.Einheit = "Label1"
        Me.txtDeleteRows.EinheitWidth = 30
        Me.txtDeleteRows.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDeleteRows.FileDialog_FilterIndex = 1
        Me.txtDeleteRows.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDeleteRows.FileDialog_ShowNewFolderButton = True
        Me.txtDeleteRows.ForeColor = System.Drawing.Color.Coral
        Me.txtDeleteRows.IsButtonEnabled = True
        Me.txtDeleteRows.IsButtonVisible = False
        Me.txtDeleteRows.IsCheckForDistinctValues = True
        Me.txtDeleteRows.IsCheckForListItems = False
        Me.txtDeleteRows.IsDisableEvents = False
        Me.txtDeleteRows.IsEinheitVisible = False
        Me.txtDeleteRows.IsLabelBold = False
        Me.txtDeleteRows.IsLabelVisible = False
        Me.txtDeleteRows.IsMultiLine = False
        Me.txtDeleteRows.IsReadOnly = False
        Me.txtDeleteRows.IsShowActiveBackColor = False
        Me.txtDeleteRows.IsShowReadOnlyBackColor = True
        Me.txtDeleteRows.IsSorted = True
        Me.txtDeleteRows.IsUseAdjustWidthComboBox = True
        Me.txtDeleteRows.Label = "Label1"
        Me.txtDeleteRows.LabelWidth = 120
        Me.txtDeleteRows.Location = New System.Drawing.Point(288, 320)
        Me.txtDeleteRows.MaxLength = 32767
        Me.txtDeleteRows.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDeleteRows.Name = "txtDeleteRows"
        Me.txtDeleteRows.OLEDBConnection = Nothing
        Me.txtDeleteRows.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDeleteRows.SelectOnFocus = True
        Me.txtDeleteRows.SelectSQL = ""
        Me.txtDeleteRows.Size = New System.Drawing.Size(340, 21)
        Me.txtDeleteRows.TabIndex = 10
        Me.txtDeleteRows.TagExt = Nothing
        Me.txtDeleteRows.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDeleteRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDeleteRows.TextBackColor = System.Drawing.Color.White
        Me.txtDeleteRows.TextBorderColor = Nothing
        Me.txtDeleteRows.TextColor = System.Drawing.Color.Black
        Me.txtDeleteRows.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDeleteRows.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDeleteRows.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDeleteRows.Value = ""
        Me.txtDeleteRows.ValueMember = ""
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(15, 319)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(246, 20)
        Me.KryptonLabel5.TabIndex = 9
        Me.KryptonLabel5.Values.Text = "Anzahl zu löschender Datensätze pro Batch"
        '
        'chkIsShowTaxaUngueltig
        '
        Me.chkIsShowTaxaUngueltig.Location = New System.Drawing.Point(17, 542)
        Me.chkIsShowTaxaUngueltig.Name = "chkIsShowTaxaUngueltig"
        Me.chkIsShowTaxaUngueltig.Size = New System.Drawing.Size(312, 20)
        Me.chkIsShowTaxaUngueltig.TabIndex = 20
        Me.chkIsShowTaxaUngueltig.Values.Text = "Ungültige Taxa bei der Erfassung von Arten anzeigen"
        '
        'chkIsShowTaxaSynonyme
        '
        Me.chkIsShowTaxaSynonyme.Location = New System.Drawing.Point(17, 516)
        Me.chkIsShowTaxaSynonyme.Name = "chkIsShowTaxaSynonyme"
        Me.chkIsShowTaxaSynonyme.Size = New System.Drawing.Size(287, 20)
        Me.chkIsShowTaxaSynonyme.TabIndex = 19
        Me.chkIsShowTaxaSynonyme.Values.Text = "Synonyme bei der Erfassung von Arten anzeigen"
        '
        'cboBundesland
        '
        Me.cboBundesland.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
        Me.cboBundesland.IncludeAWZ = False
        Me.cboBundesland.IncludeDL = True
        Me.cboBundesland.IncludeNoItem = False
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.IsShowActiveBackColor = False
        Me.cboBundesland.IsShowReadOnlyBackColor = True
        Me.cboBundesland.Label = ""
        Me.cboBundesland.LabelWidth = 0
        Me.cboBundesland.Location = New System.Drawing.Point(288, 241)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(340, 23)
        Me.cboBundesland.TabIndex = 4
        Me.cboBundesland.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBackColor = System.Drawing.Color.White
        Me.cboBundesland.TextBorderColor = Nothing
        Me.cboBundesland.TextColor = System.Drawing.Color.Black
        Me.cboBundesland.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBundesland.TextReadOnlyColor = System.Drawing.Color.Black
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(665, 747)
        Me.PanelMain.TabIndex = 28
        '
        'txtWorkerItemsSplitterCount
        '
        Me.txtWorkerItemsSplitterCount.AccessibleName = "Label1"
        Me.txtWorkerItemsSplitterCount.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWorkerItemsSplitterCount.AllowedChars = "0123456789"
        Me.txtWorkerItemsSplitterCount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWorkerItemsSplitterCount.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWorkerItemsSplitterCount.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWorkerItemsSplitterCount.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWorkerItemsSplitterCount.ButtonImageUser = Nothing
        Me.txtWorkerItemsSplitterCount.ButtonTabStop = False
        Me.txtWorkerItemsSplitterCount.ButtonToolTip = ""
        Me.txtWorkerItemsSplitterCount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWorkerItemsSplitterCount.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtWorkerItemsSplitterCount.ContextMenuInt = Nothing
        Me.txtWorkerItemsSplitterCount.DisplayMember = ""
        Me.txtWorkerItemsSplitterCount.DisplayText = ""
        Me.txtWorkerItemsSplitterCount.DropDownWidth = 80
        Me.txtWorkerItemsSplitterCount.EingabeToolTip = ""
        Me.txtWorkerItemsSplitterCount.Einheit = "Label1"
        Me.txtWorkerItemsSplitterCount.EinheitWidth = 30
        Me.txtWorkerItemsSplitterCount.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtWorkerItemsSplitterCount.FileDialog_FilterIndex = 1
        Me.txtWorkerItemsSplitterCount.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtWorkerItemsSplitterCount.FileDialog_ShowNewFolderButton = True
        Me.txtWorkerItemsSplitterCount.ForeColor = System.Drawing.Color.Coral
        Me.txtWorkerItemsSplitterCount.IsButtonEnabled = True
        Me.txtWorkerItemsSplitterCount.IsButtonVisible = False
        Me.txtWorkerItemsSplitterCount.IsCheckForDistinctValues = True
        Me.txtWorkerItemsSplitterCount.IsCheckForListItems = False
        Me.txtWorkerItemsSplitterCount.IsDisableEvents = False
        Me.txtWorkerItemsSplitterCount.IsEinheitVisible = False
        Me.txtWorkerItemsSplitterCount.IsLabelBold = False
        Me.txtWorkerItemsSplitterCount.IsLabelVisible = False
        Me.txtWorkerItemsSplitterCount.IsMultiLine = False
        Me.txtWorkerItemsSplitterCount.IsReadOnly = False
        Me.txtWorkerItemsSplitterCount.IsShowActiveBackColor = False
        Me.txtWorkerItemsSplitterCount.IsShowReadOnlyBackColor = True
        Me.txtWorkerItemsSplitterCount.IsSorted = True
        Me.txtWorkerItemsSplitterCount.IsUseAdjustWidthComboBox = True
        Me.txtWorkerItemsSplitterCount.Label = "Label1"
        Me.txtWorkerItemsSplitterCount.LabelWidth = 120
        Me.txtWorkerItemsSplitterCount.Location = New System.Drawing.Point(288, 347)
        Me.txtWorkerItemsSplitterCount.MaxLength = 32767
        Me.txtWorkerItemsSplitterCount.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWorkerItemsSplitterCount.Name = "txtWorkerItemsSplitterCount"
        Me.txtWorkerItemsSplitterCount.OLEDBConnection = Nothing
        Me.txtWorkerItemsSplitterCount.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWorkerItemsSplitterCount.SelectOnFocus = True
        Me.txtWorkerItemsSplitterCount.SelectSQL = ""
        Me.txtWorkerItemsSplitterCount.Size = New System.Drawing.Size(340, 21)
        Me.txtWorkerItemsSplitterCount.TabIndex = 12
        Me.txtWorkerItemsSplitterCount.TagExt = Nothing
        Me.txtWorkerItemsSplitterCount.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWorkerItemsSplitterCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWorkerItemsSplitterCount.TextBackColor = System.Drawing.Color.White
        Me.txtWorkerItemsSplitterCount.TextBorderColor = Nothing
        Me.txtWorkerItemsSplitterCount.TextColor = System.Drawing.Color.Black
        Me.txtWorkerItemsSplitterCount.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtWorkerItemsSplitterCount.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtWorkerItemsSplitterCount.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtWorkerItemsSplitterCount.Value = ""
        Me.txtWorkerItemsSplitterCount.ValueMember = ""
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(15, 346)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(258, 20)
        Me.KryptonLabel1.TabIndex = 11
        Me.KryptonLabel1.Values.Text = "Anzahl maximale Datensätze in Worker-Items"
        '
        'ctlOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlOptions"
        Me.Size = New System.Drawing.Size(665, 747)
        CType(Me.cboIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.PanelMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkCheckUpdate As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkSchreibschutz As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkInfoBackup As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblBundesland As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblIcon As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Combo_Bundesland
    Friend WithEvents lblBiotop As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboBiotoptyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboIcon As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents chkLogForDaten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cboArtenTypMin As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblArtentypMin As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboArtenTypMax As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblArtentypMax As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents chkIsShowTaxaUngueltig As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkIsShowTaxaSynonyme As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtDeleteRows As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkIsUseListItemStyles As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkIsShowOnlyBundeslandArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboAnzeigeArtenauswahl As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblAnzeigeArten As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkIsAlertBundeslandArten As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtWorkerItemsSplitterCount As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
