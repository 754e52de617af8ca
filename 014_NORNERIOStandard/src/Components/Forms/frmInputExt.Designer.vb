Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInputExt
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
        Me.txtInputText = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.PanelInput = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblCaption = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.PanelLabel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.PanelInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInput.SuspendLayout()
        CType(Me.PanelLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLabel.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtInputText
        '
        Me.txtInputText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInputText.Location = New System.Drawing.Point(10, 10)
        Me.txtInputText.MaxLength = 0
        Me.txtInputText.Multiline = True
        Me.txtInputText.Name = "txtInputText"
        Me.txtInputText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInputText.Size = New System.Drawing.Size(549, 182)
        Me.txtInputText.TabIndex = 1
        '
        'PanelInput
        '
        Me.PanelInput.Controls.Add(Me.txtInputText)
        Me.PanelInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInput.Location = New System.Drawing.Point(0, 91)
        Me.PanelInput.Name = "PanelInput"
        Me.PanelInput.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelInput.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSparkle
        Me.PanelInput.Size = New System.Drawing.Size(569, 202)
        Me.PanelInput.TabIndex = 4
        '
        'lblCaption
        '
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCaption.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblCaption.Location = New System.Drawing.Point(10, 10)
        Me.lblCaption.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lblCaption.MaximumSize = New System.Drawing.Size(470, 0)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(444, 30)
        Me.lblCaption.Text = "MultiBaseCS ist die moderne Lösung zur einheitlichen Erfassung unterschiedlicher " &
    "Artengruppen in einer Datenbank. Damit setzt die Software einen neuen Standard b" &
    ""
        '
        'PanelLabel
        '
        Me.PanelLabel.Controls.Add(Me.lblCaption)
        Me.PanelLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLabel.Location = New System.Drawing.Point(0, 31)
        Me.PanelLabel.Name = "PanelLabel"
        Me.PanelLabel.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelLabel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSparkle
        Me.PanelLabel.Size = New System.Drawing.Size(569, 60)
        Me.PanelLabel.TabIndex = 2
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
        Me.FormFooter.ExtendedButtonEnabled = True
        Me.FormFooter.ExtendedButtonText = "&Ext"
        Me.FormFooter.ExtendedButtonVisible = False
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 293)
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
        Me.FormFooter.Size = New System.Drawing.Size(569, 38)
        Me.FormFooter.TabIndex = 3
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(569, 31)
        Me.KryptonHeader.TabIndex = 1
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "KryptonHeader"
        Me.KryptonHeader.Values.Image = Nothing
        Me.KryptonHeader.Visible = False
        '
        'frmInputExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 331)
        Me.Controls.Add(Me.PanelInput)
        Me.Controls.Add(Me.PanelLabel)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputExt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InputForm"
        CType(Me.PanelInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInput.ResumeLayout(False)
        Me.PanelInput.PerformLayout()
        CType(Me.PanelLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLabel.ResumeLayout(False)
        Me.PanelLabel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtInputText As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents PanelInput As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblCaption As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelLabel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
End Namespace
