<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateWerbeoSurvey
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
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtSurveyDescription = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSurveyName = New NORNERIO.Standard.Controls.Eingabe()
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
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 157)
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
        Me.FormFooterStyle.Size = New System.Drawing.Size(472, 38)
        Me.FormFooterStyle.TabIndex = 2
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(472, 31)
        Me.KryptonHeader.TabIndex = 7
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Projekt hinzufügen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtSurveyDescription
        '
        Me.txtSurveyDescription.AllowedChars = ""
        Me.txtSurveyDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSurveyDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSurveyDescription.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSurveyDescription.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSurveyDescription.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtSurveyDescription.ButtonTabStop = False
        Me.txtSurveyDescription.ButtonToolTip = ""
        Me.txtSurveyDescription.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSurveyDescription.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSurveyDescription.ContextMenuInt = Nothing
        Me.txtSurveyDescription.DisplayMember = ""
        Me.txtSurveyDescription.DisplayText = ""
        Me.txtSurveyDescription.DropDownWidth = 80
        Me.txtSurveyDescription.EingabeToolTip = ""
        Me.txtSurveyDescription.Einheit = ""
        Me.txtSurveyDescription.EinheitWidth = 30
        Me.txtSurveyDescription.ForeColor = System.Drawing.Color.Coral
        Me.txtSurveyDescription.IsButtonEnabled = True
        Me.txtSurveyDescription.IsButtonVisible = False
        Me.txtSurveyDescription.IsCheckForDistinctValues = True
        Me.txtSurveyDescription.IsCheckForListItems = False
        Me.txtSurveyDescription.IsDisableEvents = False
        Me.txtSurveyDescription.IsEinheitVisible = False
        Me.txtSurveyDescription.IsLabelBold = False
        Me.txtSurveyDescription.IsLabelVisible = True
        Me.txtSurveyDescription.IsMultiLine = True
        Me.txtSurveyDescription.IsReadOnly = False
        Me.txtSurveyDescription.IsShowActiveBackColor = False
        Me.txtSurveyDescription.IsShowReadOnlyBackColor = True
        Me.txtSurveyDescription.IsSorted = True
        Me.txtSurveyDescription.IsUseAdjustWidthComboBox = True
        Me.txtSurveyDescription.Label = "Beschreibung"
        Me.txtSurveyDescription.LabelWidth = 120
        Me.txtSurveyDescription.Location = New System.Drawing.Point(12, 64)
        Me.txtSurveyDescription.MaxLength = 0
        Me.txtSurveyDescription.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSurveyDescription.Name = "txtSurveyDescription"
        Me.txtSurveyDescription.OLEDBConnection = Nothing
        Me.txtSurveyDescription.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSurveyDescription.SelectOnFocus = True
        Me.txtSurveyDescription.SelectSQL = ""
        Me.txtSurveyDescription.Size = New System.Drawing.Size(448, 84)
        Me.txtSurveyDescription.TabIndex = 1
        Me.txtSurveyDescription.TagExt = Nothing
        Me.txtSurveyDescription.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSurveyDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSurveyDescription.TextBackColor = System.Drawing.Color.White
        Me.txtSurveyDescription.TextColor = System.Drawing.Color.Black
        Me.txtSurveyDescription.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSurveyDescription.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSurveyDescription.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSurveyDescription.Value = ""
        Me.txtSurveyDescription.ValueMember = ""
        '
        'txtSurveyName
        '
        Me.txtSurveyName.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz- 1234567890äöüÄÖÜß"
        Me.txtSurveyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSurveyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSurveyName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSurveyName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSurveyName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtSurveyName.ButtonTabStop = False
        Me.txtSurveyName.ButtonToolTip = ""
        Me.txtSurveyName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSurveyName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSurveyName.ContextMenuInt = Nothing
        Me.txtSurveyName.DisplayMember = ""
        Me.txtSurveyName.DisplayText = ""
        Me.txtSurveyName.DropDownWidth = 80
        Me.txtSurveyName.EingabeToolTip = ""
        Me.txtSurveyName.Einheit = "Label1"
        Me.txtSurveyName.EinheitWidth = 30
        Me.txtSurveyName.ForeColor = System.Drawing.Color.Coral
        Me.txtSurveyName.IsButtonEnabled = True
        Me.txtSurveyName.IsButtonVisible = False
        Me.txtSurveyName.IsCheckForDistinctValues = True
        Me.txtSurveyName.IsCheckForListItems = False
        Me.txtSurveyName.IsDisableEvents = False
        Me.txtSurveyName.IsEinheitVisible = False
        Me.txtSurveyName.IsLabelBold = False
        Me.txtSurveyName.IsLabelVisible = True
        Me.txtSurveyName.IsMultiLine = False
        Me.txtSurveyName.IsReadOnly = False
        Me.txtSurveyName.IsShowActiveBackColor = False
        Me.txtSurveyName.IsShowReadOnlyBackColor = True
        Me.txtSurveyName.IsSorted = True
        Me.txtSurveyName.IsUseAdjustWidthComboBox = True
        Me.txtSurveyName.Label = "Bezeichnung"
        Me.txtSurveyName.LabelWidth = 120
        Me.txtSurveyName.Location = New System.Drawing.Point(12, 37)
        Me.txtSurveyName.MaxLength = 0
        Me.txtSurveyName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSurveyName.Name = "txtSurveyName"
        Me.txtSurveyName.OLEDBConnection = Nothing
        Me.txtSurveyName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSurveyName.SelectOnFocus = True
        Me.txtSurveyName.SelectSQL = ""
        Me.txtSurveyName.Size = New System.Drawing.Size(448, 21)
        Me.txtSurveyName.TabIndex = 0
        Me.txtSurveyName.TagExt = Nothing
        Me.txtSurveyName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSurveyName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSurveyName.TextBackColor = System.Drawing.Color.White
        Me.txtSurveyName.TextColor = System.Drawing.Color.Black
        Me.txtSurveyName.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSurveyName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtSurveyName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSurveyName.Value = ""
        Me.txtSurveyName.ValueMember = ""
        '
        'frmCreateWerbeoSurvey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(472, 195)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.txtSurveyDescription)
        Me.Controls.Add(Me.txtSurveyName)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateWerbeoSurvey"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
	Friend WithEvents txtSurveyDescription As Standard.Controls.Eingabe
	Friend WithEvents txtSurveyName As Standard.Controls.Eingabe
End Class
