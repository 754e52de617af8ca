<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeKategorie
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
        Me.cboNewKategorie = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 77)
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
        Me.FormFooter.Size = New System.Drawing.Size(373, 38)
        Me.FormFooter.TabIndex = 0
        '
        'cboNewKategorie
        '
        Me.cboNewKategorie.AllowedChars = ""
        Me.cboNewKategorie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNewKategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNewKategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboNewKategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.cboNewKategorie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboNewKategorie.ButtonTabStop = False
        Me.cboNewKategorie.ButtonToolTip = ""
        Me.cboNewKategorie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.cboNewKategorie.ContextMenuInt = Nothing
        Me.cboNewKategorie.DisplayText = ""
        Me.cboNewKategorie.EingabeToolTip = ""
        Me.cboNewKategorie.ForeColor = System.Drawing.Color.Coral
        Me.cboNewKategorie.IsButtonEnabled = True
        Me.cboNewKategorie.IsButtonVisible = False
        Me.cboNewKategorie.IsCheckForDistinctValues = True
        Me.cboNewKategorie.IsCheckForListItems = False
        Me.cboNewKategorie.IsDisableEvents = False
        Me.cboNewKategorie.IsLabelBold = False
        Me.cboNewKategorie.IsLabelVisible = True
        Me.cboNewKategorie.IsMultiLine = False
        Me.cboNewKategorie.IsReadOnly = False
        Me.cboNewKategorie.IsShowActiveBackColor = False
        Me.cboNewKategorie.IsSorted = True
        Me.cboNewKategorie.Label = "Neue Kategorie"
        Me.cboNewKategorie.LabelWidth = 100
        Me.cboNewKategorie.Location = New System.Drawing.Point(9, 43)
        Me.cboNewKategorie.Margin = New System.Windows.Forms.Padding(0)
        Me.cboNewKategorie.MaxLength = 0
        Me.cboNewKategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboNewKategorie.Name = "cboNewKategorie"
        Me.cboNewKategorie.OLEDBConnection = Nothing
        Me.cboNewKategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboNewKategorie.SelectOnFocus = True
        Me.cboNewKategorie.SelectSQL = ""
        Me.cboNewKategorie.Size = New System.Drawing.Size(355, 21)
        Me.cboNewKategorie.TabIndex = 1
        Me.cboNewKategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.cboNewKategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboNewKategorie.TextBackColor = System.Drawing.Color.White
        Me.cboNewKategorie.TextColor = System.Drawing.Color.Black
        Me.cboNewKategorie.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboNewKategorie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.cboNewKategorie.Value = ""
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(373, 31)
        Me.KryptonHeader1.TabIndex = 2
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Kategorie ändern"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'frmChangeKategorie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(373, 115)
        Me.Controls.Add(Me.KryptonHeader1)
        Me.Controls.Add(Me.cboNewKategorie)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeKategorie"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents cboNewKategorie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader

End Class
