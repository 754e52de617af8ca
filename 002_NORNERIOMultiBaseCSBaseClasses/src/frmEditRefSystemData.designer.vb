<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditRefSystemData
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtWhereClauseBeobachtungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtEPSG = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtWhereClauseOrte = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGenauigkeitBeobachtungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.headerMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.cmdResetBeobachtungen = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdResetOrte = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.headerReset = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.panReset = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.panReset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panReset.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.txtWhereClauseBeobachtungen)
        Me.panMain.Controls.Add(Me.txtEPSG)
        Me.panMain.Controls.Add(Me.txtWhereClauseOrte)
        Me.panMain.Controls.Add(Me.txtGenauigkeitBeobachtungen)
        Me.panMain.Controls.Add(Me.headerMain)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 0)
        Me.panMain.Name = "panMain"
        Me.panMain.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panMain.Size = New System.Drawing.Size(674, 303)
        Me.panMain.TabIndex = 0
        '
        'txtWhereClauseBeobachtungen
        '
        Me.txtWhereClauseBeobachtungen.AllowedChars = ""
        Me.txtWhereClauseBeobachtungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWhereClauseBeobachtungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWhereClauseBeobachtungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWhereClauseBeobachtungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWhereClauseBeobachtungen.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWhereClauseBeobachtungen.ButtonTabStop = False
        Me.txtWhereClauseBeobachtungen.ButtonToolTip = ""
        Me.txtWhereClauseBeobachtungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWhereClauseBeobachtungen.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWhereClauseBeobachtungen.ContextMenuInt = Nothing
        Me.txtWhereClauseBeobachtungen.DisplayMember = ""
        Me.txtWhereClauseBeobachtungen.DisplayText = ""
        Me.txtWhereClauseBeobachtungen.EingabeToolTip = ""
        Me.txtWhereClauseBeobachtungen.Einheit = "Label1"
        Me.txtWhereClauseBeobachtungen.EinheitWidth = 30
        Me.txtWhereClauseBeobachtungen.ForeColor = System.Drawing.Color.Coral
        Me.txtWhereClauseBeobachtungen.IsButtonEnabled = True
        Me.txtWhereClauseBeobachtungen.IsButtonVisible = False
        Me.txtWhereClauseBeobachtungen.IsCheckForDistinctValues = True
        Me.txtWhereClauseBeobachtungen.IsCheckForListItems = False
        Me.txtWhereClauseBeobachtungen.IsDisableEvents = False
        Me.txtWhereClauseBeobachtungen.IsEinheitVisible = False
        Me.txtWhereClauseBeobachtungen.IsFileInput = False
        Me.txtWhereClauseBeobachtungen.IsLabelBold = False
        Me.txtWhereClauseBeobachtungen.IsLabelVisible = True
        Me.txtWhereClauseBeobachtungen.IsMultiLine = True
        Me.txtWhereClauseBeobachtungen.IsReadOnly = False
        Me.txtWhereClauseBeobachtungen.IsShowActiveBackColor = False
        Me.txtWhereClauseBeobachtungen.IsSorted = True
        Me.txtWhereClauseBeobachtungen.Label = "Filter (Beobachtungen)"
        Me.txtWhereClauseBeobachtungen.LabelWidth = 180
        Me.txtWhereClauseBeobachtungen.Location = New System.Drawing.Point(10, 64)
        Me.txtWhereClauseBeobachtungen.MaxLength = 0
        Me.txtWhereClauseBeobachtungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWhereClauseBeobachtungen.Name = "txtWhereClauseBeobachtungen"
        Me.txtWhereClauseBeobachtungen.OLEDBConnection = Nothing
        Me.txtWhereClauseBeobachtungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWhereClauseBeobachtungen.SelectOnFocus = True
        Me.txtWhereClauseBeobachtungen.SelectSQL = ""
        Me.txtWhereClauseBeobachtungen.Size = New System.Drawing.Size(652, 71)
        Me.txtWhereClauseBeobachtungen.TabIndex = 2
        Me.txtWhereClauseBeobachtungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWhereClauseBeobachtungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWhereClauseBeobachtungen.TextBackColor = System.Drawing.Color.White
        Me.txtWhereClauseBeobachtungen.TextColor = System.Drawing.Color.Black
        Me.txtWhereClauseBeobachtungen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWhereClauseBeobachtungen.Type = Standard.Controls.Eingabe.eType.Textbox
        Me.txtWhereClauseBeobachtungen.UseSystemPasswortChar = False
        Me.txtWhereClauseBeobachtungen.Value = ""
        Me.txtWhereClauseBeobachtungen.ValueMember = ""
        '
        'txtEPSG
        '
        Me.txtEPSG.AllowedChars = ""
        Me.txtEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEPSG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEPSG.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEPSG.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEPSG.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEPSG.ButtonTabStop = False
        Me.txtEPSG.ButtonToolTip = ""
        Me.txtEPSG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEPSG.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtEPSG.ContextMenuInt = Nothing
        Me.txtEPSG.DisplayMember = ""
        Me.txtEPSG.DisplayText = ""
        Me.txtEPSG.EingabeToolTip = ""
        Me.txtEPSG.Einheit = "Label1"
        Me.txtEPSG.EinheitWidth = 30
        Me.txtEPSG.ForeColor = System.Drawing.Color.Coral
        Me.txtEPSG.IsButtonEnabled = True
        Me.txtEPSG.IsButtonVisible = False
        Me.txtEPSG.IsCheckForDistinctValues = True
        Me.txtEPSG.IsCheckForListItems = False
        Me.txtEPSG.IsDisableEvents = False
        Me.txtEPSG.IsEinheitVisible = False
        Me.txtEPSG.IsFileInput = False
        Me.txtEPSG.IsLabelBold = False
        Me.txtEPSG.IsLabelVisible = True
        Me.txtEPSG.IsMultiLine = False
        Me.txtEPSG.IsReadOnly = False
        Me.txtEPSG.IsShowActiveBackColor = False
        Me.txtEPSG.IsSorted = True
        Me.txtEPSG.Label = "EPSG-Codes"
        Me.txtEPSG.LabelWidth = 180
        Me.txtEPSG.Location = New System.Drawing.Point(10, 37)
        Me.txtEPSG.MaxLength = 0
        Me.txtEPSG.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEPSG.Name = "txtEPSG"
        Me.txtEPSG.OLEDBConnection = Nothing
        Me.txtEPSG.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEPSG.SelectOnFocus = True
        Me.txtEPSG.SelectSQL = ""
        Me.txtEPSG.Size = New System.Drawing.Size(652, 21)
        Me.txtEPSG.TabIndex = 1
        Me.txtEPSG.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEPSG.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEPSG.TextBackColor = System.Drawing.Color.White
        Me.txtEPSG.TextColor = System.Drawing.Color.Black
        Me.txtEPSG.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtEPSG.Type = Standard.Controls.Eingabe.eType.Textbox
        Me.txtEPSG.UseSystemPasswortChar = False
        Me.txtEPSG.Value = ""
        Me.txtEPSG.ValueMember = ""
        '
        'txtWhereClauseOrte
        '
        Me.txtWhereClauseOrte.AllowedChars = ""
        Me.txtWhereClauseOrte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWhereClauseOrte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWhereClauseOrte.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtWhereClauseOrte.BackGroundColor = System.Drawing.Color.Empty
        Me.txtWhereClauseOrte.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtWhereClauseOrte.ButtonTabStop = False
        Me.txtWhereClauseOrte.ButtonToolTip = ""
        Me.txtWhereClauseOrte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWhereClauseOrte.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtWhereClauseOrte.ContextMenuInt = Nothing
        Me.txtWhereClauseOrte.DisplayMember = ""
        Me.txtWhereClauseOrte.DisplayText = ""
        Me.txtWhereClauseOrte.EingabeToolTip = ""
        Me.txtWhereClauseOrte.Einheit = "Label1"
        Me.txtWhereClauseOrte.EinheitWidth = 30
        Me.txtWhereClauseOrte.ForeColor = System.Drawing.Color.Coral
        Me.txtWhereClauseOrte.IsButtonEnabled = True
        Me.txtWhereClauseOrte.IsButtonVisible = False
        Me.txtWhereClauseOrte.IsCheckForDistinctValues = True
        Me.txtWhereClauseOrte.IsCheckForListItems = False
        Me.txtWhereClauseOrte.IsDisableEvents = False
        Me.txtWhereClauseOrte.IsEinheitVisible = False
        Me.txtWhereClauseOrte.IsFileInput = False
        Me.txtWhereClauseOrte.IsLabelBold = False
        Me.txtWhereClauseOrte.IsLabelVisible = True
        Me.txtWhereClauseOrte.IsMultiLine = True
        Me.txtWhereClauseOrte.IsReadOnly = False
        Me.txtWhereClauseOrte.IsShowActiveBackColor = False
        Me.txtWhereClauseOrte.IsSorted = True
        Me.txtWhereClauseOrte.Label = "Filter (Orte)"
        Me.txtWhereClauseOrte.LabelWidth = 180
        Me.txtWhereClauseOrte.Location = New System.Drawing.Point(10, 218)
        Me.txtWhereClauseOrte.MaxLength = 0
        Me.txtWhereClauseOrte.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtWhereClauseOrte.Name = "txtWhereClauseOrte"
        Me.txtWhereClauseOrte.OLEDBConnection = Nothing
        Me.txtWhereClauseOrte.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtWhereClauseOrte.SelectOnFocus = True
        Me.txtWhereClauseOrte.SelectSQL = ""
        Me.txtWhereClauseOrte.Size = New System.Drawing.Size(652, 71)
        Me.txtWhereClauseOrte.TabIndex = 4
        Me.txtWhereClauseOrte.TextActiveBackColor = System.Drawing.Color.White
        Me.txtWhereClauseOrte.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWhereClauseOrte.TextBackColor = System.Drawing.Color.White
        Me.txtWhereClauseOrte.TextColor = System.Drawing.Color.Black
        Me.txtWhereClauseOrte.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtWhereClauseOrte.Type = Standard.Controls.Eingabe.eType.Textbox
        Me.txtWhereClauseOrte.UseSystemPasswortChar = False
        Me.txtWhereClauseOrte.Value = ""
        Me.txtWhereClauseOrte.ValueMember = ""
        '
        'txtGenauigkeitBeobachtungen
        '
        Me.txtGenauigkeitBeobachtungen.AllowedChars = ""
        Me.txtGenauigkeitBeobachtungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGenauigkeitBeobachtungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGenauigkeitBeobachtungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGenauigkeitBeobachtungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGenauigkeitBeobachtungen.ButtonImage = Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGenauigkeitBeobachtungen.ButtonTabStop = False
        Me.txtGenauigkeitBeobachtungen.ButtonToolTip = ""
        Me.txtGenauigkeitBeobachtungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGenauigkeitBeobachtungen.CheckListItemsMode = Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGenauigkeitBeobachtungen.ContextMenuInt = Nothing
        Me.txtGenauigkeitBeobachtungen.DisplayMember = ""
        Me.txtGenauigkeitBeobachtungen.DisplayText = ""
        Me.txtGenauigkeitBeobachtungen.EingabeToolTip = ""
        Me.txtGenauigkeitBeobachtungen.Einheit = "Label1"
        Me.txtGenauigkeitBeobachtungen.EinheitWidth = 30
        Me.txtGenauigkeitBeobachtungen.ForeColor = System.Drawing.Color.Coral
        Me.txtGenauigkeitBeobachtungen.IsButtonEnabled = True
        Me.txtGenauigkeitBeobachtungen.IsButtonVisible = False
        Me.txtGenauigkeitBeobachtungen.IsCheckForDistinctValues = True
        Me.txtGenauigkeitBeobachtungen.IsCheckForListItems = False
        Me.txtGenauigkeitBeobachtungen.IsDisableEvents = False
        Me.txtGenauigkeitBeobachtungen.IsEinheitVisible = False
        Me.txtGenauigkeitBeobachtungen.IsFileInput = False
        Me.txtGenauigkeitBeobachtungen.IsLabelBold = False
        Me.txtGenauigkeitBeobachtungen.IsLabelVisible = True
        Me.txtGenauigkeitBeobachtungen.IsMultiLine = True
        Me.txtGenauigkeitBeobachtungen.IsReadOnly = False
        Me.txtGenauigkeitBeobachtungen.IsShowActiveBackColor = False
        Me.txtGenauigkeitBeobachtungen.IsSorted = True
        Me.txtGenauigkeitBeobachtungen.Label = "Genauigkeit (Beobachtungen)"
        Me.txtGenauigkeitBeobachtungen.LabelWidth = 180
        Me.txtGenauigkeitBeobachtungen.Location = New System.Drawing.Point(10, 141)
        Me.txtGenauigkeitBeobachtungen.MaxLength = 0
        Me.txtGenauigkeitBeobachtungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGenauigkeitBeobachtungen.Name = "txtGenauigkeitBeobachtungen"
        Me.txtGenauigkeitBeobachtungen.OLEDBConnection = Nothing
        Me.txtGenauigkeitBeobachtungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGenauigkeitBeobachtungen.SelectOnFocus = True
        Me.txtGenauigkeitBeobachtungen.SelectSQL = ""
        Me.txtGenauigkeitBeobachtungen.Size = New System.Drawing.Size(652, 71)
        Me.txtGenauigkeitBeobachtungen.TabIndex = 3
        Me.txtGenauigkeitBeobachtungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitBeobachtungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGenauigkeitBeobachtungen.TextBackColor = System.Drawing.Color.White
        Me.txtGenauigkeitBeobachtungen.TextColor = System.Drawing.Color.Black
        Me.txtGenauigkeitBeobachtungen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGenauigkeitBeobachtungen.Type = Standard.Controls.Eingabe.eType.Textbox
        Me.txtGenauigkeitBeobachtungen.UseSystemPasswortChar = False
        Me.txtGenauigkeitBeobachtungen.Value = ""
        Me.txtGenauigkeitBeobachtungen.ValueMember = ""
        '
        'headerMain
        '
        Me.headerMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.headerMain.Location = New System.Drawing.Point(0, 0)
        Me.headerMain.Name = "headerMain"
        Me.headerMain.Size = New System.Drawing.Size(674, 31)
        Me.headerMain.TabIndex = 0
        Me.headerMain.Values.Description = ""
        Me.headerMain.Values.Heading = "Referenzgeometrien konfigurieren"
        Me.headerMain.Values.Image = Nothing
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
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 409)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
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
        Me.FormFooter.Size = New System.Drawing.Size(674, 38)
        Me.FormFooter.TabIndex = 1
        '
        'cmdResetBeobachtungen
        '
        Me.cmdResetBeobachtungen.Location = New System.Drawing.Point(12, 37)
        Me.cmdResetBeobachtungen.Name = "cmdResetBeobachtungen"
        Me.cmdResetBeobachtungen.Size = New System.Drawing.Size(238, 25)
        Me.cmdResetBeobachtungen.TabIndex = 1
        Me.cmdResetBeobachtungen.Values.Text = "Beobachtungen"
        '
        'cmdResetOrte
        '
        Me.cmdResetOrte.Location = New System.Drawing.Point(12, 68)
        Me.cmdResetOrte.Name = "cmdResetOrte"
        Me.cmdResetOrte.Size = New System.Drawing.Size(238, 25)
        Me.cmdResetOrte.TabIndex = 2
        Me.cmdResetOrte.Values.Text = "Orte und Gebiete"
        '
        'headerReset
        '
        Me.headerReset.Dock = System.Windows.Forms.DockStyle.Top
        Me.headerReset.Location = New System.Drawing.Point(0, 0)
        Me.headerReset.Name = "headerReset"
        Me.headerReset.Size = New System.Drawing.Size(674, 31)
        Me.headerReset.TabIndex = 0
        Me.headerReset.Values.Description = ""
        Me.headerReset.Values.Heading = "Referenzgeometrien zurücksetzen"
        Me.headerReset.Values.Image = Nothing
        '
        'panReset
        '
        Me.panReset.Controls.Add(Me.headerReset)
        Me.panReset.Controls.Add(Me.cmdResetOrte)
        Me.panReset.Controls.Add(Me.cmdResetBeobachtungen)
        Me.panReset.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panReset.Location = New System.Drawing.Point(0, 303)
        Me.panReset.Name = "panReset"
        Me.panReset.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panReset.Size = New System.Drawing.Size(674, 106)
        Me.panReset.TabIndex = 0
        '
        'frmEditRefSystemData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 447)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panReset)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRefSystemData"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        CType(Me.panReset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panReset.ResumeLayout(False)
        Me.panReset.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents headerMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents txtEPSG As Standard.Controls.Eingabe
    Friend WithEvents txtWhereClauseBeobachtungen As Standard.Controls.Eingabe
    Friend WithEvents txtWhereClauseOrte As Standard.Controls.Eingabe
    Friend WithEvents txtGenauigkeitBeobachtungen As Standard.Controls.Eingabe
    Friend WithEvents cmdResetBeobachtungen As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdResetOrte As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents headerReset As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panReset As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
