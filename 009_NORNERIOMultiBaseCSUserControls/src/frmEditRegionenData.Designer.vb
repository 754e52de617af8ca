<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditRegionenData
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtDatumStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtDatumEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooter.BackgroundColor = System.Drawing.Color.WhiteSmoke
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 107)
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
        Me.FormFooter.Size = New System.Drawing.Size(403, 38)
        Me.FormFooter.TabIndex = 0
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AllowedChars = "0123456789."
        Me.txtDatumStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumStart.ButtonTabStop = False
        Me.txtDatumStart.ButtonToolTip = ""
        Me.txtDatumStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumStart.ContextMenuInt = Nothing
        Me.txtDatumStart.DisplayText = ""
        Me.txtDatumStart.EingabeToolTip = ""
        Me.txtDatumStart.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumStart.IsButtonEnabled = True
        Me.txtDatumStart.IsButtonVisible = False
        Me.txtDatumStart.IsCheckForDistinctValues = True
        Me.txtDatumStart.IsCheckForListItems = False
        Me.txtDatumStart.IsDisableEvents = False
        Me.txtDatumStart.IsLabelBold = False
        Me.txtDatumStart.IsLabelVisible = True
        Me.txtDatumStart.IsMultiLine = False
        Me.txtDatumStart.IsReadOnly = False
        Me.txtDatumStart.IsShowActiveBackColor = False
        Me.txtDatumStart.IsSorted = True
        Me.txtDatumStart.Label = "Datum (Beginn)"
        Me.txtDatumStart.LabelWidth = 100
        Me.txtDatumStart.Location = New System.Drawing.Point(9, 44)
        Me.txtDatumStart.MaxLength = 10
        Me.txtDatumStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.OLEDBConnection = Nothing
        Me.txtDatumStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumStart.SelectOnFocus = True
        Me.txtDatumStart.SelectSQL = ""
        Me.txtDatumStart.Size = New System.Drawing.Size(385, 21)
        Me.txtDatumStart.TabIndex = 1
        Me.txtDatumStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumStart.TextBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextColor = System.Drawing.Color.Black
        Me.txtDatumStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDatumStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDatumStart.Value = ""
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(403, 31)
        Me.KryptonHeader1.TabIndex = 3
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Daten bearbeiten"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AllowedChars = "0123456789."
        Me.txtDatumEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumEnde.ButtonTabStop = False
        Me.txtDatumEnde.ButtonToolTip = ""
        Me.txtDatumEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatumEnde.ContextMenuInt = Nothing
        Me.txtDatumEnde.DisplayText = ""
        Me.txtDatumEnde.EingabeToolTip = ""
        Me.txtDatumEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumEnde.IsButtonEnabled = True
        Me.txtDatumEnde.IsButtonVisible = False
        Me.txtDatumEnde.IsCheckForDistinctValues = True
        Me.txtDatumEnde.IsCheckForListItems = False
        Me.txtDatumEnde.IsDisableEvents = False
        Me.txtDatumEnde.IsLabelBold = False
        Me.txtDatumEnde.IsLabelVisible = True
        Me.txtDatumEnde.IsMultiLine = False
        Me.txtDatumEnde.IsReadOnly = False
        Me.txtDatumEnde.IsShowActiveBackColor = False
        Me.txtDatumEnde.IsSorted = True
        Me.txtDatumEnde.Label = "Datum (Ende)"
        Me.txtDatumEnde.LabelWidth = 100
        Me.txtDatumEnde.Location = New System.Drawing.Point(9, 71)
        Me.txtDatumEnde.MaxLength = 10
        Me.txtDatumEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.OLEDBConnection = Nothing
        Me.txtDatumEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumEnde.SelectOnFocus = True
        Me.txtDatumEnde.SelectSQL = ""
        Me.txtDatumEnde.Size = New System.Drawing.Size(385, 21)
        Me.txtDatumEnde.TabIndex = 4
        Me.txtDatumEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumEnde.TextBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextColor = System.Drawing.Color.Black
        Me.txtDatumEnde.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtDatumEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDatumEnde.Value = ""
        '
        'frmEditRegionenData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(403, 145)
        Me.Controls.Add(Me.txtDatumEnde)
        Me.Controls.Add(Me.KryptonHeader1)
        Me.Controls.Add(Me.txtDatumStart)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRegionenData"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents txtDatumStart As Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtDatumEnde As Standard.Controls.Eingabe
End Class
