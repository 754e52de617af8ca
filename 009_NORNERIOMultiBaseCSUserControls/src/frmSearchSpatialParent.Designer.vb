<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchSpatialParent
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
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        Me.HeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lblCaption = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboKnotenTyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboPfad = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboOrtstyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboSelectModus = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.Panel.SuspendLayout()
        Me.HeaderGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Hilfe"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 185)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(459, 38)
        Me.FormFooterStyle.TabIndex = 0
        '
        'HeaderGroup
        '
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroup.HeaderVisibleSecondary = False
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroup.Name = "HeaderGroup"
        '
        'HeaderGroup.Panel
        '
        Me.HeaderGroup.Panel.Controls.Add(Me.lblCaption)
        Me.HeaderGroup.Panel.Controls.Add(Me.cboKnotenTyp)
        Me.HeaderGroup.Panel.Controls.Add(Me.cboPfad)
        Me.HeaderGroup.Panel.Controls.Add(Me.cboOrtstyp)
        Me.HeaderGroup.Panel.Controls.Add(Me.cboSelectModus)
        Me.HeaderGroup.Size = New System.Drawing.Size(459, 185)
        Me.HeaderGroup.TabIndex = 5
        Me.HeaderGroup.ValuesPrimary.Heading = "Orte räumlich zuordnen"
        Me.HeaderGroup.ValuesPrimary.Image = Nothing
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(11, 10)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(249, 20)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Values.Text = "Schränken Sie die möglichen Zielordner ein:"
        '
        'cboKnotenTyp
        '
        Me.cboKnotenTyp.AllowedChars = ""
        Me.cboKnotenTyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboKnotenTyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboKnotenTyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboKnotenTyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboKnotenTyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboKnotenTyp.ButtonTabStop = False
        Me.cboKnotenTyp.ButtonToolTip = ""
        Me.cboKnotenTyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboKnotenTyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboKnotenTyp.ContextMenuInt = Nothing
        Me.cboKnotenTyp.DisplayMember = ""
        Me.cboKnotenTyp.DisplayText = ""
        Me.cboKnotenTyp.DropDownWidth = 80
        Me.cboKnotenTyp.EingabeToolTip = ""
        Me.cboKnotenTyp.Einheit = "Label1"
        Me.cboKnotenTyp.EinheitWidth = 30
        Me.cboKnotenTyp.ForeColor = System.Drawing.Color.Coral
        Me.cboKnotenTyp.IsButtonEnabled = True
        Me.cboKnotenTyp.IsButtonVisible = False
        Me.cboKnotenTyp.IsCheckForDistinctValues = True
        Me.cboKnotenTyp.IsCheckForListItems = False
        Me.cboKnotenTyp.IsDisableEvents = False
        Me.cboKnotenTyp.IsEinheitVisible = False
        Me.cboKnotenTyp.IsLabelBold = False
        Me.cboKnotenTyp.IsLabelVisible = True
        Me.cboKnotenTyp.IsMultiLine = False
        Me.cboKnotenTyp.IsReadOnly = False
        Me.cboKnotenTyp.IsShowActiveBackColor = False
        Me.cboKnotenTyp.IsShowReadOnlyBackColor = True
        Me.cboKnotenTyp.IsSorted = True
        Me.cboKnotenTyp.IsUseAdjustWidthComboBox = True
        Me.cboKnotenTyp.Label = "Knotentyp"
        Me.cboKnotenTyp.LabelWidth = 140
        Me.cboKnotenTyp.Location = New System.Drawing.Point(11, 64)
        Me.cboKnotenTyp.MaxLength = 0
        Me.cboKnotenTyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboKnotenTyp.Name = "cboKnotenTyp"
        Me.cboKnotenTyp.OLEDBConnection = Nothing
        Me.cboKnotenTyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboKnotenTyp.SelectOnFocus = True
        Me.cboKnotenTyp.SelectSQL = ""
        Me.cboKnotenTyp.Size = New System.Drawing.Size(435, 21)
        Me.cboKnotenTyp.TabIndex = 2
        Me.cboKnotenTyp.TagExt = Nothing
        Me.cboKnotenTyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboKnotenTyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboKnotenTyp.TextBackColor = System.Drawing.Color.White
        Me.cboKnotenTyp.TextColor = System.Drawing.Color.Black
        Me.cboKnotenTyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboKnotenTyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboKnotenTyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboKnotenTyp.Value = ""
        Me.cboKnotenTyp.ValueMember = ""
        '
        'cboPfad
        '
        Me.cboPfad.AllowedChars = ""
        Me.cboPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPfad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPfad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboPfad.BackGroundColor = System.Drawing.Color.Empty
        Me.cboPfad.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboPfad.ButtonTabStop = False
        Me.cboPfad.ButtonToolTip = ""
        Me.cboPfad.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboPfad.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboPfad.ContextMenuInt = Nothing
        Me.cboPfad.DisplayMember = ""
        Me.cboPfad.DisplayText = ""
        Me.cboPfad.DropDownWidth = 80
        Me.cboPfad.EingabeToolTip = ""
        Me.cboPfad.Einheit = "Label1"
        Me.cboPfad.EinheitWidth = 30
        Me.cboPfad.ForeColor = System.Drawing.Color.Coral
        Me.cboPfad.IsButtonEnabled = True
        Me.cboPfad.IsButtonVisible = False
        Me.cboPfad.IsCheckForDistinctValues = True
        Me.cboPfad.IsCheckForListItems = False
        Me.cboPfad.IsDisableEvents = False
        Me.cboPfad.IsEinheitVisible = False
        Me.cboPfad.IsLabelBold = False
        Me.cboPfad.IsLabelVisible = True
        Me.cboPfad.IsMultiLine = False
        Me.cboPfad.IsReadOnly = False
        Me.cboPfad.IsShowActiveBackColor = False
        Me.cboPfad.IsShowReadOnlyBackColor = True
        Me.cboPfad.IsSorted = True
        Me.cboPfad.IsUseAdjustWidthComboBox = True
        Me.cboPfad.Label = "Lage im Baum"
        Me.cboPfad.LabelWidth = 140
        Me.cboPfad.Location = New System.Drawing.Point(11, 91)
        Me.cboPfad.MaxLength = 0
        Me.cboPfad.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboPfad.Name = "cboPfad"
        Me.cboPfad.OLEDBConnection = Nothing
        Me.cboPfad.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboPfad.SelectOnFocus = True
        Me.cboPfad.SelectSQL = ""
        Me.cboPfad.Size = New System.Drawing.Size(435, 21)
        Me.cboPfad.TabIndex = 3
        Me.cboPfad.TagExt = Nothing
        Me.cboPfad.TextActiveBackColor = System.Drawing.Color.White
        Me.cboPfad.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboPfad.TextBackColor = System.Drawing.Color.White
        Me.cboPfad.TextColor = System.Drawing.Color.Black
        Me.cboPfad.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboPfad.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboPfad.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboPfad.Value = ""
        Me.cboPfad.ValueMember = ""
        '
        'cboOrtstyp
        '
        Me.cboOrtstyp.AllowedChars = ""
        Me.cboOrtstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOrtstyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOrtstyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboOrtstyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboOrtstyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboOrtstyp.ButtonTabStop = False
        Me.cboOrtstyp.ButtonToolTip = ""
        Me.cboOrtstyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboOrtstyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboOrtstyp.ContextMenuInt = Nothing
        Me.cboOrtstyp.DisplayMember = ""
        Me.cboOrtstyp.DisplayText = ""
        Me.cboOrtstyp.DropDownWidth = 80
        Me.cboOrtstyp.EingabeToolTip = ""
        Me.cboOrtstyp.Einheit = "Label1"
        Me.cboOrtstyp.EinheitWidth = 30
        Me.cboOrtstyp.ForeColor = System.Drawing.Color.Coral
        Me.cboOrtstyp.IsButtonEnabled = True
        Me.cboOrtstyp.IsButtonVisible = False
        Me.cboOrtstyp.IsCheckForDistinctValues = True
        Me.cboOrtstyp.IsCheckForListItems = False
        Me.cboOrtstyp.IsDisableEvents = False
        Me.cboOrtstyp.IsEinheitVisible = False
        Me.cboOrtstyp.IsLabelBold = False
        Me.cboOrtstyp.IsLabelVisible = True
        Me.cboOrtstyp.IsMultiLine = False
        Me.cboOrtstyp.IsReadOnly = False
        Me.cboOrtstyp.IsShowActiveBackColor = False
        Me.cboOrtstyp.IsShowReadOnlyBackColor = True
        Me.cboOrtstyp.IsSorted = True
        Me.cboOrtstyp.IsUseAdjustWidthComboBox = True
        Me.cboOrtstyp.Label = "Ortstyp"
        Me.cboOrtstyp.LabelWidth = 140
        Me.cboOrtstyp.Location = New System.Drawing.Point(11, 37)
        Me.cboOrtstyp.MaxLength = 0
        Me.cboOrtstyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboOrtstyp.Name = "cboOrtstyp"
        Me.cboOrtstyp.OLEDBConnection = Nothing
        Me.cboOrtstyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboOrtstyp.SelectOnFocus = True
        Me.cboOrtstyp.SelectSQL = ""
        Me.cboOrtstyp.Size = New System.Drawing.Size(435, 21)
        Me.cboOrtstyp.TabIndex = 1
        Me.cboOrtstyp.TagExt = Nothing
        Me.cboOrtstyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboOrtstyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboOrtstyp.TextBackColor = System.Drawing.Color.White
        Me.cboOrtstyp.TextColor = System.Drawing.Color.Black
        Me.cboOrtstyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboOrtstyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboOrtstyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboOrtstyp.Value = ""
        Me.cboOrtstyp.ValueMember = ""
        '
        'cboSelectModus
        '
        Me.cboSelectModus.AllowedChars = ""
        Me.cboSelectModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSelectModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSelectModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSelectModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboSelectModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.cboSelectModus.ButtonTabStop = False
        Me.cboSelectModus.ButtonToolTip = ""
        Me.cboSelectModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboSelectModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboSelectModus.ContextMenuInt = Nothing
        Me.cboSelectModus.DisplayMember = ""
        Me.cboSelectModus.DisplayText = ""
        Me.cboSelectModus.DropDownWidth = 80
        Me.cboSelectModus.EingabeToolTip = ""
        Me.cboSelectModus.Einheit = "Label1"
        Me.cboSelectModus.EinheitWidth = 30
        Me.cboSelectModus.ForeColor = System.Drawing.Color.Coral
        Me.cboSelectModus.IsButtonEnabled = True
        Me.cboSelectModus.IsButtonVisible = False
        Me.cboSelectModus.IsCheckForDistinctValues = True
        Me.cboSelectModus.IsCheckForListItems = False
        Me.cboSelectModus.IsDisableEvents = False
        Me.cboSelectModus.IsEinheitVisible = False
        Me.cboSelectModus.IsLabelBold = False
        Me.cboSelectModus.IsLabelVisible = True
        Me.cboSelectModus.IsMultiLine = False
        Me.cboSelectModus.IsReadOnly = False
        Me.cboSelectModus.IsShowActiveBackColor = False
        Me.cboSelectModus.IsShowReadOnlyBackColor = True
        Me.cboSelectModus.IsSorted = False
        Me.cboSelectModus.IsUseAdjustWidthComboBox = True
        Me.cboSelectModus.Label = "Zielauswahl"
        Me.cboSelectModus.LabelWidth = 140
        Me.cboSelectModus.Location = New System.Drawing.Point(11, 118)
        Me.cboSelectModus.MaxLength = 0
        Me.cboSelectModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboSelectModus.Name = "cboSelectModus"
        Me.cboSelectModus.OLEDBConnection = Nothing
        Me.cboSelectModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboSelectModus.SelectOnFocus = True
        Me.cboSelectModus.SelectSQL = ""
        Me.cboSelectModus.Size = New System.Drawing.Size(435, 21)
        Me.cboSelectModus.TabIndex = 4
        Me.cboSelectModus.TagExt = Nothing
        Me.cboSelectModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboSelectModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboSelectModus.TextBackColor = System.Drawing.Color.White
        Me.cboSelectModus.TextColor = System.Drawing.Color.Black
        Me.cboSelectModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboSelectModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboSelectModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboSelectModus.Value = ""
        Me.cboSelectModus.ValueMember = ""
        '
        'frmSearchSpatialParent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 223)
        Me.Controls.Add(Me.HeaderGroup)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchSpatialParent"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.HeaderGroup.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.Panel.ResumeLayout(False)
        Me.HeaderGroup.Panel.PerformLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cboKnotenTyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboPfad As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboOrtstyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboSelectModus As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblCaption As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
