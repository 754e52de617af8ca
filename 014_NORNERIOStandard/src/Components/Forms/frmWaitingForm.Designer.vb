Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWaitingForm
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
    Me.ProgressBar = New System.Windows.Forms.ProgressBar()
    Me.lblRight = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.Panel = New System.Windows.Forms.Panel()
    Me.lblLeft = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.Panel.SuspendLayout()
    Me.SuspendLayout()
    '
    'ProgressBar
    '
    Me.ProgressBar.Location = New System.Drawing.Point(12, 11)
    Me.ProgressBar.MarqueeAnimationSpeed = 20
    Me.ProgressBar.Name = "ProgressBar"
    Me.ProgressBar.Size = New System.Drawing.Size(398, 23)
    Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
    Me.ProgressBar.TabIndex = 0
    '
    'lblRight
    '
    Me.lblRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblRight.Location = New System.Drawing.Point(325, 40)
    Me.lblRight.Name = "lblRight"
    Me.lblRight.Size = New System.Drawing.Size(84, 20)
    Me.lblRight.TabIndex = 1
    Me.lblRight.Values.Text = "Bitte warten..."
    '
    'Panel
    '
    Me.Panel.Controls.Add(Me.lblLeft)
    Me.Panel.Controls.Add(Me.lblRight)
    Me.Panel.Controls.Add(Me.ProgressBar)
    Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel.Location = New System.Drawing.Point(0, 0)
    Me.Panel.Name = "Panel"
    Me.Panel.Size = New System.Drawing.Size(421, 75)
    Me.Panel.TabIndex = 2
    '
    'lblLeft
    '
    Me.lblLeft.Location = New System.Drawing.Point(12, 40)
    Me.lblLeft.Name = "lblLeft"
    Me.lblLeft.Size = New System.Drawing.Size(84, 20)
    Me.lblLeft.TabIndex = 2
    Me.lblLeft.Values.Text = "Bitte warten..."
    '
    'frmWaitingForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.ClientSize = New System.Drawing.Size(421, 75)
    Me.ControlBox = False
    Me.Controls.Add(Me.Panel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmWaitingForm"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "frmWaitEx"
    Me.Panel.ResumeLayout(False)
    Me.Panel.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
  Friend WithEvents lblRight As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents Panel As System.Windows.Forms.Panel
  Friend WithEvents lblLeft As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
End Namespace
