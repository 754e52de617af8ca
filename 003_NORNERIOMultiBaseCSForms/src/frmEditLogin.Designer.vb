<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditLogin))
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtNew2 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNew1 = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtOld = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.txtNew2)
        Me.KryptonPanel1.Controls.Add(Me.txtNew1)
        Me.KryptonPanel1.Controls.Add(Me.txtOld)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.KryptonPanel1.Size = New System.Drawing.Size(416, 101)
        Me.KryptonPanel1.TabIndex = 11
        '
        'txtNew2
        '
        Me.txtNew2.AllowedChars = ""
        Me.txtNew2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNew2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNew2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNew2.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNew2.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNew2.ButtonTabStop = False
        Me.txtNew2.ButtonToolTip = ""
        Me.txtNew2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNew2.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtNew2.ContextMenuInt = Nothing
        Me.txtNew2.DisplayMember = ""
        Me.txtNew2.DisplayText = ""
        Me.txtNew2.DropDownWidth = 80
        Me.txtNew2.EingabeToolTip = ""
        Me.txtNew2.Einheit = "Label1"
        Me.txtNew2.EinheitWidth = 30
        Me.txtNew2.ForeColor = System.Drawing.Color.Coral
        Me.txtNew2.IsButtonEnabled = True
        Me.txtNew2.IsButtonVisible = False
        Me.txtNew2.IsCheckForDistinctValues = True
        Me.txtNew2.IsCheckForListItems = False
        Me.txtNew2.IsDisableEvents = False
        Me.txtNew2.IsEinheitVisible = False
        Me.txtNew2.IsLabelBold = False
        Me.txtNew2.IsLabelVisible = True
        Me.txtNew2.IsMultiLine = False
        Me.txtNew2.IsReadOnly = False
        Me.txtNew2.IsShowActiveBackColor = False
        Me.txtNew2.IsSorted = True
        Me.txtNew2.IsUseAdjustWidthComboBox = True
        Me.txtNew2.Label = "Kennwort (Wiederholung)"
        Me.txtNew2.LabelWidth = 160
        Me.txtNew2.Location = New System.Drawing.Point(9, 63)
        Me.txtNew2.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNew2.MaxLength = 0
        Me.txtNew2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNew2.Name = "txtNew2"
        Me.txtNew2.OLEDBConnection = Nothing
        Me.txtNew2.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNew2.SelectOnFocus = True
        Me.txtNew2.SelectSQL = ""
        Me.txtNew2.Size = New System.Drawing.Size(398, 21)
        Me.txtNew2.TabIndex = 2
        Me.txtNew2.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNew2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNew2.TextBackColor = System.Drawing.Color.White
        Me.txtNew2.TextColor = System.Drawing.Color.Black
        Me.txtNew2.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtNew2.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtNew2.Value = ""
        Me.txtNew2.ValueMember = ""
        '
        'txtNew1
        '
        Me.txtNew1.AllowedChars = ""
        Me.txtNew1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNew1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNew1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNew1.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNew1.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNew1.ButtonTabStop = False
        Me.txtNew1.ButtonToolTip = ""
        Me.txtNew1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNew1.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtNew1.ContextMenuInt = Nothing
        Me.txtNew1.DisplayMember = ""
        Me.txtNew1.DisplayText = ""
        Me.txtNew1.DropDownWidth = 80
        Me.txtNew1.EingabeToolTip = ""
        Me.txtNew1.Einheit = "Label1"
        Me.txtNew1.EinheitWidth = 30
        Me.txtNew1.ForeColor = System.Drawing.Color.Coral
        Me.txtNew1.IsButtonEnabled = True
        Me.txtNew1.IsButtonVisible = False
        Me.txtNew1.IsCheckForDistinctValues = True
        Me.txtNew1.IsCheckForListItems = False
        Me.txtNew1.IsDisableEvents = False
        Me.txtNew1.IsEinheitVisible = False
        Me.txtNew1.IsLabelBold = False
        Me.txtNew1.IsLabelVisible = True
        Me.txtNew1.IsMultiLine = False
        Me.txtNew1.IsReadOnly = False
        Me.txtNew1.IsShowActiveBackColor = False
        Me.txtNew1.IsSorted = True
        Me.txtNew1.IsUseAdjustWidthComboBox = True
        Me.txtNew1.Label = "Neues Kennwort"
        Me.txtNew1.LabelWidth = 160
        Me.txtNew1.Location = New System.Drawing.Point(9, 36)
        Me.txtNew1.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNew1.MaxLength = 0
        Me.txtNew1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNew1.Name = "txtNew1"
        Me.txtNew1.OLEDBConnection = Nothing
        Me.txtNew1.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNew1.SelectOnFocus = True
        Me.txtNew1.SelectSQL = ""
        Me.txtNew1.Size = New System.Drawing.Size(398, 21)
        Me.txtNew1.TabIndex = 1
        Me.txtNew1.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNew1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNew1.TextBackColor = System.Drawing.Color.White
        Me.txtNew1.TextColor = System.Drawing.Color.Black
        Me.txtNew1.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtNew1.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtNew1.Value = ""
        Me.txtNew1.ValueMember = ""
        '
        'txtOld
        '
        Me.txtOld.AllowedChars = ""
        Me.txtOld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOld.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOld.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtOld.BackGroundColor = System.Drawing.Color.Empty
        Me.txtOld.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtOld.ButtonTabStop = False
        Me.txtOld.ButtonToolTip = ""
        Me.txtOld.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtOld.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtOld.ContextMenuInt = Nothing
        Me.txtOld.DisplayMember = ""
        Me.txtOld.DisplayText = ""
        Me.txtOld.DropDownWidth = 80
        Me.txtOld.EingabeToolTip = ""
        Me.txtOld.Einheit = "Label1"
        Me.txtOld.EinheitWidth = 30
        Me.txtOld.ForeColor = System.Drawing.Color.Coral
        Me.txtOld.IsButtonEnabled = True
        Me.txtOld.IsButtonVisible = False
        Me.txtOld.IsCheckForDistinctValues = True
        Me.txtOld.IsCheckForListItems = False
        Me.txtOld.IsDisableEvents = False
        Me.txtOld.IsEinheitVisible = False
        Me.txtOld.IsLabelBold = False
        Me.txtOld.IsLabelVisible = True
        Me.txtOld.IsMultiLine = False
        Me.txtOld.IsReadOnly = False
        Me.txtOld.IsShowActiveBackColor = False
        Me.txtOld.IsSorted = True
        Me.txtOld.IsUseAdjustWidthComboBox = True
        Me.txtOld.Label = "Altes Kennwort"
        Me.txtOld.LabelWidth = 160
        Me.txtOld.Location = New System.Drawing.Point(9, 9)
        Me.txtOld.Margin = New System.Windows.Forms.Padding(1)
        Me.txtOld.MaxLength = 0
        Me.txtOld.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtOld.Name = "txtOld"
        Me.txtOld.OLEDBConnection = Nothing
        Me.txtOld.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtOld.SelectOnFocus = True
        Me.txtOld.SelectSQL = ""
        Me.txtOld.Size = New System.Drawing.Size(398, 21)
        Me.txtOld.TabIndex = 0
        Me.txtOld.TextActiveBackColor = System.Drawing.Color.White
        Me.txtOld.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOld.TextBackColor = System.Drawing.Color.White
        Me.txtOld.TextColor = System.Drawing.Color.Black
        Me.txtOld.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtOld.Type = NORNERIO.Standard.Controls.Eingabe.eType.Password
        Me.txtOld.Value = ""
        Me.txtOld.ValueMember = ""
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 132)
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
        Me.FormFooter.Size = New System.Drawing.Size(416, 38)
        Me.FormFooter.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(416, 31)
        Me.KryptonHeader.TabIndex = 12
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Kennwort ändern"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'frmEditLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 170)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditLogin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtOld As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtNew2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtNew1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
