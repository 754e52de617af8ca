Imports NORNERIO.Standard.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCreateShapeField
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtFieldName = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboFieldType = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtFieldSize = New NORNERIO.Standard.Controls.Eingabe()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 94)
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
        Me.FormFooter.Size = New System.Drawing.Size(484, 38)
        Me.FormFooter.TabIndex = 13
        '
        'txtFieldName
        '
        Me.txtFieldName.AllowedChars = ""
        Me.txtFieldName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFieldName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFieldName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFieldName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFieldName.ButtonTabStop = False
        Me.txtFieldName.ButtonToolTip = ""
        Me.txtFieldName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFieldName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFieldName.ContextMenuInt = Nothing
        Me.txtFieldName.DisplayText = ""
        Me.txtFieldName.EingabeToolTip = ""
        Me.txtFieldName.Einheit = "Label1"
        Me.txtFieldName.EinheitWidth = 30
        Me.txtFieldName.ForeColor = System.Drawing.Color.Coral
        Me.txtFieldName.IsButtonEnabled = True
        Me.txtFieldName.IsButtonVisible = False
        Me.txtFieldName.IsCheckForDistinctValues = True
        Me.txtFieldName.IsCheckForListItems = False
        Me.txtFieldName.IsDisableEvents = False
        Me.txtFieldName.IsEinheitVisible = False
        Me.txtFieldName.IsLabelBold = False
        Me.txtFieldName.IsLabelVisible = True
        Me.txtFieldName.IsMultiLine = False
        Me.txtFieldName.IsReadOnly = False
        Me.txtFieldName.IsShowActiveBackColor = False
        Me.txtFieldName.IsSorted = True
        Me.txtFieldName.Label = "Feldname"
        Me.txtFieldName.LabelWidth = 120
        Me.txtFieldName.Location = New System.Drawing.Point(9, 9)
        Me.txtFieldName.MaxLength = 32767
        Me.txtFieldName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.OLEDBConnection = Nothing
        Me.txtFieldName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFieldName.SelectOnFocus = True
        Me.txtFieldName.SelectSQL = ""
        Me.txtFieldName.Size = New System.Drawing.Size(466, 21)
        Me.txtFieldName.TabIndex = 0
        Me.txtFieldName.TabStop = False
        Me.txtFieldName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFieldName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFieldName.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFieldName.TextColor = System.Drawing.Color.Black
        Me.txtFieldName.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFieldName.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFieldName.Value = ""
        '
        'cboFieldType
        '
        Me.cboFieldType.AllowedChars = ""
        Me.cboFieldType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFieldType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFieldType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboFieldType.BackGroundColor = System.Drawing.Color.Empty
        Me.cboFieldType.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboFieldType.ButtonTabStop = False
        Me.cboFieldType.ButtonToolTip = ""
        Me.cboFieldType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFieldType.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboFieldType.ContextMenuInt = Nothing
        Me.cboFieldType.DisplayText = ""
        Me.cboFieldType.EingabeToolTip = ""
        Me.cboFieldType.Einheit = "Label1"
        Me.cboFieldType.EinheitWidth = 30
        Me.cboFieldType.ForeColor = System.Drawing.Color.Coral
        Me.cboFieldType.IsButtonEnabled = True
        Me.cboFieldType.IsButtonVisible = False
        Me.cboFieldType.IsCheckForDistinctValues = True
        Me.cboFieldType.IsCheckForListItems = False
        Me.cboFieldType.IsDisableEvents = False
        Me.cboFieldType.IsEinheitVisible = False
        Me.cboFieldType.IsLabelBold = False
        Me.cboFieldType.IsLabelVisible = True
        Me.cboFieldType.IsMultiLine = False
        Me.cboFieldType.IsReadOnly = False
        Me.cboFieldType.IsShowActiveBackColor = False
        Me.cboFieldType.IsSorted = True
        Me.cboFieldType.Label = "Datentyp"
        Me.cboFieldType.LabelWidth = 120
        Me.cboFieldType.Location = New System.Drawing.Point(9, 36)
        Me.cboFieldType.MaxLength = 0
        Me.cboFieldType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboFieldType.Name = "cboFieldType"
        Me.cboFieldType.OLEDBConnection = Nothing
        Me.cboFieldType.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboFieldType.SelectOnFocus = True
        Me.cboFieldType.SelectSQL = ""
        Me.cboFieldType.Size = New System.Drawing.Size(466, 21)
        Me.cboFieldType.TabIndex = 1
        Me.cboFieldType.TabStop = False
        Me.cboFieldType.TextActiveBackColor = System.Drawing.Color.White
        Me.cboFieldType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboFieldType.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cboFieldType.TextColor = System.Drawing.Color.Black
        Me.cboFieldType.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboFieldType.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboFieldType.Value = ""
        '
        'txtFieldSize
        '
        Me.txtFieldSize.AllowedChars = "0123456789"
        Me.txtFieldSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFieldSize.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFieldSize.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFieldSize.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFieldSize.ButtonTabStop = False
        Me.txtFieldSize.ButtonToolTip = ""
        Me.txtFieldSize.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFieldSize.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFieldSize.ContextMenuInt = Nothing
        Me.txtFieldSize.DisplayText = ""
        Me.txtFieldSize.EingabeToolTip = ""
        Me.txtFieldSize.Einheit = "Label1"
        Me.txtFieldSize.EinheitWidth = 30
        Me.txtFieldSize.ForeColor = System.Drawing.Color.Coral
        Me.txtFieldSize.IsButtonEnabled = True
        Me.txtFieldSize.IsButtonVisible = False
        Me.txtFieldSize.IsCheckForDistinctValues = True
        Me.txtFieldSize.IsCheckForListItems = False
        Me.txtFieldSize.IsDisableEvents = False
        Me.txtFieldSize.IsEinheitVisible = False
        Me.txtFieldSize.IsLabelBold = False
        Me.txtFieldSize.IsLabelVisible = True
        Me.txtFieldSize.IsMultiLine = False
        Me.txtFieldSize.IsReadOnly = False
        Me.txtFieldSize.IsShowActiveBackColor = False
        Me.txtFieldSize.IsSorted = True
        Me.txtFieldSize.Label = "Feldgröße"
        Me.txtFieldSize.LabelWidth = 120
        Me.txtFieldSize.Location = New System.Drawing.Point(9, 63)
        Me.txtFieldSize.MaxLength = 32767
        Me.txtFieldSize.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFieldSize.Name = "txtFieldSize"
        Me.txtFieldSize.OLEDBConnection = Nothing
        Me.txtFieldSize.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFieldSize.SelectOnFocus = True
        Me.txtFieldSize.SelectSQL = ""
        Me.txtFieldSize.Size = New System.Drawing.Size(466, 21)
        Me.txtFieldSize.TabIndex = 2
        Me.txtFieldSize.TabStop = False
        Me.txtFieldSize.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFieldSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFieldSize.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFieldSize.TextColor = System.Drawing.Color.Black
        Me.txtFieldSize.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFieldSize.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtFieldSize.Value = ""
        '
        'frmCreateShapeField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(484, 132)
        Me.Controls.Add(Me.txtFieldSize)
        Me.Controls.Add(Me.cboFieldType)
        Me.Controls.Add(Me.txtFieldName)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateShapeField"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Neues Shape-Feld hinzufügen"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtFieldName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboFieldType As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFieldSize As NORNERIO.Standard.Controls.Eingabe
End Class
