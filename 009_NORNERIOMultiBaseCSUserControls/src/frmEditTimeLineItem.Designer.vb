<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTimeLineItem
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
        Me.components = New System.ComponentModel.Container()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderFiles = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdFiles_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFiles_Select = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFiles_SaveZip = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.KryptonPanelData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDatum = New ComponentFactory.Krypton.Toolkit.KryptonDateTimePicker()
        Me.cboTimeLineTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.FileViewer()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.KryptonPanelData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanelData.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 568)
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
        Me.FormFooter.Size = New System.Drawing.Size(560, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonPanel)
        Me.KryptonPanel1.Controls.Add(Me.KryptonPanelData)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderMain)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPanel1.Size = New System.Drawing.Size(560, 568)
        Me.KryptonPanel1.TabIndex = 9
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.FileViewer)
        Me.KryptonPanel.Controls.Add(Me.KryptonHeaderFiles)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 238)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPanel.Size = New System.Drawing.Size(560, 330)
        Me.KryptonPanel.TabIndex = 19
        '
        'KryptonHeaderFiles
        '
        Me.KryptonHeaderFiles.AllowButtonSpecToolTips = True
        Me.KryptonHeaderFiles.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdFiles_Add, Me.cmdFiles_Select, Me.cmdFiles_SaveZip})
        Me.KryptonHeaderFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderFiles.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderFiles.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderFiles.Name = "KryptonHeaderFiles"
        Me.KryptonHeaderFiles.Size = New System.Drawing.Size(560, 22)
        Me.KryptonHeaderFiles.TabIndex = 18
        Me.KryptonHeaderFiles.Values.Description = ""
        Me.KryptonHeaderFiles.Values.Heading = "Zugeordnete Dateien"
        Me.KryptonHeaderFiles.Values.Image = Nothing
        '
        'cmdFiles_Add
        '
        Me.cmdFiles_Add.ToolTipTitle = "Dateien hinzufügen"
        Me.cmdFiles_Add.UniqueName = "A7B7F761D3014D642D810167F8818802"
        '
        'cmdFiles_Select
        '
        Me.cmdFiles_Select.UniqueName = "250B16116F3A4165C896865C4CFF0965"
        '
        'cmdFiles_SaveZip
        '
        Me.cmdFiles_SaveZip.ToolTipTitle = "Bemerkung bearbeiten"
        Me.cmdFiles_SaveZip.UniqueName = "22A6D3068E39428551BC59ECCB4E5AC1"
        '
        'KryptonPanelData
        '
        Me.KryptonPanelData.Controls.Add(Me.lblDatum)
        Me.KryptonPanelData.Controls.Add(Me.txtDatum)
        Me.KryptonPanelData.Controls.Add(Me.cboTimeLineTyp)
        Me.KryptonPanelData.Controls.Add(Me.txtBemerkung)
        Me.KryptonPanelData.Controls.Add(Me.txtBeschreibung)
        Me.KryptonPanelData.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanelData.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanelData.Name = "KryptonPanelData"
        Me.KryptonPanelData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPanelData.Size = New System.Drawing.Size(560, 207)
        Me.KryptonPanelData.TabIndex = 20
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(7, 60)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 15
        Me.lblDatum.Values.Text = "Datum"
        '
        'txtDatum
        '
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatum.Location = New System.Drawing.Point(156, 60)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(391, 21)
        Me.txtDatum.TabIndex = 3
        '
        'cboTimeLineTyp
        '
        Me.cboTimeLineTyp.AllowedChars = ""
        Me.cboTimeLineTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTimeLineTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTimeLineTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboTimeLineTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTimeLineTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboTimeLineTyp.ButtonTabStop = False
        Me.cboTimeLineTyp.ButtonToolTip = ""
        Me.cboTimeLineTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTimeLineTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboTimeLineTyp.ContextMenuInt = Nothing
        Me.cboTimeLineTyp.DisplayMember = ""
        Me.cboTimeLineTyp.DisplayText = ""
        Me.cboTimeLineTyp.DropDownWidth = 80
        Me.cboTimeLineTyp.EingabeToolTip = ""
        Me.cboTimeLineTyp.Einheit = "Label1"
        Me.cboTimeLineTyp.EinheitWidth = 30
        Me.cboTimeLineTyp.ForeColor = System.Drawing.Color.Coral
        Me.cboTimeLineTyp.IsButtonEnabled = True
        Me.cboTimeLineTyp.IsButtonVisible = False
        Me.cboTimeLineTyp.IsCheckForDistinctValues = True
        Me.cboTimeLineTyp.IsCheckForListItems = False
        Me.cboTimeLineTyp.IsDisableEvents = False
        Me.cboTimeLineTyp.IsEinheitVisible = False
        Me.cboTimeLineTyp.IsLabelBold = False
        Me.cboTimeLineTyp.IsLabelVisible = True
        Me.cboTimeLineTyp.IsMultiLine = False
        Me.cboTimeLineTyp.IsReadOnly = False
        Me.cboTimeLineTyp.IsShowActiveBackColor = False
        Me.cboTimeLineTyp.IsShowReadOnlyBackColor = True
        Me.cboTimeLineTyp.IsSorted = True
        Me.cboTimeLineTyp.IsUseAdjustWidthComboBox = True
        Me.cboTimeLineTyp.Label = "Art der Dokumentation"
        Me.cboTimeLineTyp.LabelWidth = 150
        Me.cboTimeLineTyp.Location = New System.Drawing.Point(6, 33)
        Me.cboTimeLineTyp.MaxLength = 0
        Me.cboTimeLineTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTimeLineTyp.Name = "cboTimeLineTyp"
        Me.cboTimeLineTyp.OLEDBConnection = Nothing
        Me.cboTimeLineTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTimeLineTyp.SelectOnFocus = True
        Me.cboTimeLineTyp.SelectSQL = ""
        Me.cboTimeLineTyp.Size = New System.Drawing.Size(542, 21)
        Me.cboTimeLineTyp.TabIndex = 2
        Me.cboTimeLineTyp.TagExt = Nothing
        Me.cboTimeLineTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTimeLineTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTimeLineTyp.TextBackColor = System.Drawing.Color.White
        Me.cboTimeLineTyp.TextColor = System.Drawing.Color.Black
        Me.cboTimeLineTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboTimeLineTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboTimeLineTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboTimeLineTyp.Value = ""
        Me.cboTimeLineTyp.ValueMember = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBemerkung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkung.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkung.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkung.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBemerkung.ButtonTabStop = False
        Me.txtBemerkung.ButtonToolTip = ""
        Me.txtBemerkung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBemerkung.ContextMenuInt = Nothing
        Me.txtBemerkung.DisplayMember = ""
        Me.txtBemerkung.DisplayText = ""
        Me.txtBemerkung.DropDownWidth = 80
        Me.txtBemerkung.EingabeToolTip = ""
        Me.txtBemerkung.Einheit = "Label1"
        Me.txtBemerkung.EinheitWidth = 30
        Me.txtBemerkung.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkung.IsButtonEnabled = True
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsCheckForDistinctValues = True
        Me.txtBemerkung.IsCheckForListItems = False
        Me.txtBemerkung.IsDisableEvents = False
        Me.txtBemerkung.IsEinheitVisible = False
        Me.txtBemerkung.IsLabelBold = False
        Me.txtBemerkung.IsLabelVisible = True
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsShowReadOnlyBackColor = True
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.IsUseAdjustWidthComboBox = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(6, 87)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(542, 114)
        Me.txtBemerkung.TabIndex = 5
        Me.txtBemerkung.TagExt = Nothing
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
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
        Me.txtBeschreibung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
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
        Me.txtBeschreibung.IsMultiLine = False
        Me.txtBeschreibung.IsReadOnly = False
        Me.txtBeschreibung.IsShowActiveBackColor = False
        Me.txtBeschreibung.IsShowReadOnlyBackColor = True
        Me.txtBeschreibung.IsSorted = True
        Me.txtBeschreibung.IsUseAdjustWidthComboBox = True
        Me.txtBeschreibung.Label = "Beschreibung"
        Me.txtBeschreibung.LabelWidth = 150
        Me.txtBeschreibung.Location = New System.Drawing.Point(6, 6)
        Me.txtBeschreibung.MaxLength = 32767
        Me.txtBeschreibung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.OLEDBConnection = Nothing
        Me.txtBeschreibung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeschreibung.SelectOnFocus = True
        Me.txtBeschreibung.SelectSQL = ""
        Me.txtBeschreibung.Size = New System.Drawing.Size(542, 21)
        Me.txtBeschreibung.TabIndex = 1
        Me.txtBeschreibung.TagExt = Nothing
        Me.txtBeschreibung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeschreibung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeschreibung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeschreibung.TextColor = System.Drawing.Color.Black
        Me.txtBeschreibung.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBeschreibung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBeschreibung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeschreibung.Value = ""
        Me.txtBeschreibung.ValueMember = ""
        '
        'KryptonHeaderMain
        '
        Me.KryptonHeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderMain.Name = "KryptonHeaderMain"
        Me.KryptonHeaderMain.Size = New System.Drawing.Size(560, 31)
        Me.KryptonHeaderMain.TabIndex = 19
        Me.KryptonHeaderMain.Values.Description = ""
        Me.KryptonHeaderMain.Values.Heading = "Dokumentation bearbeiten"
        Me.KryptonHeaderMain.Values.Image = Nothing
        '
        'FileViewer
        '
        Me.FileViewer.Application = Nothing
        Me.FileViewer.CanEdit = True
        Me.FileViewer.DisplayMode = NORNERIO.MultiBaseCS.UserControls.FileViewer.eDisplayMode.ImagesAndFiles
        Me.FileViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileViewer.HeaderText = "Bilder und Dokumente"
        Me.FileViewer.IsShowHeader = False
        Me.FileViewer.Location = New System.Drawing.Point(0, 22)
        Me.FileViewer.Name = "FileViewer"
        Me.FileViewer.Size = New System.Drawing.Size(560, 308)
        Me.FileViewer.TabIndex = 19
        '
        'frmEditTimeLineItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 606)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.MinimizeBox = False
        Me.Name = "frmEditTimeLineItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.KryptonPanelData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanelData.ResumeLayout(False)
        Me.KryptonPanelData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtBemerkung As Standard.Controls.Eingabe
    Friend WithEvents txtBeschreibung As Standard.Controls.Eingabe
    Friend WithEvents cboTimeLineTyp As Standard.Controls.Eingabe
    Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtDatum As ComponentFactory.Krypton.Toolkit.KryptonDateTimePicker
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderFiles As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdFiles_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdFiles_SaveZip As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonHeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonPanelData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents cmdFiles_Select As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
