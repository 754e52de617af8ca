<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditQueryPhaenogramm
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.chkNoUnsicher = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMainTime = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.traBeginn = New ComponentFactory.Krypton.Toolkit.KryptonTrackBar()
        Me.lblEndeText = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblBeginn = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.traEnde = New ComponentFactory.Krypton.Toolkit.KryptonTrackBar()
        Me.lblBeginnText = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblEnde = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 207)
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
        Me.FormFooter.Size = New System.Drawing.Size(497, 38)
        Me.FormFooter.TabIndex = 11
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.lblSuchfeld)
        Me.KryptonPanel1.Controls.Add(Me.cboSuchfeld)
        Me.KryptonPanel1.Controls.Add(Me.chkNoUnsicher)
        Me.KryptonPanel1.Controls.Add(Me.chkMainTime)
        Me.KryptonPanel1.Controls.Add(Me.traBeginn)
        Me.KryptonPanel1.Controls.Add(Me.lblEndeText)
        Me.KryptonPanel1.Controls.Add(Me.lblBeginn)
        Me.KryptonPanel1.Controls.Add(Me.traEnde)
        Me.KryptonPanel1.Controls.Add(Me.lblBeginnText)
        Me.KryptonPanel1.Controls.Add(Me.lblEnde)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPanel1.Size = New System.Drawing.Size(497, 207)
        Me.KryptonPanel1.TabIndex = 19
        '
        'lblSuchfeld
        '
        Me.lblSuchfeld.Location = New System.Drawing.Point(14, 38)
        Me.lblSuchfeld.Name = "lblSuchfeld"
        Me.lblSuchfeld.Size = New System.Drawing.Size(57, 20)
        Me.lblSuchfeld.TabIndex = 28
        Me.lblSuchfeld.Values.Text = "Suchfeld"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.DropDownWidth = 398
        Me.cboSuchfeld.Location = New System.Drawing.Point(87, 37)
        Me.cboSuchfeld.Margin = New System.Windows.Forms.Padding(3, 3, 4, 3)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(397, 21)
        Me.cboSuchfeld.TabIndex = 27
        Me.cboSuchfeld.Text = "KryptonComboBox1"
        '
        'chkNoUnsicher
        '
        Me.chkNoUnsicher.Location = New System.Drawing.Point(87, 175)
        Me.chkNoUnsicher.Name = "chkNoUnsicher"
        Me.chkNoUnsicher.Size = New System.Drawing.Size(151, 20)
        Me.chkNoUnsicher.TabIndex = 3
        Me.chkNoUnsicher.Values.Text = "keine unsicheren Daten"
        '
        'chkMainTime
        '
        Me.chkMainTime.Location = New System.Drawing.Point(87, 149)
        Me.chkMainTime.Name = "chkMainTime"
        Me.chkMainTime.Size = New System.Drawing.Size(111, 20)
        Me.chkMainTime.TabIndex = 2
        Me.chkMainTime.Values.Text = "nur Hauptzeiten"
        '
        'traBeginn
        '
        Me.traBeginn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.traBeginn.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.traBeginn.DrawBackground = True
        Me.traBeginn.Location = New System.Drawing.Point(87, 73)
        Me.traBeginn.Maximum = 35
        Me.traBeginn.Name = "traBeginn"
        Me.traBeginn.Size = New System.Drawing.Size(250, 27)
        Me.traBeginn.TabIndex = 0
        Me.traBeginn.Value = 1
        '
        'lblEndeText
        '
        Me.lblEndeText.Location = New System.Drawing.Point(357, 122)
        Me.lblEndeText.Name = "lblEndeText"
        Me.lblEndeText.Size = New System.Drawing.Size(46, 20)
        Me.lblEndeText.TabIndex = 26
        Me.lblEndeText.Values.Text = "Label1"
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(14, 73)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(48, 20)
        Me.lblBeginn.TabIndex = 21
        Me.lblBeginn.Values.Text = "Beginn"
        '
        'traEnde
        '
        Me.traEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.traEnde.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.traEnde.DrawBackground = True
        Me.traEnde.Location = New System.Drawing.Point(87, 106)
        Me.traEnde.Maximum = 35
        Me.traEnde.Name = "traEnde"
        Me.traEnde.Size = New System.Drawing.Size(250, 27)
        Me.traEnde.TabIndex = 1
        Me.traEnde.Value = 1
        '
        'lblBeginnText
        '
        Me.lblBeginnText.Location = New System.Drawing.Point(357, 73)
        Me.lblBeginnText.Name = "lblBeginnText"
        Me.lblBeginnText.Size = New System.Drawing.Size(46, 20)
        Me.lblBeginnText.TabIndex = 23
        Me.lblBeginnText.Values.Text = "Label1"
        '
        'lblEnde
        '
        Me.lblEnde.Location = New System.Drawing.Point(14, 106)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(37, 20)
        Me.lblEnde.TabIndex = 24
        Me.lblEnde.Values.Text = "Ende"
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(497, 31)
        Me.KryptonHeader.TabIndex = 20
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Filter definieren"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'frmEditQueryPhaenogramm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 245)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditQueryPhaenogramm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkNoUnsicher As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkMainTime As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblEndeText As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents traEnde As ComponentFactory.Krypton.Toolkit.KryptonTrackBar
    Friend WithEvents lblEnde As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblBeginnText As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents traBeginn As ComponentFactory.Krypton.Toolkit.KryptonTrackBar
    Friend WithEvents lblBeginn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
End Class
