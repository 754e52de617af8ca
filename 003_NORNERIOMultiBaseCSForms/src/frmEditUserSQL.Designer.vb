<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditUserSQL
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
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtBezeichnung = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboTableType = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSQLStatement = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBeschreibung = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtIDSQL = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 366)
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
        Me.FormFooter.Size = New System.Drawing.Size(634, 38)
        Me.FormFooter.TabIndex = 0
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.txtBezeichnung)
        Me.panMain.Controls.Add(Me.cboTableType)
        Me.panMain.Controls.Add(Me.txtSQLStatement)
        Me.panMain.Controls.Add(Me.txtBeschreibung)
        Me.panMain.Controls.Add(Me.txtIDSQL)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 31)
        Me.panMain.Name = "panMain"
        Me.panMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panMain.Size = New System.Drawing.Size(634, 335)
        Me.panMain.TabIndex = 9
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
        Me.txtBezeichnung.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBezeichnung.ContextMenuInt = Nothing
        Me.txtBezeichnung.DisplayMember = ""
        Me.txtBezeichnung.DisplayText = ""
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
        Me.txtBezeichnung.IsLabelBold = True
        Me.txtBezeichnung.IsLabelVisible = True
        Me.txtBezeichnung.IsMultiLine = False
        Me.txtBezeichnung.IsReadOnly = False
        Me.txtBezeichnung.IsShowActiveBackColor = False
        Me.txtBezeichnung.IsSorted = True
        Me.txtBezeichnung.Label = "Bezeichnung"
        Me.txtBezeichnung.LabelWidth = 150
        Me.txtBezeichnung.Location = New System.Drawing.Point(9, 64)
        Me.txtBezeichnung.MaxLength = 32767
        Me.txtBezeichnung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.OLEDBConnection = Nothing
        Me.txtBezeichnung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBezeichnung.SelectOnFocus = True
        Me.txtBezeichnung.SelectSQL = ""
        Me.txtBezeichnung.Size = New System.Drawing.Size(616, 21)
        Me.txtBezeichnung.TabIndex = 2
        Me.txtBezeichnung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBezeichnung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBezeichnung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBezeichnung.TextColor = System.Drawing.Color.Black
        Me.txtBezeichnung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBezeichnung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBezeichnung.Value = ""
        Me.txtBezeichnung.ValueMember = ""
        '
        'cboTableType
        '
        Me.cboTableType.AllowedChars = ""
        Me.cboTableType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTableType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTableType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboTableType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboTableType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboTableType.ButtonTabStop = False
        Me.cboTableType.ButtonToolTip = ""
        Me.cboTableType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTableType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboTableType.ContextMenuInt = Nothing
        Me.cboTableType.DisplayMember = ""
        Me.cboTableType.DisplayText = ""
        Me.cboTableType.EingabeToolTip = ""
        Me.cboTableType.Einheit = "Label1"
        Me.cboTableType.EinheitWidth = 30
        Me.cboTableType.ForeColor = System.Drawing.Color.Coral
        Me.cboTableType.IsButtonEnabled = True
        Me.cboTableType.IsButtonVisible = False
        Me.cboTableType.IsCheckForDistinctValues = True
        Me.cboTableType.IsCheckForListItems = False
        Me.cboTableType.IsDisableEvents = False
        Me.cboTableType.IsEinheitVisible = False
        Me.cboTableType.IsLabelBold = False
        Me.cboTableType.IsLabelVisible = True
        Me.cboTableType.IsMultiLine = False
        Me.cboTableType.IsReadOnly = False
        Me.cboTableType.IsShowActiveBackColor = False
        Me.cboTableType.IsSorted = True
        Me.cboTableType.Label = "Tabellentyp"
        Me.cboTableType.LabelWidth = 150
        Me.cboTableType.Location = New System.Drawing.Point(9, 37)
        Me.cboTableType.MaxLength = 0
        Me.cboTableType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboTableType.Name = "cboTableType"
        Me.cboTableType.OLEDBConnection = Nothing
        Me.cboTableType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboTableType.SelectOnFocus = True
        Me.cboTableType.SelectSQL = ""
        Me.cboTableType.Size = New System.Drawing.Size(616, 21)
        Me.cboTableType.TabIndex = 1
        Me.cboTableType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboTableType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboTableType.TextBackColor = System.Drawing.Color.White
        Me.cboTableType.TextColor = System.Drawing.Color.Black
        Me.cboTableType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboTableType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboTableType.Value = ""
        Me.cboTableType.ValueMember = ""
        '
        'txtSQLStatement
        '
        Me.txtSQLStatement.AllowedChars = ""
        Me.txtSQLStatement.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQLStatement.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSQLStatement.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSQLStatement.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSQLStatement.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSQLStatement.ButtonTabStop = False
        Me.txtSQLStatement.ButtonToolTip = ""
        Me.txtSQLStatement.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSQLStatement.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtSQLStatement.ContextMenuInt = Nothing
        Me.txtSQLStatement.DisplayMember = ""
        Me.txtSQLStatement.DisplayText = ""
        Me.txtSQLStatement.EingabeToolTip = ""
        Me.txtSQLStatement.Einheit = "Label1"
        Me.txtSQLStatement.EinheitWidth = 30
        Me.txtSQLStatement.ForeColor = System.Drawing.Color.Coral
        Me.txtSQLStatement.IsButtonEnabled = True
        Me.txtSQLStatement.IsButtonVisible = False
        Me.txtSQLStatement.IsCheckForDistinctValues = True
        Me.txtSQLStatement.IsCheckForListItems = False
        Me.txtSQLStatement.IsDisableEvents = False
        Me.txtSQLStatement.IsEinheitVisible = False
        Me.txtSQLStatement.IsLabelBold = False
        Me.txtSQLStatement.IsLabelVisible = True
        Me.txtSQLStatement.IsMultiLine = True
        Me.txtSQLStatement.IsReadOnly = False
        Me.txtSQLStatement.IsShowActiveBackColor = False
        Me.txtSQLStatement.IsSorted = True
        Me.txtSQLStatement.Label = "SQL-Statement"
        Me.txtSQLStatement.LabelWidth = 150
        Me.txtSQLStatement.Location = New System.Drawing.Point(9, 191)
        Me.txtSQLStatement.MaxLength = 32767
        Me.txtSQLStatement.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSQLStatement.Name = "txtSQLStatement"
        Me.txtSQLStatement.OLEDBConnection = Nothing
        Me.txtSQLStatement.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSQLStatement.SelectOnFocus = True
        Me.txtSQLStatement.SelectSQL = ""
        Me.txtSQLStatement.Size = New System.Drawing.Size(616, 138)
        Me.txtSQLStatement.TabIndex = 4
        Me.txtSQLStatement.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSQLStatement.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSQLStatement.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSQLStatement.TextColor = System.Drawing.Color.Black
        Me.txtSQLStatement.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSQLStatement.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSQLStatement.Value = ""
        Me.txtSQLStatement.ValueMember = ""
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
        Me.txtBeschreibung.IsSorted = True
        Me.txtBeschreibung.Label = "Beschreibung"
        Me.txtBeschreibung.LabelWidth = 150
        Me.txtBeschreibung.Location = New System.Drawing.Point(9, 91)
        Me.txtBeschreibung.MaxLength = 32767
        Me.txtBeschreibung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.OLEDBConnection = Nothing
        Me.txtBeschreibung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBeschreibung.SelectOnFocus = True
        Me.txtBeschreibung.SelectSQL = ""
        Me.txtBeschreibung.Size = New System.Drawing.Size(616, 94)
        Me.txtBeschreibung.TabIndex = 3
        Me.txtBeschreibung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBeschreibung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBeschreibung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBeschreibung.TextColor = System.Drawing.Color.Black
        Me.txtBeschreibung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBeschreibung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBeschreibung.Value = ""
        Me.txtBeschreibung.ValueMember = ""
        '
        'txtIDSQL
        '
        Me.txtIDSQL.AllowedChars = "0123456789"
        Me.txtIDSQL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIDSQL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIDSQL.BackGroundColor = System.Drawing.Color.Empty
        Me.txtIDSQL.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtIDSQL.ButtonTabStop = False
        Me.txtIDSQL.ButtonToolTip = ""
        Me.txtIDSQL.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtIDSQL.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtIDSQL.ContextMenuInt = Nothing
        Me.txtIDSQL.DisplayMember = ""
        Me.txtIDSQL.DisplayText = ""
        Me.txtIDSQL.EingabeToolTip = ""
        Me.txtIDSQL.Einheit = "Label1"
        Me.txtIDSQL.EinheitWidth = 30
        Me.txtIDSQL.ForeColor = System.Drawing.Color.Coral
        Me.txtIDSQL.IsButtonEnabled = True
        Me.txtIDSQL.IsButtonVisible = False
        Me.txtIDSQL.IsCheckForDistinctValues = True
        Me.txtIDSQL.IsCheckForListItems = False
        Me.txtIDSQL.IsDisableEvents = False
        Me.txtIDSQL.IsEinheitVisible = False
        Me.txtIDSQL.IsLabelBold = False
        Me.txtIDSQL.IsLabelVisible = True
        Me.txtIDSQL.IsMultiLine = False
        Me.txtIDSQL.IsReadOnly = True
        Me.txtIDSQL.IsShowActiveBackColor = False
        Me.txtIDSQL.IsSorted = True
        Me.txtIDSQL.Label = "ID-SQL"
        Me.txtIDSQL.LabelWidth = 150
        Me.txtIDSQL.Location = New System.Drawing.Point(9, 10)
        Me.txtIDSQL.MaxLength = 32767
        Me.txtIDSQL.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIDSQL.Name = "txtIDSQL"
        Me.txtIDSQL.OLEDBConnection = Nothing
        Me.txtIDSQL.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtIDSQL.SelectOnFocus = True
        Me.txtIDSQL.SelectSQL = ""
        Me.txtIDSQL.Size = New System.Drawing.Size(265, 21)
        Me.txtIDSQL.TabIndex = 0
        Me.txtIDSQL.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIDSQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIDSQL.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtIDSQL.TextColor = System.Drawing.Color.Black
        Me.txtIDSQL.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtIDSQL.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtIDSQL.Value = ""
        Me.txtIDSQL.ValueMember = ""
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(634, 31)
        Me.Header.TabIndex = 20
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "SQL-Statement bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'frmEditUserSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 404)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditUserSQL"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents panMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtSQLStatement As Standard.Controls.Eingabe
    Friend WithEvents txtBeschreibung As Standard.Controls.Eingabe
    Friend WithEvents txtIDSQL As Standard.Controls.Eingabe
    Friend WithEvents cboTableType As Standard.Controls.Eingabe
    Friend WithEvents txtBezeichnung As Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader

End Class
