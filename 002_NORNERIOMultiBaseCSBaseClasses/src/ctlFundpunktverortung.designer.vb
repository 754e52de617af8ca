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
		Me.PanelMain = New System.Windows.Forms.Panel()
		Me.GroupPanel = New System.Windows.Forms.Panel()
		Me.chkOpenMapAfterSetBasisort = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.chkAutoHoehe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.chkAutoOrtsbezeichnung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.lblInfoCount = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
		Me.lblInfoAge = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
		Me.ctlSubKarten = New NORNERIO.MultiBaseCS.BaseClasses.ctlSubKarten()
		Me.chkNoCheckWebConnection = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.Header5 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
		Me.txtMaxKachelCount = New NORNERIO.Standard.Controls.Eingabe()
		Me.txtMaxKachelAge = New NORNERIO.Standard.Controls.Eingabe()
		Me.lblZeitraum2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
		Me.lblZeitraum1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
		Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
		Me.chkBestaetigung = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
		Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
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
		Me.PanelMain.Size = New System.Drawing.Size(767, 503)
		Me.PanelMain.TabIndex = 0
		'
		'GroupPanel
		'
		Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupPanel.Controls.Add(Me.chkOpenMapAfterSetBasisort)
		Me.GroupPanel.Controls.Add(Me.chkAutoHoehe)
		Me.GroupPanel.Controls.Add(Me.chkAutoOrtsbezeichnung)
		Me.GroupPanel.Controls.Add(Me.lblInfoCount)
		Me.GroupPanel.Controls.Add(Me.lblInfoAge)
		Me.GroupPanel.Controls.Add(Me.ctlSubKarten)
		Me.GroupPanel.Controls.Add(Me.chkNoCheckWebConnection)
		Me.GroupPanel.Controls.Add(Me.Header5)
		Me.GroupPanel.Controls.Add(Me.txtMaxKachelCount)
		Me.GroupPanel.Controls.Add(Me.txtMaxKachelAge)
		Me.GroupPanel.Controls.Add(Me.lblZeitraum2)
		Me.GroupPanel.Controls.Add(Me.lblZeitraum1)
		Me.GroupPanel.Controls.Add(Me.Header3)
		Me.GroupPanel.Controls.Add(Me.chkBestaetigung)
		Me.GroupPanel.Controls.Add(Me.Header1)
		Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
		Me.GroupPanel.Name = "GroupPanel"
		Me.GroupPanel.Size = New System.Drawing.Size(767, 499)
		Me.GroupPanel.TabIndex = 1
		'
		'chkOpenMapAfterSetBasisort
		'
		Me.chkOpenMapAfterSetBasisort.Location = New System.Drawing.Point(20, 117)
		Me.chkOpenMapAfterSetBasisort.Name = "chkOpenMapAfterSetBasisort"
		Me.chkOpenMapAfterSetBasisort.Size = New System.Drawing.Size(412, 20)
		Me.chkOpenMapAfterSetBasisort.TabIndex = 4
		Me.chkOpenMapAfterSetBasisort.Values.Text = "Fundpunktverortung nach Auswahl eines Basisortes automatisch öffnen"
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
		Me.lblInfoCount.Location = New System.Drawing.Point(318, 463)
		Me.lblInfoCount.Name = "lblInfoCount"
		Me.lblInfoCount.Size = New System.Drawing.Size(253, 20)
		Me.lblInfoCount.TabIndex = 19
		Me.lblInfoCount.Values.Text = "[0] für unbegrenzte Anzahl an Kartenkacheln"
		'
		'lblInfoAge
		'
		Me.lblInfoAge.Location = New System.Drawing.Point(318, 437)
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
		Me.ctlSubKarten.Location = New System.Drawing.Point(20, 206)
		Me.ctlSubKarten.MapDir = ""
		Me.ctlSubKarten.MapParamFile = ""
		Me.ctlSubKarten.Name = "ctlSubKarten"
		Me.ctlSubKarten.SaveOptionMapParams = 2
		Me.ctlSubKarten.Size = New System.Drawing.Size(727, 137)
		Me.ctlSubKarten.TabIndex = 9
		'
		'chkNoCheckWebConnection
		'
		Me.chkNoCheckWebConnection.Location = New System.Drawing.Point(20, 411)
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
		Me.Header5.Location = New System.Drawing.Point(0, 375)
		Me.Header5.Name = "Header5"
		Me.Header5.Size = New System.Drawing.Size(767, 30)
		Me.Header5.TabIndex = 12
		Me.Header5.Values.Description = ""
		Me.Header5.Values.Heading = "WebTileServer-Kartenanzeige"
		Me.Header5.Values.Image = Nothing
		'
		'txtMaxKachelCount
		'
		Me.txtMaxKachelCount.AccessibleName = "Label1"
		Me.txtMaxKachelCount.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtMaxKachelCount.AllowedChars = "0123456789"
		Me.txtMaxKachelCount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtMaxKachelCount.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtMaxKachelCount.BackGroundColor = System.Drawing.Color.Empty
		Me.txtMaxKachelCount.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtMaxKachelCount.ButtonImageUser = Nothing
		Me.txtMaxKachelCount.ButtonTabStop = False
		Me.txtMaxKachelCount.ButtonToolTip = ""
		Me.txtMaxKachelCount.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtMaxKachelCount.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtMaxKachelCount.ContextMenuInt = Nothing
		Me.txtMaxKachelCount.DisplayMember = ""
		Me.txtMaxKachelCount.DisplayText = ""
		Me.txtMaxKachelCount.DropDownWidth = 80
		Me.txtMaxKachelCount.EingabeToolTip = ""
		Me.txtMaxKachelCount.Einheit = "Label1"
		Me.txtMaxKachelCount.EinheitWidth = 30
		Me.txtMaxKachelCount.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtMaxKachelCount.FileDialog_FilterIndex = 1
		Me.txtMaxKachelCount.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtMaxKachelCount.FileDialog_ShowNewFolderButton = True
		Me.txtMaxKachelCount.ForeColor = System.Drawing.Color.Coral
		Me.txtMaxKachelCount.IsButtonEnabled = True
		Me.txtMaxKachelCount.IsButtonVisible = False
		Me.txtMaxKachelCount.IsCheckForDistinctValues = True
		Me.txtMaxKachelCount.IsCheckForListItems = False
		Me.txtMaxKachelCount.IsDisableEvents = False
		Me.txtMaxKachelCount.IsEinheitVisible = False
		Me.txtMaxKachelCount.IsLabelBold = False
		Me.txtMaxKachelCount.IsLabelVisible = False
		Me.txtMaxKachelCount.IsMultiLine = False
		Me.txtMaxKachelCount.IsReadOnly = False
		Me.txtMaxKachelCount.IsShowActiveBackColor = False
		Me.txtMaxKachelCount.IsShowReadOnlyBackColor = True
		Me.txtMaxKachelCount.IsSorted = True
		Me.txtMaxKachelCount.IsUseAdjustWidthComboBox = True
		Me.txtMaxKachelCount.Label = "Label1"
		Me.txtMaxKachelCount.LabelWidth = 120
		Me.txtMaxKachelCount.Location = New System.Drawing.Point(237, 463)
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
		Me.txtMaxKachelCount.TagExt = Nothing
		Me.txtMaxKachelCount.TextActiveBackColor = System.Drawing.Color.White
		Me.txtMaxKachelCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtMaxKachelCount.TextBackColor = System.Drawing.Color.White
		Me.txtMaxKachelCount.TextBorderColor = Nothing
		Me.txtMaxKachelCount.TextColor = System.Drawing.Color.Black
		Me.txtMaxKachelCount.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtMaxKachelCount.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.txtMaxKachelCount.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtMaxKachelCount.Value = ""
		Me.txtMaxKachelCount.ValueMember = ""
		'
		'txtMaxKachelAge
		'
		Me.txtMaxKachelAge.AccessibleName = "Label1"
		Me.txtMaxKachelAge.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtMaxKachelAge.AllowedChars = "0123456789"
		Me.txtMaxKachelAge.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtMaxKachelAge.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtMaxKachelAge.BackGroundColor = System.Drawing.Color.Empty
		Me.txtMaxKachelAge.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
		Me.txtMaxKachelAge.ButtonImageUser = Nothing
		Me.txtMaxKachelAge.ButtonTabStop = False
		Me.txtMaxKachelAge.ButtonToolTip = ""
		Me.txtMaxKachelAge.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtMaxKachelAge.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtMaxKachelAge.ContextMenuInt = Nothing
		Me.txtMaxKachelAge.DisplayMember = ""
		Me.txtMaxKachelAge.DisplayText = ""
		Me.txtMaxKachelAge.DropDownWidth = 80
		Me.txtMaxKachelAge.EingabeToolTip = ""
		Me.txtMaxKachelAge.Einheit = "Label1"
		Me.txtMaxKachelAge.EinheitWidth = 30
		Me.txtMaxKachelAge.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtMaxKachelAge.FileDialog_FilterIndex = 1
		Me.txtMaxKachelAge.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtMaxKachelAge.FileDialog_ShowNewFolderButton = True
		Me.txtMaxKachelAge.ForeColor = System.Drawing.Color.Coral
		Me.txtMaxKachelAge.IsButtonEnabled = True
		Me.txtMaxKachelAge.IsButtonVisible = False
		Me.txtMaxKachelAge.IsCheckForDistinctValues = True
		Me.txtMaxKachelAge.IsCheckForListItems = False
		Me.txtMaxKachelAge.IsDisableEvents = False
		Me.txtMaxKachelAge.IsEinheitVisible = False
		Me.txtMaxKachelAge.IsLabelBold = False
		Me.txtMaxKachelAge.IsLabelVisible = False
		Me.txtMaxKachelAge.IsMultiLine = False
		Me.txtMaxKachelAge.IsReadOnly = False
		Me.txtMaxKachelAge.IsShowActiveBackColor = False
		Me.txtMaxKachelAge.IsShowReadOnlyBackColor = True
		Me.txtMaxKachelAge.IsSorted = True
		Me.txtMaxKachelAge.IsUseAdjustWidthComboBox = True
		Me.txtMaxKachelAge.Label = "Label1"
		Me.txtMaxKachelAge.LabelWidth = 120
		Me.txtMaxKachelAge.Location = New System.Drawing.Point(237, 437)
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
		Me.txtMaxKachelAge.TagExt = Nothing
		Me.txtMaxKachelAge.TextActiveBackColor = System.Drawing.Color.White
		Me.txtMaxKachelAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtMaxKachelAge.TextBackColor = System.Drawing.Color.White
		Me.txtMaxKachelAge.TextBorderColor = Nothing
		Me.txtMaxKachelAge.TextColor = System.Drawing.Color.Black
		Me.txtMaxKachelAge.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtMaxKachelAge.TextReadOnlyColor = System.Drawing.Color.Gray
		Me.txtMaxKachelAge.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtMaxKachelAge.Value = ""
		Me.txtMaxKachelAge.ValueMember = ""
		'
		'lblZeitraum2
		'
		Me.lblZeitraum2.Location = New System.Drawing.Point(20, 463)
		Me.lblZeitraum2.Name = "lblZeitraum2"
		Me.lblZeitraum2.Size = New System.Drawing.Size(137, 20)
		Me.lblZeitraum2.TabIndex = 17
		Me.lblZeitraum2.Values.Text = "Maximale Kachelanzahl"
		'
		'lblZeitraum1
		'
		Me.lblZeitraum1.Location = New System.Drawing.Point(20, 437)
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
		Me.Header3.Location = New System.Drawing.Point(0, 169)
		Me.Header3.Name = "Header3"
		Me.Header3.Size = New System.Drawing.Size(767, 30)
		Me.Header3.TabIndex = 8
		Me.Header3.Values.Description = ""
		Me.Header3.Values.Heading = "Dateibasierte Karten"
		Me.Header3.Values.Image = Nothing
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
		Me.Header1.Size = New System.Drawing.Size(767, 30)
		Me.Header1.TabIndex = 0
		Me.Header1.Values.Description = ""
		Me.Header1.Values.Heading = "Einstellungen der Fundpunktverortung"
		Me.Header1.Values.Image = Nothing
		'
		'ctlFundpunktverortung
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Window
		Me.Controls.Add(Me.PanelMain)
		Me.Name = "ctlFundpunktverortung"
		Me.Size = New System.Drawing.Size(767, 503)
		Me.PanelMain.ResumeLayout(False)
		Me.GroupPanel.ResumeLayout(False)
		Me.GroupPanel.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel As System.Windows.Forms.Panel
    Friend WithEvents txtMaxKachelCount As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtMaxKachelAge As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblZeitraum2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblZeitraum1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkBestaetigung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkNoCheckWebConnection As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents Header5 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ctlSubKarten As NORNERIO.MultiBaseCS.BaseClasses.ctlSubKarten
    Friend WithEvents lblInfoCount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblInfoAge As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkAutoHoehe As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkAutoOrtsbezeichnung As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOpenMapAfterSetBasisort As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
