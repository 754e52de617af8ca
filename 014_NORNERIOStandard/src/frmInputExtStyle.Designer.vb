<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputExtStyle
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
        Me.components = New System.ComponentModel.Container()
        Me.txtInputText = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooterStyle()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.PanelInput = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelTextBox = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblCaption = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        CType(Me.PanelInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInput.SuspendLayout()
        CType(Me.PanelTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTextBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtInputText
        '
        Me.txtInputText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInputText.Location = New System.Drawing.Point(0, 10)
        Me.txtInputText.Multiline = True
        Me.txtInputText.Name = "txtInputText"
        Me.txtInputText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInputText.Size = New System.Drawing.Size(389, 180)
        Me.txtInputText.TabIndex = 1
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
        Me.FormFooter.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.FormFooter.Location = New System.Drawing.Point(0, 225)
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
        Me.FormFooter.Size = New System.Drawing.Size(409, 38)
        Me.FormFooter.TabIndex = 3
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'PanelInput
        '
        Me.PanelInput.Controls.Add(Me.PanelTextBox)
        Me.PanelInput.Controls.Add(Me.lblCaption)
        Me.PanelInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInput.Location = New System.Drawing.Point(0, 0)
        Me.PanelInput.Name = "PanelInput"
        Me.PanelInput.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelInput.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelInput.Size = New System.Drawing.Size(409, 225)
        Me.PanelInput.TabIndex = 4
        '
        'PanelTextBox
        '
        Me.PanelTextBox.Controls.Add(Me.txtInputText)
        Me.PanelTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTextBox.Location = New System.Drawing.Point(10, 25)
        Me.PanelTextBox.Name = "PanelTextBox"
        Me.PanelTextBox.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.PanelTextBox.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelTextBox.Size = New System.Drawing.Size(389, 190)
        Me.PanelTextBox.TabIndex = 4
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = False
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCaption.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.lblCaption.Location = New System.Drawing.Point(10, 10)
        Me.lblCaption.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(389, 15)
        Me.lblCaption.Text = "KryptonWrapLabel1"
        '
        'frmInputExtStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 263)
        Me.Controls.Add(Me.PanelInput)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputExtStyle"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InputForm"
        CType(Me.PanelInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInput.ResumeLayout(False)
        CType(Me.PanelTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTextBox.ResumeLayout(False)
        Me.PanelTextBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtInputText As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents PanelInput As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblCaption As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents PanelTextBox As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooterStyle

End Class
