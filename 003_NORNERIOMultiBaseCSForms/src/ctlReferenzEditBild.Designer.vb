<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditBild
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtBemerkungen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtCopyright = New NORNERIO.Standard.Controls.Eingabe()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdOpenFile = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdSave = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdDelete = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelImage = New NORNERIO.Standard.Controls.PanelEx()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AllowedChars = ""
        Me.txtBemerkungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBemerkungen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBemerkungen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBemerkungen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBemerkungen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtBemerkungen.ButtonTabStop = False
        Me.txtBemerkungen.ButtonToolTip = ""
        Me.txtBemerkungen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBemerkungen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBemerkungen.ContextMenuInt = Nothing
        Me.txtBemerkungen.DisplayMember = ""
        Me.txtBemerkungen.DisplayText = ""
        Me.txtBemerkungen.EingabeToolTip = ""
        Me.txtBemerkungen.Einheit = "Label1"
        Me.txtBemerkungen.EinheitWidth = 30
        Me.txtBemerkungen.ForeColor = System.Drawing.Color.Coral
        Me.txtBemerkungen.IsButtonEnabled = True
        Me.txtBemerkungen.IsButtonVisible = False
        Me.txtBemerkungen.IsCheckForDistinctValues = True
        Me.txtBemerkungen.IsCheckForListItems = False
        Me.txtBemerkungen.IsDisableEvents = False
        Me.txtBemerkungen.IsEinheitVisible = False
        Me.txtBemerkungen.IsLabelBold = False
        Me.txtBemerkungen.IsLabelVisible = True
        Me.txtBemerkungen.IsMultiLine = True
        Me.txtBemerkungen.IsReadOnly = False
        Me.txtBemerkungen.IsShowActiveBackColor = False
        Me.txtBemerkungen.IsSorted = True
        Me.txtBemerkungen.Label = "Beschreibung"
        Me.txtBemerkungen.LabelWidth = 90
        Me.txtBemerkungen.Location = New System.Drawing.Point(139, 62)
        Me.txtBemerkungen.MaxLength = 32767
        Me.txtBemerkungen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.OLEDBConnection = Nothing
        Me.txtBemerkungen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBemerkungen.SelectOnFocus = True
        Me.txtBemerkungen.SelectSQL = ""
        Me.txtBemerkungen.Size = New System.Drawing.Size(508, 73)
        Me.txtBemerkungen.TabIndex = 14
        Me.txtBemerkungen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBemerkungen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBemerkungen.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtBemerkungen.TextColor = System.Drawing.Color.Black
        Me.txtBemerkungen.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBemerkungen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBemerkungen.Value = ""
        Me.txtBemerkungen.ValueMember = ""
        '
        'txtCopyright
        '
        Me.txtCopyright.AllowedChars = ""
        Me.txtCopyright.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCopyright.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCopyright.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCopyright.BackGroundColor = System.Drawing.Color.Empty
        Me.txtCopyright.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtCopyright.ButtonTabStop = False
        Me.txtCopyright.ButtonToolTip = ""
        Me.txtCopyright.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCopyright.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtCopyright.ContextMenuInt = Nothing
        Me.txtCopyright.DisplayMember = ""
        Me.txtCopyright.DisplayText = ""
        Me.txtCopyright.EingabeToolTip = ""
        Me.txtCopyright.Einheit = "Label1"
        Me.txtCopyright.EinheitWidth = 30
        Me.txtCopyright.ForeColor = System.Drawing.Color.Coral
        Me.txtCopyright.IsButtonEnabled = True
        Me.txtCopyright.IsButtonVisible = False
        Me.txtCopyright.IsCheckForDistinctValues = True
        Me.txtCopyright.IsCheckForListItems = False
        Me.txtCopyright.IsDisableEvents = False
        Me.txtCopyright.IsEinheitVisible = False
        Me.txtCopyright.IsLabelBold = False
        Me.txtCopyright.IsLabelVisible = True
        Me.txtCopyright.IsMultiLine = False
        Me.txtCopyright.IsReadOnly = False
        Me.txtCopyright.IsShowActiveBackColor = False
        Me.txtCopyright.IsSorted = True
        Me.txtCopyright.Label = "Copyright"
        Me.txtCopyright.LabelWidth = 90
        Me.txtCopyright.Location = New System.Drawing.Point(140, 35)
        Me.txtCopyright.MaxLength = 32767
        Me.txtCopyright.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.OLEDBConnection = Nothing
        Me.txtCopyright.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtCopyright.SelectOnFocus = True
        Me.txtCopyright.SelectSQL = ""
        Me.txtCopyright.Size = New System.Drawing.Size(508, 21)
        Me.txtCopyright.TabIndex = 15
        Me.txtCopyright.TextActiveBackColor = System.Drawing.Color.White
        Me.txtCopyright.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCopyright.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtCopyright.TextColor = System.Drawing.Color.Black
        Me.txtCopyright.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtCopyright.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtCopyright.Value = ""
        Me.txtCopyright.ValueMember = ""
        '
        'PictureBox
        '
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox.Margin = New System.Windows.Forms.Padding(5)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(125, 100)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        '
        'Header
        '
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdOpenFile, Me.cmdSave, Me.cmdDelete})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(651, 26)
        Me.Header.StateNormal.Border.DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.None
        Me.Header.TabIndex = 16
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = ""
        Me.Header.Values.Image = Nothing
        '
        'cmdOpenFile
        '
        Me.cmdOpenFile.Image = My.Resources.Resources.add
        Me.cmdOpenFile.ToolTipTitle = "Neue Bilddatei zuweisen"
        Me.cmdOpenFile.UniqueName = "DB942D111FC94DCC0EB5CF7DCED32996"
        '
        'cmdSave
        '
        Me.cmdSave.Image = My.Resources.Resources.add
        Me.cmdSave.ToolTipTitle = "Daten speichern"
        Me.cmdSave.UniqueName = "C82FE3A951D74714AC96D02A64F2CDE0"
        '
        'cmdDelete
        '
        Me.cmdDelete.ToolTipTitle = "Bild löschen"
        Me.cmdDelete.UniqueName = "3CCAA1F3682E4FB29CBFBFD8DBE681A5"
        '
        'PanelImage
        '
        Me.PanelImage.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.PanelImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelImage.Controls.Add(Me.PictureBox)
        Me.PanelImage.Location = New System.Drawing.Point(5, 34)
        Me.PanelImage.Margin = New System.Windows.Forms.Padding(5, 5, 5, 8)
        Me.PanelImage.Name = "PanelImage"
        Me.PanelImage.Size = New System.Drawing.Size(127, 102)
        Me.PanelImage.TabIndex = 17
        '
        'ctlReferenzEditBild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.PanelImage)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.txtBemerkungen)
        Me.Controls.Add(Me.txtCopyright)
        Me.Name = "ctlReferenzEditBild"
        Me.Size = New System.Drawing.Size(651, 144)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelImage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents txtBemerkungen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtCopyright As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdOpenFile As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSave As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDelete As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelImage As NORNERIO.Standard.Controls.PanelEx

End Class
