<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateTemplate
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtBeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Combo_Bundesland()
        Me.txtBezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
        Me.txtImageFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboMapType = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ButtonSpecAny = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 251)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Kartenvorlage erstellen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(606, 38)
        Me.FormFooter.TabIndex = 1
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtBeschreibung)
        Me.PanelMain.Controls.Add(Me.cboBundesland)
        Me.PanelMain.Controls.Add(Me.txtBezeichnung)
        Me.PanelMain.Controls.Add(Me.cboEPSG)
        Me.PanelMain.Controls.Add(Me.txtImageFile)
        Me.PanelMain.Controls.Add(Me.cboMapType)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 31)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelMain.Size = New System.Drawing.Size(606, 220)
        Me.PanelMain.TabIndex = 28
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.AllowedChars = ""
        Me.txtBeschreibung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeschreibung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBeschreibung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBeschreibung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBeschreibung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBeschreibung.ButtonTabStop = False
        Me.txtBeschreibung.ButtonToolTip = ""
        Me.txtBeschreibung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBeschreibung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBeschreibung.ContextMenuInt = Nothing
        Me.txtBeschreibung.DisplayMember = ""
        Me.txtBeschreibung.DisplayText = ""
        Me.txtBeschreibung.DropDownWidth = 80
        Me.txtBeschreibung.EingabeToolTip = ""
        Me.txtBeschreibung.Einheit = "Label1"
        Me.txtBeschreibung.EinheitWidth = 30
        Me.txtBeschreibung.ForeColor = System.Drawing.Color.Coral
        Me.txtBeschreibung.IsButtonEnabled = True
        Me.txtBeschreibung.IsButtonVisible = False
        Me.txtBeschreibung.IsCheckForDistinctValues = True
        Me.txtBeschreibung.IsCheckForListItems = False
        Me.txtBeschreibung.IsDisableEvents = False
        Me.txtBeschreibung.IsEinheitVisible = False
        Me.txtBeschreibung.IsLabelBold = False
        Me.txtBeschreibung.IsLabelVisible = True
        Me.txtBeschreibung.IsMultiLine = True
        Me.txtBeschreibung.IsReadOnly = False
        Me.txtBeschreibung.IsShowActiveBackColor = False
        Me.txtBeschreibung.IsShowReadOnlyBackColor = True
        Me.txtBeschreibung.IsSorted = True
        Me.txtBeschreibung.IsUseAdjustWidthComboBox = True
        Me.txtBeschreibung.Label = "Beschreibung"
        Me.txtBeschreibung.LabelWidth = 120
        Me.txtBeschreibung.Location = New System.Drawing.Point(12, 33)
        Me.txtBeschreibung.MaxLength = 0
        Me.txtBeschreibung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.OLEDBConnection = Nothing
        Me.txtBeschreibung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeschreibung.SelectOnFocus = True
        Me.txtBeschreibung.SelectSQL = ""
        Me.txtBeschreibung.Size = New System.Drawing.Size(582, 66)
        Me.txtBeschreibung.TabIndex = 2
        Me.txtBeschreibung.TagExt = Nothing
        Me.txtBeschreibung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeschreibung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeschreibung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeschreibung.TextColor = System.Drawing.Color.Black
        Me.txtBeschreibung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeschreibung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBeschreibung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeschreibung.Value = ""
        Me.txtBeschreibung.ValueMember = ""
        '
        'cboBundesland
        '
        Me.cboBundesland.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBundesland.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Uninitialized
        Me.cboBundesland.IsLabelBold = False
        Me.cboBundesland.IsLabelVisible = True
        Me.cboBundesland.IsReadOnly = False
        Me.cboBundesland.Label = "Bundesland"
        Me.cboBundesland.LabelWidth = 120
        Me.cboBundesland.Location = New System.Drawing.Point(12, 132)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(582, 23)
        Me.cboBundesland.TabIndex = 4
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.AllowedChars = ""
        Me.txtBezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBezeichnung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBezeichnung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBezeichnung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBezeichnung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBezeichnung.ButtonTabStop = False
        Me.txtBezeichnung.ButtonToolTip = ""
        Me.txtBezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBezeichnung.ContextMenuInt = Nothing
        Me.txtBezeichnung.DisplayMember = ""
        Me.txtBezeichnung.DisplayText = ""
        Me.txtBezeichnung.DropDownWidth = 80
        Me.txtBezeichnung.EingabeToolTip = ""
        Me.txtBezeichnung.Einheit = "Label1"
        Me.txtBezeichnung.EinheitWidth = 30
        Me.txtBezeichnung.ForeColor = System.Drawing.Color.Coral
        Me.txtBezeichnung.IsButtonEnabled = True
        Me.txtBezeichnung.IsButtonVisible = False
        Me.txtBezeichnung.IsCheckForDistinctValues = True
        Me.txtBezeichnung.IsCheckForListItems = False
        Me.txtBezeichnung.IsDisableEvents = False
        Me.txtBezeichnung.IsEinheitVisible = False
        Me.txtBezeichnung.IsLabelBold = False
        Me.txtBezeichnung.IsLabelVisible = True
        Me.txtBezeichnung.IsMultiLine = False
        Me.txtBezeichnung.IsReadOnly = False
        Me.txtBezeichnung.IsShowActiveBackColor = False
        Me.txtBezeichnung.IsShowReadOnlyBackColor = True
        Me.txtBezeichnung.IsSorted = True
        Me.txtBezeichnung.IsUseAdjustWidthComboBox = True
        Me.txtBezeichnung.Label = "Bezeichnung"
        Me.txtBezeichnung.LabelWidth = 120
        Me.txtBezeichnung.Location = New System.Drawing.Point(12, 6)
        Me.txtBezeichnung.MaxLength = 0
        Me.txtBezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.OLEDBConnection = Nothing
        Me.txtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBezeichnung.SelectOnFocus = True
        Me.txtBezeichnung.SelectSQL = ""
        Me.txtBezeichnung.Size = New System.Drawing.Size(582, 21)
        Me.txtBezeichnung.TabIndex = 1
        Me.txtBezeichnung.TagExt = Nothing
        Me.txtBezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBezeichnung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBezeichnung.TextColor = System.Drawing.Color.Black
        Me.txtBezeichnung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBezeichnung.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBezeichnung.Value = ""
        Me.txtBezeichnung.ValueMember = ""
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = True
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 120
        Me.cboEPSG.Location = New System.Drawing.Point(12, 189)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(582, 21)
        Me.cboEPSG.TabIndex = 6
        '
        'txtImageFile
        '
        Me.txtImageFile.AllowedChars = ""
        Me.txtImageFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImageFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtImageFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtImageFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtImageFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtImageFile.ButtonTabStop = False
        Me.txtImageFile.ButtonToolTip = "Hintergrundkarte auswählen ..."
        Me.txtImageFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtImageFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtImageFile.ContextMenuInt = Nothing
        Me.txtImageFile.DisplayMember = ""
        Me.txtImageFile.DisplayText = ""
        Me.txtImageFile.DropDownWidth = 80
        Me.txtImageFile.EingabeToolTip = ""
        Me.txtImageFile.Einheit = "Label1"
        Me.txtImageFile.EinheitWidth = 30
        Me.txtImageFile.ForeColor = System.Drawing.Color.Coral
        Me.txtImageFile.IsButtonEnabled = True
        Me.txtImageFile.IsButtonVisible = True
        Me.txtImageFile.IsCheckForDistinctValues = True
        Me.txtImageFile.IsCheckForListItems = False
        Me.txtImageFile.IsDisableEvents = False
        Me.txtImageFile.IsEinheitVisible = False
        Me.txtImageFile.IsLabelBold = False
        Me.txtImageFile.IsLabelVisible = True
        Me.txtImageFile.IsMultiLine = False
        Me.txtImageFile.IsReadOnly = True
        Me.txtImageFile.IsShowActiveBackColor = False
        Me.txtImageFile.IsShowReadOnlyBackColor = True
        Me.txtImageFile.IsSorted = True
        Me.txtImageFile.IsUseAdjustWidthComboBox = True
        Me.txtImageFile.Label = "Hintergrundkarte"
        Me.txtImageFile.LabelWidth = 120
        Me.txtImageFile.Location = New System.Drawing.Point(12, 161)
        Me.txtImageFile.MaxLength = 10
        Me.txtImageFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtImageFile.Name = "txtImageFile"
        Me.txtImageFile.OLEDBConnection = Nothing
        Me.txtImageFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtImageFile.SelectOnFocus = True
        Me.txtImageFile.SelectSQL = ""
        Me.txtImageFile.Size = New System.Drawing.Size(582, 21)
        Me.txtImageFile.TabIndex = 5
        Me.txtImageFile.TagExt = Nothing
        Me.txtImageFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtImageFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtImageFile.TextBackColor = System.Drawing.Color.White
        Me.txtImageFile.TextColor = System.Drawing.Color.Black
        Me.txtImageFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtImageFile.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtImageFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtImageFile.Value = ""
        Me.txtImageFile.ValueMember = ""
        '
        'cboMapType
        '
        Me.cboMapType.AllowedChars = ""
        Me.cboMapType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMapType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMapType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMapType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMapType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboMapType.ButtonTabStop = False
        Me.cboMapType.ButtonToolTip = ""
        Me.cboMapType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMapType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboMapType.ContextMenuInt = Nothing
        Me.cboMapType.DisplayMember = ""
        Me.cboMapType.DisplayText = ""
        Me.cboMapType.DropDownWidth = 80
        Me.cboMapType.EingabeToolTip = ""
        Me.cboMapType.Einheit = "Label1"
        Me.cboMapType.EinheitWidth = 30
        Me.cboMapType.ForeColor = System.Drawing.Color.Coral
        Me.cboMapType.IsButtonEnabled = True
        Me.cboMapType.IsButtonVisible = False
        Me.cboMapType.IsCheckForDistinctValues = True
        Me.cboMapType.IsCheckForListItems = False
        Me.cboMapType.IsDisableEvents = False
        Me.cboMapType.IsEinheitVisible = False
        Me.cboMapType.IsLabelBold = False
        Me.cboMapType.IsLabelVisible = True
        Me.cboMapType.IsMultiLine = False
        Me.cboMapType.IsReadOnly = False
        Me.cboMapType.IsShowActiveBackColor = False
        Me.cboMapType.IsShowReadOnlyBackColor = True
        Me.cboMapType.IsSorted = False
        Me.cboMapType.IsUseAdjustWidthComboBox = True
        Me.cboMapType.Label = "Kartentyp"
        Me.cboMapType.LabelWidth = 120
        Me.cboMapType.Location = New System.Drawing.Point(12, 105)
        Me.cboMapType.MaxLength = 0
        Me.cboMapType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.OLEDBConnection = Nothing
        Me.cboMapType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMapType.SelectOnFocus = True
        Me.cboMapType.SelectSQL = ""
        Me.cboMapType.Size = New System.Drawing.Size(582, 21)
        Me.cboMapType.TabIndex = 3
        Me.cboMapType.TagExt = Nothing
        Me.cboMapType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMapType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMapType.TextBackColor = System.Drawing.SystemColors.Window
        Me.cboMapType.TextColor = System.Drawing.Color.Black
        Me.cboMapType.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMapType.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboMapType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMapType.Value = ""
        Me.cboMapType.ValueMember = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(606, 31)
        Me.KryptonHeader.TabIndex = 0
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Neue Kartenvorlage erstellen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'ButtonSpecAny
        '
        Me.ButtonSpecAny.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'frmCreateTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(606, 289)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateTemplate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cboMapType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBezeichnung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents txtImageFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Combo_Bundesland
    Friend WithEvents txtBeschreibung As NORNERIO.Standard.Controls.Eingabe
End Class
