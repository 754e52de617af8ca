<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFundpunktverortung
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
        Me.components = New System.ComponentModel.Container()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkAutoHoehe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkAutoOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblInfoCount = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblInfoAge = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ctlSubKarten = New NORNERIO.MultiBaseCS.Options.ctlSubKarten()
        Me.chkNoCheckWebConnection = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.lstMagicMaps = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.cmdDeleteFile = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdAddFile = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lstArcReader = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.Header4 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtMaxKachelCount = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.txtMaxKachelAge = New NORNERIO.Standard.Controls.EingabeStyle()
        Me.lblZeitraum2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblZeitraum1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkBestaetigung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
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
        Me.PanelMain.Size = New System.Drawing.Size(767, 866)
        Me.PanelMain.TabIndex = 0
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkAutoHoehe)
        Me.GroupPanel.Controls.Add(Me.chkAutoOrtsbezeichnung)
        Me.GroupPanel.Controls.Add(Me.lblInfoCount)
        Me.GroupPanel.Controls.Add(Me.lblInfoAge)
        Me.GroupPanel.Controls.Add(Me.ctlSubKarten)
        Me.GroupPanel.Controls.Add(Me.chkNoCheckWebConnection)
        Me.GroupPanel.Controls.Add(Me.Header5)
        Me.GroupPanel.Controls.Add(Me.lstMagicMaps)
        Me.GroupPanel.Controls.Add(Me.cmdDeleteFile)
        Me.GroupPanel.Controls.Add(Me.cmdAddFile)
        Me.GroupPanel.Controls.Add(Me.lstArcReader)
        Me.GroupPanel.Controls.Add(Me.Header4)
        Me.GroupPanel.Controls.Add(Me.txtMaxKachelCount)
        Me.GroupPanel.Controls.Add(Me.txtMaxKachelAge)
        Me.GroupPanel.Controls.Add(Me.lblZeitraum2)
        Me.GroupPanel.Controls.Add(Me.lblZeitraum1)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Controls.Add(Me.Header2)
        Me.GroupPanel.Controls.Add(Me.chkBestaetigung)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(767, 844)
        Me.GroupPanel.TabIndex = 1
        '
        'chkAutoHoehe
        '
        Me.chkAutoHoehe.Location = New System.Drawing.Point(20, 91)
        Me.chkAutoHoehe.Name = "chkAutoHoehe"
        Me.chkAutoHoehe.Size = New System.Drawing.Size(176, 20)
        Me.chkAutoHoehe.TabIndex = 3
        Me.chkAutoHoehe.Values.Text = "Höhe automatisch ermitteln"
        '
        'chkAutoOrtsbezeichnung
        '
        Me.chkAutoOrtsbezeichnung.Location = New System.Drawing.Point(20, 65)
        Me.chkAutoOrtsbezeichnung.Name = "chkAutoOrtsbezeichnung"
        Me.chkAutoOrtsbezeichnung.Size = New System.Drawing.Size(239, 20)
        Me.chkAutoOrtsbezeichnung.TabIndex = 2
        Me.chkAutoOrtsbezeichnung.Values.Text = "Ortsbezeichnung automatisch ermitteln"
        '
        'lblInfoCount
        '
        Me.lblInfoCount.Location = New System.Drawing.Point(318, 804)
        Me.lblInfoCount.Name = "lblInfoCount"
        Me.lblInfoCount.Size = New System.Drawing.Size(253, 20)
        Me.lblInfoCount.TabIndex = 19
        Me.lblInfoCount.Values.Text = "[0] für unbegrenzte Anzahl an Kartenkacheln"
        '
        'lblInfoAge
        '
        Me.lblInfoAge.Location = New System.Drawing.Point(318, 778)
        Me.lblInfoAge.Name = "lblInfoAge"
        Me.lblInfoAge.Size = New System.Drawing.Size(252, 20)
        Me.lblInfoAge.TabIndex = 16
        Me.lblInfoAge.Values.Text = "[0] für unbegrenztes Alter der Kartenkacheln"
        '
        'ctlSubKarten
        '
        Me.ctlSubKarten.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ctlSubKarten.BackColor = System.Drawing.SystemColors.Window
        Me.ctlSubKarten.IsReadMapSubDir = False
        Me.ctlSubKarten.Location = New System.Drawing.Point(20, 383)
        Me.ctlSubKarten.MapDir = ""
        Me.ctlSubKarten.MapParamFile = ""
        Me.ctlSubKarten.Name = "ctlSubKarten"
        Me.ctlSubKarten.SaveOptionMapParams = 2
        Me.ctlSubKarten.Size = New System.Drawing.Size(727, 137)
        Me.ctlSubKarten.TabIndex = 9
        '
        'chkNoCheckWebConnection
        '
        Me.chkNoCheckWebConnection.Location = New System.Drawing.Point(20, 752)
        Me.chkNoCheckWebConnection.Name = "chkNoCheckWebConnection"
        Me.chkNoCheckWebConnection.Size = New System.Drawing.Size(288, 20)
        Me.chkNoCheckWebConnection.TabIndex = 13
        Me.chkNoCheckWebConnection.Values.Text = "Nicht auf bestehende Internetverbindung prüfen"
        '
        'Header5
        '
        Me.Header5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header5.AutoSize = False
        Me.Header5.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header5.Location = New System.Drawing.Point(0, 716)
        Me.Header5.Name = "Header5"
        Me.Header5.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header5.Size = New System.Drawing.Size(767, 30)
        Me.Header5.TabIndex = 12
        Me.Header5.Values.Description = ""
        Me.Header5.Values.Heading = "WebTileServer-Kartenanzeige"
        Me.Header5.Values.Image = Nothing
        '
        'lstMagicMaps
        '
        Me.lstMagicMaps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMagicMaps.Location = New System.Drawing.Point(20, 580)
        Me.lstMagicMaps.Name = "lstMagicMaps"
        Me.lstMagicMaps.Size = New System.Drawing.Size(727, 104)
        Me.lstMagicMaps.TabIndex = 11
        '
        'cmdDeleteFile
        '
        Me.cmdDeleteFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteFile.Location = New System.Drawing.Point(642, 289)
        Me.cmdDeleteFile.Name = "cmdDeleteFile"
        Me.cmdDeleteFile.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Blue
        Me.cmdDeleteFile.Size = New System.Drawing.Size(105, 25)
        Me.cmdDeleteFile.TabIndex = 7
        Me.cmdDeleteFile.Values.Text = "Eintrag entfernen"
        '
        'cmdAddFile
        '
        Me.cmdAddFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddFile.AutoSize = True
        Me.cmdAddFile.Location = New System.Drawing.Point(531, 289)
        Me.cmdAddFile.Name = "cmdAddFile"
        Me.cmdAddFile.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Blue
        Me.cmdAddFile.Size = New System.Drawing.Size(105, 25)
        Me.cmdAddFile.TabIndex = 6
        Me.cmdAddFile.Values.Text = "Datei hinzufügen"
        '
        'lstArcReader
        '
        Me.lstArcReader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstArcReader.Location = New System.Drawing.Point(20, 179)
        Me.lstArcReader.Name = "lstArcReader"
        Me.lstArcReader.Size = New System.Drawing.Size(727, 104)
        Me.lstArcReader.TabIndex = 5
        '
        'Header4
        '
        Me.Header4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header4.AutoSize = False
        Me.Header4.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header4.Location = New System.Drawing.Point(0, 544)
        Me.Header4.Name = "Header4"
        Me.Header4.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header4.Size = New System.Drawing.Size(767, 30)
        Me.Header4.TabIndex = 10
        Me.Header4.Values.Description = ""
        Me.Header4.Values.Heading = "MagicMaps TourExplorer"
        Me.Header4.Values.Image = Nothing
        '
        'txtMaxKachelCount
        '
        Me.txtMaxKachelCount.AllowedChars = "0123456789"
        Me.txtMaxKachelCount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxKachelCount.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxKachelCount.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Öffnen
        Me.txtMaxKachelCount.ButtonTabStop = False
        Me.txtMaxKachelCount.ButtonToolTip = ""
        Me.txtMaxKachelCount.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Disable
        Me.txtMaxKachelCount.Datasource = Nothing
        Me.txtMaxKachelCount.DisplayMember = ""
        Me.txtMaxKachelCount.DisplayText = ""
        Me.txtMaxKachelCount.EingabeToolTip = ""
        Me.txtMaxKachelCount.IsButtonEnabled = True
        Me.txtMaxKachelCount.IsButtonVisible = False
        Me.txtMaxKachelCount.IsCheckForDistinctValues = True
        Me.txtMaxKachelCount.IsCheckForListItems = False
        Me.txtMaxKachelCount.IsLabelBold = False
        Me.txtMaxKachelCount.IsLabelVisible = False
        Me.txtMaxKachelCount.IsMultiLine = False
        Me.txtMaxKachelCount.IsReadOnly = False
        Me.txtMaxKachelCount.IsShowActiveBackColor = False
        Me.txtMaxKachelCount.IsSorted = True
        Me.txtMaxKachelCount.Label = "Label1"
        Me.txtMaxKachelCount.LabelWidth = 120
        Me.txtMaxKachelCount.Location = New System.Drawing.Point(237, 804)
        Me.txtMaxKachelCount.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMaxKachelCount.MaxLength = 32767
        Me.txtMaxKachelCount.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxKachelCount.Name = "txtMaxKachelCount"
        Me.txtMaxKachelCount.OLEDBConnection = Nothing
        Me.txtMaxKachelCount.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxKachelCount.SelectOnFocus = True
        Me.txtMaxKachelCount.SelectSQL = ""
        Me.txtMaxKachelCount.Size = New System.Drawing.Size(75, 21)
        Me.txtMaxKachelCount.TabIndex = 18
        Me.txtMaxKachelCount.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxKachelCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMaxKachelCount.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMaxKachelCount.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Integer
        Me.txtMaxKachelCount.UseSystemPasswortChar = False
        Me.txtMaxKachelCount.Value = ""
        Me.txtMaxKachelCount.ValueMember = ""
        '
        'txtMaxKachelAge
        '
        Me.txtMaxKachelAge.AllowedChars = "0123456789"
        Me.txtMaxKachelAge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaxKachelAge.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMaxKachelAge.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.Öffnen
        Me.txtMaxKachelAge.ButtonTabStop = False
        Me.txtMaxKachelAge.ButtonToolTip = ""
        Me.txtMaxKachelAge.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.Disable
        Me.txtMaxKachelAge.Datasource = Nothing
        Me.txtMaxKachelAge.DisplayMember = ""
        Me.txtMaxKachelAge.DisplayText = ""
        Me.txtMaxKachelAge.EingabeToolTip = ""
        Me.txtMaxKachelAge.IsButtonEnabled = True
        Me.txtMaxKachelAge.IsButtonVisible = False
        Me.txtMaxKachelAge.IsCheckForDistinctValues = True
        Me.txtMaxKachelAge.IsCheckForListItems = False
        Me.txtMaxKachelAge.IsLabelBold = False
        Me.txtMaxKachelAge.IsLabelVisible = False
        Me.txtMaxKachelAge.IsMultiLine = False
        Me.txtMaxKachelAge.IsReadOnly = False
        Me.txtMaxKachelAge.IsShowActiveBackColor = False
        Me.txtMaxKachelAge.IsSorted = True
        Me.txtMaxKachelAge.Label = "Label1"
        Me.txtMaxKachelAge.LabelWidth = 120
        Me.txtMaxKachelAge.Location = New System.Drawing.Point(237, 778)
        Me.txtMaxKachelAge.Margin = New System.Windows.Forms.Padding(1)
        Me.txtMaxKachelAge.MaxLength = 32767
        Me.txtMaxKachelAge.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMaxKachelAge.Name = "txtMaxKachelAge"
        Me.txtMaxKachelAge.OLEDBConnection = Nothing
        Me.txtMaxKachelAge.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMaxKachelAge.SelectOnFocus = True
        Me.txtMaxKachelAge.SelectSQL = ""
        Me.txtMaxKachelAge.Size = New System.Drawing.Size(75, 21)
        Me.txtMaxKachelAge.TabIndex = 15
        Me.txtMaxKachelAge.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMaxKachelAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMaxKachelAge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtMaxKachelAge.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.Integer
        Me.txtMaxKachelAge.UseSystemPasswortChar = False
        Me.txtMaxKachelAge.Value = ""
        Me.txtMaxKachelAge.ValueMember = ""
        '
        'lblZeitraum2
        '
        Me.lblZeitraum2.Location = New System.Drawing.Point(20, 804)
        Me.lblZeitraum2.Name = "lblZeitraum2"
        Me.lblZeitraum2.Size = New System.Drawing.Size(137, 20)
        Me.lblZeitraum2.TabIndex = 17
        Me.lblZeitraum2.Values.Text = "Maximale Kachelanzahl"
        '
        'lblZeitraum1
        '
        Me.lblZeitraum1.Location = New System.Drawing.Point(20, 778)
        Me.lblZeitraum1.Name = "lblZeitraum1"
        Me.lblZeitraum1.Size = New System.Drawing.Size(182, 20)
        Me.lblZeitraum1.TabIndex = 14
        Me.lblZeitraum1.Values.Text = "Maximales Kachelalter in Tagen"
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 346)
        Me.Header3.Name = "Header3"
        Me.Header3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header3.Size = New System.Drawing.Size(767, 30)
        Me.Header3.TabIndex = 8
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Dateibasierte Karten"
        Me.Header3.Values.Image = Nothing
        '
        'Header2
        '
        Me.Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header2.AutoSize = False
        Me.Header2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header2.Location = New System.Drawing.Point(0, 143)
        Me.Header2.Name = "Header2"
        Me.Header2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header2.Size = New System.Drawing.Size(767, 30)
        Me.Header2.TabIndex = 4
        Me.Header2.Values.Description = ""
        Me.Header2.Values.Heading = "ArcReader-Kartenanzeige"
        Me.Header2.Values.Image = Nothing
        '
        'chkBestaetigung
        '
        Me.chkBestaetigung.Location = New System.Drawing.Point(20, 39)
        Me.chkBestaetigung.Name = "chkBestaetigung"
        Me.chkBestaetigung.Size = New System.Drawing.Size(214, 20)
        Me.chkBestaetigung.TabIndex = 1
        Me.chkBestaetigung.Values.Text = "Koordinatenübernahme bestätigen"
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
        Me.Header1.Size = New System.Drawing.Size(767, 30)
        Me.Header1.TabIndex = 0
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Einstellungen der Fundpunktverortung"
        Me.Header1.Values.Image = Nothing
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ctlFundpunktverortung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlFundpunktverortung"
        Me.Size = New System.Drawing.Size(767, 866)
        Me.PanelMain.ResumeLayout(False)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents Header4 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtMaxKachelCount As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents txtMaxKachelAge As NORNERIO.Standard.Controls.EingabeStyle
    Friend WithEvents lblZeitraum2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblZeitraum1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkBestaetigung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdDeleteFile As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdAddFile As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lstArcReader As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents lstMagicMaps As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents chkNoCheckWebConnection As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ctlSubKarten As NORNERIO.MultiBaseCS.Options.ctlSubKarten
    Friend WithEvents lblInfoCount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblInfoAge As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents chkAutoHoehe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAutoOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
