Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFile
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtCaption = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.txtFile = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.txtCaption)
        Me.KryptonPanel.Controls.Add(Me.txtFile)
        Me.KryptonPanel.Controls.Add(Me.FormFooterStyle)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(441, 156)
        Me.KryptonPanel.TabIndex = 0
        '
        'txtCaption
        '
        Me.txtCaption.AutoSize = False
        Me.txtCaption.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.txtCaption.Location = New System.Drawing.Point(12, 9)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(417, 79)
        Me.txtCaption.Text = "txtCaption"
        '
        'txtFile
        '
        Me.txtFile.AllowedChars = ""
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtFile.ButtonTabStop = False
        Me.txtFile.ButtonToolTip = ""
        Me.txtFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFile.ContextMenuInt = Nothing
        Me.txtFile.DisplayText = ""
        Me.txtFile.EingabeToolTip = ""
        Me.txtFile.ForeColor = System.Drawing.Color.Coral
        Me.txtFile.IsButtonEnabled = True
        Me.txtFile.IsButtonVisible = True
        Me.txtFile.IsCheckForDistinctValues = True
        Me.txtFile.IsCheckForListItems = False
        Me.txtFile.IsDisableEvents = False
        Me.txtFile.IsLabelBold = False
        Me.txtFile.IsLabelVisible = False
        Me.txtFile.IsMultiLine = False
        Me.txtFile.IsReadOnly = True
        Me.txtFile.IsShowActiveBackColor = False
        Me.txtFile.IsSorted = True
        Me.txtFile.Label = "Label1"
        Me.txtFile.LabelWidth = 120
        Me.txtFile.Location = New System.Drawing.Point(12, 91)
        Me.txtFile.MaxLength = 32767
        Me.txtFile.Name = "txtFile"
        Me.txtFile.OLEDBConnection = Nothing
        Me.txtFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFile.SelectOnFocus = True
        Me.txtFile.SelectSQL = ""
        Me.txtFile.Size = New System.Drawing.Size(417, 21)
        Me.txtFile.TabIndex = 1
        Me.txtFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFile.TextBackColor = System.Drawing.Color.White
        Me.txtFile.TextColor = System.Drawing.Color.Black
        Me.txtFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileOpen
        Me.txtFile.Value = ""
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
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 118)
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
        Me.FormFooterStyle.Size = New System.Drawing.Size(441, 38)
        Me.FormFooterStyle.TabIndex = 0
        '
        'frmSelectFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 156)
        Me.Controls.Add(Me.KryptonPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSelectFile"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtFile As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents txtCaption As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
End Class
End Namespace
