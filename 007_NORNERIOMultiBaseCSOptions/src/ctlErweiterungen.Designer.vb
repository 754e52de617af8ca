<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlErweiterungen
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.GroupPanel = New System.Windows.Forms.Panel
        Me.chkShowEingabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowKarte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowWebTileKarte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkSortAlphabetic = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.chkShowMonitoringWolf = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowMonitoring = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowErweiterungen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowBatBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowGis = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowGruppenansicht = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkShowZusatzfelder = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtJahr = New NORNERIO.Standard.Controls.EingabeStyle
        Me.lblJahr = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkJahrAutomatisch = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.chkShowBirdBase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.PanelMain.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(583, 534)
        Me.PanelMain.TabIndex = 18
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkShowBirdBase)
        Me.GroupPanel.Controls.Add(Me.chkShowEingabe)
        Me.GroupPanel.Controls.Add(Me.chkShowKarte)
        Me.GroupPanel.Controls.Add(Me.chkShowWebTileKarte)
        Me.GroupPanel.Controls.Add(Me.chkSortAlphabetic)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.chkShowMonitoringWolf)
        Me.GroupPanel.Controls.Add(Me.chkShowMonitoring)
        Me.GroupPanel.Controls.Add(Me.chkShowErweiterungen)
        Me.GroupPanel.Controls.Add(Me.chkShowBatBase)
        Me.GroupPanel.Controls.Add(Me.chkShowGis)
        Me.GroupPanel.Controls.Add(Me.chkShowGruppenansicht)
        Me.GroupPanel.Controls.Add(Me.chkShowZusatzfelder)
        Me.GroupPanel.Controls.Add(Me.txtJahr)
        Me.GroupPanel.Controls.Add(Me.lblJahr)
        Me.GroupPanel.Controls.Add(Me.chkJahrAutomatisch)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(600, 526)
        Me.GroupPanel.TabIndex = 0
        '
        'chkShowEingabe
        '
        Me.chkShowEingabe.Location = New System.Drawing.Point(20, 39)
        Me.chkShowEingabe.Name = "chkShowEingabe"
        Me.chkShowEingabe.Size = New System.Drawing.Size(238, 20)
        Me.chkShowEingabe.TabIndex = 1
        Me.chkShowEingabe.Values.ExtraText = "Erfassung von Beobachtungen"
        Me.chkShowEingabe.Values.Text = "Eingabe"
        '
        'chkShowKarte
        '
        Me.chkShowKarte.Location = New System.Drawing.Point(20, 117)
        Me.chkShowKarte.Name = "chkShowKarte"
        Me.chkShowKarte.Size = New System.Drawing.Size(208, 20)
        Me.chkShowKarte.TabIndex = 4
        Me.chkShowKarte.Values.ExtraText = "Statische Bundeslandkarten"
        Me.chkShowKarte.Values.Text = "Karte"
        '
        'chkShowWebTileKarte
        '
        Me.chkShowWebTileKarte.Location = New System.Drawing.Point(20, 169)
        Me.chkShowWebTileKarte.Name = "chkShowWebTileKarte"
        Me.chkShowWebTileKarte.Size = New System.Drawing.Size(374, 20)
        Me.chkShowWebTileKarte.TabIndex = 6
        Me.chkShowWebTileKarte.Values.ExtraText = "Zoomfähige topographisch Karten und Luftbilder"
        Me.chkShowWebTileKarte.Values.Text = "WebTile-Karte"
        '
        'chkSortAlphabetic
        '
        Me.chkSortAlphabetic.Location = New System.Drawing.Point(20, 494)
        Me.chkSortAlphabetic.Name = "chkSortAlphabetic"
        Me.chkSortAlphabetic.Size = New System.Drawing.Size(267, 20)
        Me.chkSortAlphabetic.TabIndex = 16
        Me.chkSortAlphabetic.Values.Text = "Orte in Erweiterungen alphabetisch sortieren"
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 458)
        Me.Header4.Name = "Header4"
        Me.Header4.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header4.Size = New System.Drawing.Size(583, 30)
        Me.Header4.TabIndex = 15
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "Weitere Optionen"
        Me.Header4.Values.Image = Nothing
        '
        'chkShowMonitoringWolf
        '
        Me.chkShowMonitoringWolf.Location = New System.Drawing.Point(19, 273)
        Me.chkShowMonitoringWolf.Name = "chkShowMonitoringWolf"
        Me.chkShowMonitoringWolf.Size = New System.Drawing.Size(114, 20)
        Me.chkShowMonitoringWolf.TabIndex = 9
        Me.chkShowMonitoringWolf.Values.Text = "Monitoring Wolf"
        '
        'chkShowMonitoring
        '
        Me.chkShowMonitoring.Location = New System.Drawing.Point(19, 299)
        Me.chkShowMonitoring.Name = "chkShowMonitoring"
        Me.chkShowMonitoring.Size = New System.Drawing.Size(111, 20)
        Me.chkShowMonitoring.TabIndex = 10
        Me.chkShowMonitoring.Values.Text = "FFH-Monitoring"
        '
        'chkShowErweiterungen
        '
        Me.chkShowErweiterungen.Location = New System.Drawing.Point(19, 247)
        Me.chkShowErweiterungen.Name = "chkShowErweiterungen"
        Me.chkShowErweiterungen.Size = New System.Drawing.Size(469, 20)
        Me.chkShowErweiterungen.TabIndex = 8
        Me.chkShowErweiterungen.Values.ExtraText = "für quartierbezogene Erfassungen (Biber, Fledermäuse, Großvögel)"
        Me.chkShowErweiterungen.Values.Text = "Erweiterungen"
        '
        'chkShowBatBase
        '
        Me.chkShowBatBase.Location = New System.Drawing.Point(20, 195)
        Me.chkShowBatBase.Name = "chkShowBatBase"
        Me.chkShowBatBase.Size = New System.Drawing.Size(447, 20)
        Me.chkShowBatBase.TabIndex = 7
        Me.chkShowBatBase.Values.ExtraText = "Beringung von Fledermäusen, Beringungszentrale Dresden und Bonn"
        Me.chkShowBatBase.Values.Text = "BatBase"
        '
        'chkShowGis
        '
        Me.chkShowGis.Location = New System.Drawing.Point(20, 143)
        Me.chkShowGis.Name = "chkShowGis"
        Me.chkShowGis.Size = New System.Drawing.Size(174, 20)
        Me.chkShowGis.TabIndex = 5
        Me.chkShowGis.Values.ExtraText = "Geoinformationssystem"
        Me.chkShowGis.Values.Text = "Gis"
        '
        'chkShowGruppenansicht
        '
        Me.chkShowGruppenansicht.Location = New System.Drawing.Point(20, 91)
        Me.chkShowGruppenansicht.Name = "chkShowGruppenansicht"
        Me.chkShowGruppenansicht.Size = New System.Drawing.Size(431, 20)
        Me.chkShowGruppenansicht.TabIndex = 3
        Me.chkShowGruppenansicht.Values.ExtraText = "Erfassung von Beobachtungen an einem Beobachtungsort"
        Me.chkShowGruppenansicht.Values.Text = "Gruppenansicht"
        '
        'chkShowZusatzfelder
        '
        Me.chkShowZusatzfelder.Location = New System.Drawing.Point(20, 65)
        Me.chkShowZusatzfelder.Name = "chkShowZusatzfelder"
        Me.chkShowZusatzfelder.Size = New System.Drawing.Size(484, 20)
        Me.chkShowZusatzfelder.TabIndex = 2
        Me.chkShowZusatzfelder.Values.ExtraText = "Zur Erfassung von benutzerdefinierten Informationen und Dokumenten"
        Me.chkShowZusatzfelder.Values.Text = "Zusatzfelder"
        '
        'txtJahr
        '
        Me.txtJahr.AllowedChars = ""
        Me.txtJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahr.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Search
        Me.txtJahr.ButtonTabStop = False
        Me.txtJahr.ButtonToolTip = ""
        Me.txtJahr.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.SingleCheckbox
        Me.txtJahr.ContextMenuInt = Nothing
        Me.txtJahr.Datasource = Nothing
        Me.txtJahr.DisplayMember = ""
        Me.txtJahr.DisplayText = ""
        Me.txtJahr.EingabeToolTip = ""
        Me.txtJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtJahr.IsButtonEnabled = True
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsCheckForDistinctValues = True
        Me.txtJahr.IsCheckForListItems = False
        Me.txtJahr.IsLabelBold = False
        Me.txtJahr.IsLabelVisible = False
        Me.txtJahr.IsMultiLine = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.IsShowActiveBackColor = False
        Me.txtJahr.IsSorted = True
        Me.txtJahr.Label = "Label1"
        Me.txtJahr.LabelWidth = 120
        Me.txtJahr.Location = New System.Drawing.Point(72, 411)
        Me.txtJahr.Margin = New System.Windows.Forms.Padding(1)
        Me.txtJahr.MaxLength = 32767
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OLEDBConnection = Nothing
        Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.SelectSQL = ""
        Me.txtJahr.Size = New System.Drawing.Size(62, 21)
        Me.txtJahr.TabIndex = 14
        Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtJahr.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtJahr.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Numeric
        Me.txtJahr.UseSystemPasswortChar = False
        Me.txtJahr.Value = ""
        Me.txtJahr.ValueMember = ""
        '
        'lblJahr
        '
        Me.lblJahr.Location = New System.Drawing.Point(36, 411)
        Me.lblJahr.Name = "lblJahr"
        Me.lblJahr.Size = New System.Drawing.Size(32, 20)
        Me.lblJahr.TabIndex = 13
        Me.lblJahr.Values.Text = "Jahr"
        '
        'chkJahrAutomatisch
        '
        Me.chkJahrAutomatisch.Location = New System.Drawing.Point(20, 387)
        Me.chkJahrAutomatisch.Name = "chkJahrAutomatisch"
        Me.chkJahrAutomatisch.Size = New System.Drawing.Size(229, 20)
        Me.chkJahrAutomatisch.TabIndex = 12
        Me.chkJahrAutomatisch.Values.Text = "Eingabefeld »Jahr« automatisch füllen"
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 351)
        Me.Header2.Name = "Header2"
        Me.Header2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header2.Size = New System.Drawing.Size(583, 30)
        Me.Header2.TabIndex = 11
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
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header1.Size = New System.Drawing.Size(583, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Sichtbarkeit der Module und Erweiterungen"
        Me.Header1.Values.Image = Nothing
        '
        'chkShowBirdBase
        '
        Me.chkShowBirdBase.Location = New System.Drawing.Point(21, 221)
        Me.chkShowBirdBase.Name = "chkShowBirdBase"
        Me.chkShowBirdBase.Size = New System.Drawing.Size(370, 20)
        Me.chkShowBirdBase.TabIndex = 17
        Me.chkShowBirdBase.Values.ExtraText = "Beringung von Vögeln, Beringungszentrale Hiddensee"
        Me.chkShowBirdBase.Values.Text = "BirdBase"
        '
        'ctlErweiterungen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlErweiterungen"
        Me.Size = New System.Drawing.Size(583, 534)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents chkSortAlphabetic As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkShowMonitoringWolf As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowMonitoring As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowErweiterungen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowBatBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowGis As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowGruppenansicht As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowZusatzfelder As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblJahr As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkJahrAutomatisch As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkShowWebTileKarte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowEingabe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowKarte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowBirdBase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
