<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlErweiterungen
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
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkShowBirdBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowTaxaPflege = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowOrteUndGebiete = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtFFHLRTMaxArtenForCheckboxes = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkShowFischkataster = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowEingabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowKarte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowWebTileKarte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkSortAlphabetic = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkShowMonitoringWolf = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowErweiterungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowBatBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowGruppenansicht = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkJahrAutomatisch = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkUseFFHBewertungTGs = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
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
        Me.PanelMain.Size = New System.Drawing.Size(664, 676)
        Me.PanelMain.TabIndex = 18
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkUseFFHBewertungTGs)
        Me.GroupPanel.Controls.Add(Me.chkShowBirdBase)
        Me.GroupPanel.Controls.Add(Me.chkShowTaxaPflege)
        Me.GroupPanel.Controls.Add(Me.chkShowOrteUndGebiete)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel2)
        Me.GroupPanel.Controls.Add(Me.txtFFHLRTMaxArtenForCheckboxes)
        Me.GroupPanel.Controls.Add(Me.Header5)
        Me.GroupPanel.Controls.Add(Me.chkShowFischkataster)
        Me.GroupPanel.Controls.Add(Me.chkShowEingabe)
        Me.GroupPanel.Controls.Add(Me.chkShowKarte)
        Me.GroupPanel.Controls.Add(Me.chkShowWebTileKarte)
        Me.GroupPanel.Controls.Add(Me.chkSortAlphabetic)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.chkShowMonitoringWolf)
        Me.GroupPanel.Controls.Add(Me.chkShowMonitoring)
        Me.GroupPanel.Controls.Add(Me.chkShowErweiterungen)
        Me.GroupPanel.Controls.Add(Me.chkShowBatBase)
        Me.GroupPanel.Controls.Add(Me.chkShowGruppenansicht)
        Me.GroupPanel.Controls.Add(Me.txtJahr)
        Me.GroupPanel.Controls.Add(Me.chkJahrAutomatisch)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(664, 672)
        Me.GroupPanel.TabIndex = 0
        '
        'chkShowBirdBase
        '
        Me.chkShowBirdBase.Location = New System.Drawing.Point(20, 195)
        Me.chkShowBirdBase.Name = "chkShowBirdBase"
        Me.chkShowBirdBase.Size = New System.Drawing.Size(377, 20)
        Me.chkShowBirdBase.TabIndex = 6
        Me.chkShowBirdBase.Values.ExtraText = "(Beringung von Vögeln, Beringungszentrale Hiddensee)"
        Me.chkShowBirdBase.Values.Text = "BirdBase"
        '
        'chkShowTaxaPflege
        '
        Me.chkShowTaxaPflege.Location = New System.Drawing.Point(20, 325)
        Me.chkShowTaxaPflege.Name = "chkShowTaxaPflege"
        Me.chkShowTaxaPflege.Size = New System.Drawing.Size(134, 20)
        Me.chkShowTaxaPflege.TabIndex = 11
        Me.chkShowTaxaPflege.Values.Text = "Referenzlistenpflege"
        '
        'chkShowOrteUndGebiete
        '
        Me.chkShowOrteUndGebiete.Location = New System.Drawing.Point(20, 91)
        Me.chkShowOrteUndGebiete.Name = "chkShowOrteUndGebiete"
        Me.chkShowOrteUndGebiete.Size = New System.Drawing.Size(399, 20)
        Me.chkShowOrteUndGebiete.TabIndex = 2
        Me.chkShowOrteUndGebiete.Values.ExtraText = "(Erfassung von gespeicherten Orten und Gebieten)"
        Me.chkShowOrteUndGebiete.Values.Text = "Orte und Gebiete"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(15, 553)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(251, 20)
        Me.KryptonLabel2.TabIndex = 17
        Me.KryptonLabel2.Values.Text = "LRT: Artenauswahl: max. Anzahl Checkboxen  "
        '
        'txtFFHLRTMaxArtenForCheckboxes
        '
        Me.txtFFHLRTMaxArtenForCheckboxes.AccessibleName = "Label1"
        Me.txtFFHLRTMaxArtenForCheckboxes.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFFHLRTMaxArtenForCheckboxes.AllowedChars = "0123456789"
        Me.txtFFHLRTMaxArtenForCheckboxes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFFHLRTMaxArtenForCheckboxes.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFFHLRTMaxArtenForCheckboxes.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFFHLRTMaxArtenForCheckboxes.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFFHLRTMaxArtenForCheckboxes.ButtonImageUser = Nothing
        Me.txtFFHLRTMaxArtenForCheckboxes.ButtonTabStop = False
        Me.txtFFHLRTMaxArtenForCheckboxes.ButtonToolTip = ""
        Me.txtFFHLRTMaxArtenForCheckboxes.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFFHLRTMaxArtenForCheckboxes.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFFHLRTMaxArtenForCheckboxes.ContextMenuInt = Nothing
        Me.txtFFHLRTMaxArtenForCheckboxes.DisplayMember = ""
        Me.txtFFHLRTMaxArtenForCheckboxes.DisplayText = ""
        Me.txtFFHLRTMaxArtenForCheckboxes.DropDownWidth = 80
        Me.txtFFHLRTMaxArtenForCheckboxes.EingabeToolTip = ""
        Me.txtFFHLRTMaxArtenForCheckboxes.Einheit = "Label1"
        Me.txtFFHLRTMaxArtenForCheckboxes.EinheitWidth = 30
        Me.txtFFHLRTMaxArtenForCheckboxes.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtFFHLRTMaxArtenForCheckboxes.FileDialog_FilterIndex = 1
        Me.txtFFHLRTMaxArtenForCheckboxes.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtFFHLRTMaxArtenForCheckboxes.FileDialog_ShowNewFolderButton = True
        Me.txtFFHLRTMaxArtenForCheckboxes.ForeColor = System.Drawing.Color.Coral
        Me.txtFFHLRTMaxArtenForCheckboxes.IsButtonEnabled = True
        Me.txtFFHLRTMaxArtenForCheckboxes.IsButtonVisible = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsCheckForDistinctValues = True
        Me.txtFFHLRTMaxArtenForCheckboxes.IsCheckForListItems = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsDisableEvents = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsEinheitVisible = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsLabelBold = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsLabelVisible = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsMultiLine = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsReadOnly = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsShowActiveBackColor = False
        Me.txtFFHLRTMaxArtenForCheckboxes.IsShowReadOnlyBackColor = True
        Me.txtFFHLRTMaxArtenForCheckboxes.IsSorted = True
        Me.txtFFHLRTMaxArtenForCheckboxes.IsUseAdjustWidthComboBox = True
        Me.txtFFHLRTMaxArtenForCheckboxes.Label = "Label1"
        Me.txtFFHLRTMaxArtenForCheckboxes.LabelWidth = 120
        Me.txtFFHLRTMaxArtenForCheckboxes.Location = New System.Drawing.Point(281, 552)
        Me.txtFFHLRTMaxArtenForCheckboxes.MaxLength = 3
        Me.txtFFHLRTMaxArtenForCheckboxes.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFFHLRTMaxArtenForCheckboxes.Name = "txtFFHLRTMaxArtenForCheckboxes"
        Me.txtFFHLRTMaxArtenForCheckboxes.OLEDBConnection = Nothing
        Me.txtFFHLRTMaxArtenForCheckboxes.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFFHLRTMaxArtenForCheckboxes.SelectOnFocus = True
        Me.txtFFHLRTMaxArtenForCheckboxes.SelectSQL = ""
        Me.txtFFHLRTMaxArtenForCheckboxes.Size = New System.Drawing.Size(343, 21)
        Me.txtFFHLRTMaxArtenForCheckboxes.TabIndex = 18
        Me.txtFFHLRTMaxArtenForCheckboxes.TagExt = Nothing
        Me.txtFFHLRTMaxArtenForCheckboxes.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFFHLRTMaxArtenForCheckboxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFFHLRTMaxArtenForCheckboxes.TextBackColor = System.Drawing.Color.White
        Me.txtFFHLRTMaxArtenForCheckboxes.TextBorderColor = Nothing
        Me.txtFFHLRTMaxArtenForCheckboxes.TextColor = System.Drawing.Color.Black
        Me.txtFFHLRTMaxArtenForCheckboxes.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtFFHLRTMaxArtenForCheckboxes.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFFHLRTMaxArtenForCheckboxes.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFFHLRTMaxArtenForCheckboxes.Value = ""
        Me.txtFFHLRTMaxArtenForCheckboxes.ValueMember = ""
        '
        'Header5
        '
        Me.Header5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header5.AutoSize = False
        Me.Header5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header5.Location = New System.Drawing.Point(0, 490)
        Me.Header5.Name = "Header5"
        Me.Header5.Size = New System.Drawing.Size(661, 30)
        Me.Header5.TabIndex = 15
        Me.Header5.Values.Description = ""
        Me.Header5.Values.Heading = "FFH-Monitoring"
        Me.Header5.Values.Image = Nothing
        '
        'chkShowFischkataster
        '
        Me.chkShowFischkataster.Location = New System.Drawing.Point(20, 247)
        Me.chkShowFischkataster.Name = "chkShowFischkataster"
        Me.chkShowFischkataster.Size = New System.Drawing.Size(94, 20)
        Me.chkShowFischkataster.TabIndex = 8
        Me.chkShowFischkataster.Values.Text = "Fischkataster"
        '
        'chkShowEingabe
        '
        Me.chkShowEingabe.Location = New System.Drawing.Point(20, 39)
        Me.chkShowEingabe.Name = "chkShowEingabe"
        Me.chkShowEingabe.Size = New System.Drawing.Size(245, 20)
        Me.chkShowEingabe.TabIndex = 0
        Me.chkShowEingabe.Values.ExtraText = "(Erfassung von Beobachtungen)"
        Me.chkShowEingabe.Values.Text = "Eingabe"
        '
        'chkShowKarte
        '
        Me.chkShowKarte.Location = New System.Drawing.Point(20, 117)
        Me.chkShowKarte.Name = "chkShowKarte"
        Me.chkShowKarte.Size = New System.Drawing.Size(215, 20)
        Me.chkShowKarte.TabIndex = 3
        Me.chkShowKarte.Values.ExtraText = "(Statische Bundeslandkarten)"
        Me.chkShowKarte.Values.Text = "Karte"
        '
        'chkShowWebTileKarte
        '
        Me.chkShowWebTileKarte.Location = New System.Drawing.Point(20, 143)
        Me.chkShowWebTileKarte.Name = "chkShowWebTileKarte"
        Me.chkShowWebTileKarte.Size = New System.Drawing.Size(388, 20)
        Me.chkShowWebTileKarte.TabIndex = 4
        Me.chkShowWebTileKarte.Values.ExtraText = "(Zoomfähige topographische Karten und Luftbilder)"
        Me.chkShowWebTileKarte.Values.Text = "WebTile-Karte"
        '
        'chkSortAlphabetic
        '
        Me.chkSortAlphabetic.Location = New System.Drawing.Point(20, 641)
        Me.chkSortAlphabetic.Name = "chkSortAlphabetic"
        Me.chkSortAlphabetic.Size = New System.Drawing.Size(267, 20)
        Me.chkSortAlphabetic.TabIndex = 20
        Me.chkSortAlphabetic.Values.Text = "Orte in Erweiterungen alphabetisch sortieren"
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 605)
        Me.Header4.Name = "Header4"
        Me.Header4.Size = New System.Drawing.Size(661, 30)
        Me.Header4.TabIndex = 19
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Weitere Optionen"
        Me.Header4.Values.Image = Nothing
        '
        'chkShowMonitoringWolf
        '
        Me.chkShowMonitoringWolf.Location = New System.Drawing.Point(20, 273)
        Me.chkShowMonitoringWolf.Name = "chkShowMonitoringWolf"
        Me.chkShowMonitoringWolf.Size = New System.Drawing.Size(114, 20)
        Me.chkShowMonitoringWolf.TabIndex = 9
        Me.chkShowMonitoringWolf.Values.Text = "Monitoring Wolf"
        '
        'chkShowMonitoring
        '
        Me.chkShowMonitoring.Location = New System.Drawing.Point(20, 299)
        Me.chkShowMonitoring.Name = "chkShowMonitoring"
        Me.chkShowMonitoring.Size = New System.Drawing.Size(111, 20)
        Me.chkShowMonitoring.TabIndex = 10
        Me.chkShowMonitoring.Values.Text = "FFH-Monitoring"
        '
        'chkShowErweiterungen
        '
        Me.chkShowErweiterungen.Location = New System.Drawing.Point(20, 221)
        Me.chkShowErweiterungen.Name = "chkShowErweiterungen"
        Me.chkShowErweiterungen.Size = New System.Drawing.Size(490, 20)
        Me.chkShowErweiterungen.TabIndex = 7
        Me.chkShowErweiterungen.Values.ExtraText = "(für quartierbezogene Erfassungen zb.: Biber, Fledermäuse, Großvögel)"
        Me.chkShowErweiterungen.Values.Text = "Erweiterungen"
        '
        'chkShowBatBase
        '
        Me.chkShowBatBase.Location = New System.Drawing.Point(20, 169)
        Me.chkShowBatBase.Name = "chkShowBatBase"
        Me.chkShowBatBase.Size = New System.Drawing.Size(455, 20)
        Me.chkShowBatBase.TabIndex = 5
        Me.chkShowBatBase.Values.ExtraText = "(Beringung von Fledermäusen, Beringungszentrale Dresden und Bonn)"
        Me.chkShowBatBase.Values.Text = "BatBase"
        '
        'chkShowGruppenansicht
        '
        Me.chkShowGruppenansicht.Location = New System.Drawing.Point(20, 65)
        Me.chkShowGruppenansicht.Name = "chkShowGruppenansicht"
        Me.chkShowGruppenansicht.Size = New System.Drawing.Size(439, 20)
        Me.chkShowGruppenansicht.TabIndex = 1
        Me.chkShowGruppenansicht.Values.ExtraText = "(Erfassung von Beobachtungen an einem Beobachtungsort)"
        Me.chkShowGruppenansicht.Values.Text = "Gruppenansicht"
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleName = "Jahr"
        Me.txtJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahr.AllowedChars = "0123456789"
        Me.txtJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahr.ButtonImageUser = Nothing
        Me.txtJahr.ButtonTabStop = False
        Me.txtJahr.ButtonToolTip = ""
        Me.txtJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahr.ContextMenuInt = Nothing
        Me.txtJahr.DisplayMember = ""
        Me.txtJahr.DisplayText = ""
        Me.txtJahr.DropDownWidth = 80
        Me.txtJahr.EingabeToolTip = ""
        Me.txtJahr.Einheit = "Label1"
        Me.txtJahr.EinheitWidth = 30
        Me.txtJahr.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtJahr.FileDialog_FilterIndex = 1
        Me.txtJahr.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtJahr.FileDialog_ShowNewFolderButton = True
        Me.txtJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtJahr.IsButtonEnabled = True
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsCheckForDistinctValues = True
        Me.txtJahr.IsCheckForListItems = False
        Me.txtJahr.IsDisableEvents = False
        Me.txtJahr.IsEinheitVisible = False
        Me.txtJahr.IsLabelBold = False
        Me.txtJahr.IsLabelVisible = True
        Me.txtJahr.IsMultiLine = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.IsShowActiveBackColor = False
        Me.txtJahr.IsShowReadOnlyBackColor = True
        Me.txtJahr.IsSorted = True
        Me.txtJahr.IsUseAdjustWidthComboBox = True
        Me.txtJahr.Label = "Jahr"
        Me.txtJahr.LabelWidth = 50
        Me.txtJahr.Location = New System.Drawing.Point(32, 437)
        Me.txtJahr.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahr.MaxLength = 4
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OLEDBConnection = Nothing
        Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.SelectSQL = ""
        Me.txtJahr.Size = New System.Drawing.Size(110, 21)
        Me.txtJahr.TabIndex = 14
        Me.txtJahr.TagExt = Nothing
        Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtJahr.TextBackColor = System.Drawing.Color.White
        Me.txtJahr.TextBorderColor = Nothing
        Me.txtJahr.TextColor = System.Drawing.Color.Black
        Me.txtJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJahr.Value = ""
        Me.txtJahr.ValueMember = ""
        '
        'chkJahrAutomatisch
        '
        Me.chkJahrAutomatisch.Location = New System.Drawing.Point(20, 413)
        Me.chkJahrAutomatisch.Name = "chkJahrAutomatisch"
        Me.chkJahrAutomatisch.Size = New System.Drawing.Size(229, 20)
        Me.chkJahrAutomatisch.TabIndex = 13
        Me.chkJahrAutomatisch.Values.Text = "Eingabefeld »Jahr« automatisch füllen"
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 377)
        Me.Header2.Name = "Header2"
        Me.Header2.Size = New System.Drawing.Size(661, 30)
        Me.Header2.TabIndex = 12
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "Erweiterung Biber"
        Me.Header2.Values.Image = Nothing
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
        Me.Header1.Values.Heading = "Sichtbarkeit der Module und Erweiterungen"
        Me.Header1.Values.Image = Nothing
        '
        'chkUseFFHBewertungTGs
        '
        Me.chkUseFFHBewertungTGs.Location = New System.Drawing.Point(20, 526)
        Me.chkUseFFHBewertungTGs.Name = "chkUseFFHBewertungTGs"
        Me.chkUseFFHBewertungTGs.Size = New System.Drawing.Size(255, 20)
        Me.chkUseFFHBewertungTGs.TabIndex = 16
        Me.chkUseFFHBewertungTGs.Values.Text = "Bewertungen auch für Teilgebiete erfassen"
        '
        'ctlErweiterungen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlErweiterungen"
        Me.Size = New System.Drawing.Size(664, 676)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkSortAlphabetic As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkShowMonitoringWolf As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowMonitoring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowErweiterungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowBatBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowGruppenansicht As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkJahrAutomatisch As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkShowWebTileKarte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowEingabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowKarte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowFischkataster As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtFFHLRTMaxArtenForCheckboxes As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkShowOrteUndGebiete As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowTaxaPflege As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowBirdBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseFFHBewertungTGs As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
