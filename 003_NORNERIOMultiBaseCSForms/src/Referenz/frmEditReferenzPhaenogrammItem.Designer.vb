Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditReferenzPhaenogrammItem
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.txtBemerkung = New NORNERIO.Standard.Controls.Eingabe
        Me.chkUnsicher = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkHauptzeit = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.cboEnde = New NORNERIO.Standard.Controls.Eingabe
        Me.cboBeginn = New NORNERIO.Standard.Controls.Eingabe
        Me.txtPhaenogrammtyp = New NORNERIO.Standard.Controls.Eingabe
        Me.HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 194)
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
        Me.FormFooter.Size = New System.Drawing.Size(553, 38)
        Me.FormFooter.TabIndex = 2
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.txtBemerkung)
        Me.PanelMain.Controls.Add(Me.chkUnsicher)
        Me.PanelMain.Controls.Add(Me.chkHauptzeit)
        Me.PanelMain.Controls.Add(Me.cboEnde)
        Me.PanelMain.Controls.Add(Me.cboBeginn)
        Me.PanelMain.Controls.Add(Me.txtPhaenogrammtyp)
        Me.PanelMain.Controls.Add(Me.HeaderAllgemein)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(553, 194)
        Me.PanelMain.TabIndex = 3
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AllowedChars = ""
        Me.txtBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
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
        Me.txtBemerkung.IsMultiLine = False
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.IsShowActiveBackColor = False
        Me.txtBemerkung.IsSorted = True
        Me.txtBemerkung.Label = "Bemerkung"
        Me.txtBemerkung.LabelWidth = 150
        Me.txtBemerkung.Location = New System.Drawing.Point(12, 113)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.OLEDBConnection = Nothing
        Me.txtBemerkung.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.SelectSQL = ""
        Me.txtBemerkung.Size = New System.Drawing.Size(529, 21)
        Me.txtBemerkung.TabIndex = 30
        Me.txtBemerkung.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkung.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkung.TextColor = System.Drawing.Color.Black
        Me.txtBemerkung.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkung.Value = ""
        Me.txtBemerkung.ValueMember = ""
        '
        'chkUnsicher
        '
        Me.chkUnsicher.Location = New System.Drawing.Point(165, 166)
        Me.chkUnsicher.Name = "chkUnsicher"
        Me.chkUnsicher.Size = New System.Drawing.Size(71, 20)
        Me.chkUnsicher.TabIndex = 29
        Me.chkUnsicher.Values.Text = "Unsicher"
        '
        'chkHauptzeit
        '
        Me.chkHauptzeit.Location = New System.Drawing.Point(165, 140)
        Me.chkHauptzeit.Name = "chkHauptzeit"
        Me.chkHauptzeit.Size = New System.Drawing.Size(76, 20)
        Me.chkHauptzeit.TabIndex = 28
        Me.chkHauptzeit.Values.Text = "Hauptzeit"
        '
        'cboEnde
        '
        Me.cboEnde.AllowedChars = ""
        Me.cboEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.cboEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboEnde.ButtonTabStop = False
        Me.cboEnde.ButtonToolTip = ""
        Me.cboEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboEnde.ContextMenuInt = Nothing
        Me.cboEnde.DisplayMember = ""
        Me.cboEnde.DisplayText = ""
        Me.cboEnde.EingabeToolTip = ""
        Me.cboEnde.Einheit = "Label1"
        Me.cboEnde.EinheitWidth = 30
        Me.cboEnde.ForeColor = System.Drawing.Color.Coral
        Me.cboEnde.IsButtonEnabled = True
        Me.cboEnde.IsButtonVisible = False
        Me.cboEnde.IsCheckForDistinctValues = True
        Me.cboEnde.IsCheckForListItems = False
        Me.cboEnde.IsDisableEvents = False
        Me.cboEnde.IsEinheitVisible = False
        Me.cboEnde.IsLabelBold = False
        Me.cboEnde.IsLabelVisible = True
        Me.cboEnde.IsMultiLine = False
        Me.cboEnde.IsReadOnly = False
        Me.cboEnde.IsShowActiveBackColor = False
        Me.cboEnde.IsSorted = True
        Me.cboEnde.Label = "Ende"
        Me.cboEnde.LabelWidth = 150
        Me.cboEnde.Location = New System.Drawing.Point(12, 86)
        Me.cboEnde.MaxLength = 0
        Me.cboEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboEnde.Name = "cboEnde"
        Me.cboEnde.OLEDBConnection = Nothing
        Me.cboEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboEnde.SelectOnFocus = True
        Me.cboEnde.SelectSQL = ""
        Me.cboEnde.Size = New System.Drawing.Size(529, 21)
        Me.cboEnde.TabIndex = 27
        Me.cboEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.cboEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboEnde.TextBackColor = System.Drawing.Color.White
        Me.cboEnde.TextColor = System.Drawing.Color.Black
        Me.cboEnde.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboEnde.Value = ""
        Me.cboEnde.ValueMember = ""
        '
        'cboBeginn
        '
        Me.cboBeginn.AllowedChars = ""
        Me.cboBeginn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBeginn.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBeginn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBeginn.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBeginn.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBeginn.ButtonTabStop = False
        Me.cboBeginn.ButtonToolTip = ""
        Me.cboBeginn.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBeginn.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboBeginn.ContextMenuInt = Nothing
        Me.cboBeginn.DisplayMember = ""
        Me.cboBeginn.DisplayText = ""
        Me.cboBeginn.EingabeToolTip = ""
        Me.cboBeginn.Einheit = "Label1"
        Me.cboBeginn.EinheitWidth = 30
        Me.cboBeginn.ForeColor = System.Drawing.Color.Coral
        Me.cboBeginn.IsButtonEnabled = True
        Me.cboBeginn.IsButtonVisible = False
        Me.cboBeginn.IsCheckForDistinctValues = True
        Me.cboBeginn.IsCheckForListItems = False
        Me.cboBeginn.IsDisableEvents = False
        Me.cboBeginn.IsEinheitVisible = False
        Me.cboBeginn.IsLabelBold = False
        Me.cboBeginn.IsLabelVisible = True
        Me.cboBeginn.IsMultiLine = False
        Me.cboBeginn.IsReadOnly = False
        Me.cboBeginn.IsShowActiveBackColor = False
        Me.cboBeginn.IsSorted = True
        Me.cboBeginn.Label = "Beginn"
        Me.cboBeginn.LabelWidth = 150
        Me.cboBeginn.Location = New System.Drawing.Point(12, 59)
        Me.cboBeginn.MaxLength = 0
        Me.cboBeginn.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeginn.Name = "cboBeginn"
        Me.cboBeginn.OLEDBConnection = Nothing
        Me.cboBeginn.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBeginn.SelectOnFocus = True
        Me.cboBeginn.SelectSQL = ""
        Me.cboBeginn.Size = New System.Drawing.Size(529, 21)
        Me.cboBeginn.TabIndex = 26
        Me.cboBeginn.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeginn.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBeginn.TextBackColor = System.Drawing.Color.White
        Me.cboBeginn.TextColor = System.Drawing.Color.Black
        Me.cboBeginn.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBeginn.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboBeginn.Value = ""
        Me.cboBeginn.ValueMember = ""
        '
        'txtPhaenogrammtyp
        '
        Me.txtPhaenogrammtyp.AllowedChars = ""
        Me.txtPhaenogrammtyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhaenogrammtyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPhaenogrammtyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPhaenogrammtyp.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPhaenogrammtyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtPhaenogrammtyp.ButtonTabStop = False
        Me.txtPhaenogrammtyp.ButtonToolTip = ""
        Me.txtPhaenogrammtyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPhaenogrammtyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtPhaenogrammtyp.ContextMenuInt = Nothing
        Me.txtPhaenogrammtyp.DisplayMember = ""
        Me.txtPhaenogrammtyp.DisplayText = ""
        Me.txtPhaenogrammtyp.EingabeToolTip = ""
        Me.txtPhaenogrammtyp.Einheit = "Label1"
        Me.txtPhaenogrammtyp.EinheitWidth = 30
        Me.txtPhaenogrammtyp.ForeColor = System.Drawing.Color.Coral
        Me.txtPhaenogrammtyp.IsButtonEnabled = True
        Me.txtPhaenogrammtyp.IsButtonVisible = False
        Me.txtPhaenogrammtyp.IsCheckForDistinctValues = True
        Me.txtPhaenogrammtyp.IsCheckForListItems = False
        Me.txtPhaenogrammtyp.IsDisableEvents = False
        Me.txtPhaenogrammtyp.IsEinheitVisible = False
        Me.txtPhaenogrammtyp.IsLabelBold = False
        Me.txtPhaenogrammtyp.IsLabelVisible = True
        Me.txtPhaenogrammtyp.IsMultiLine = False
        Me.txtPhaenogrammtyp.IsReadOnly = True
        Me.txtPhaenogrammtyp.IsShowActiveBackColor = False
        Me.txtPhaenogrammtyp.IsSorted = True
        Me.txtPhaenogrammtyp.Label = "Phänogrammtyp"
        Me.txtPhaenogrammtyp.LabelWidth = 150
        Me.txtPhaenogrammtyp.Location = New System.Drawing.Point(12, 32)
        Me.txtPhaenogrammtyp.MaxLength = 32767
        Me.txtPhaenogrammtyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPhaenogrammtyp.Name = "txtPhaenogrammtyp"
        Me.txtPhaenogrammtyp.OLEDBConnection = Nothing
        Me.txtPhaenogrammtyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPhaenogrammtyp.SelectOnFocus = True
        Me.txtPhaenogrammtyp.SelectSQL = ""
        Me.txtPhaenogrammtyp.Size = New System.Drawing.Size(529, 21)
        Me.txtPhaenogrammtyp.TabIndex = 25
        Me.txtPhaenogrammtyp.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPhaenogrammtyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhaenogrammtyp.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtPhaenogrammtyp.TextColor = System.Drawing.Color.Black
        Me.txtPhaenogrammtyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPhaenogrammtyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPhaenogrammtyp.Value = ""
        Me.txtPhaenogrammtyp.ValueMember = ""
        '
        'HeaderAllgemein
        '
        Me.HeaderAllgemein.AllowButtonSpecToolTips = True
        Me.HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
        Me.HeaderAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.HeaderAllgemein.Name = "HeaderAllgemein"
        Me.HeaderAllgemein.Size = New System.Drawing.Size(553, 26)
        Me.HeaderAllgemein.TabIndex = 24
        Me.HeaderAllgemein.Values.Description = ""
        Me.HeaderAllgemein.Values.Heading = "Angaben zur Beobachtung"
        Me.HeaderAllgemein.Values.Image = Nothing
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecAny1.Image = My.Resources.Resources.Empty
        Me.ButtonSpecAny1.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        '
        'frmEditReferenzPhaenogrammItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 232)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditReferenzPhaenogrammItem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkUnsicher As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkHauptzeit As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboEnde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBeginn As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtPhaenogrammtyp As NORNERIO.Standard.Controls.Eingabe
End Class
End Namespace
