<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFooter
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdApply = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdHelp = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.cmdExtended = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.AutoSize = True
        Me.cmdApply.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdApply.Location = New System.Drawing.Point(656, 8)
        Me.cmdApply.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(85, 24)
        Me.cmdApply.TabIndex = 0
        Me.cmdApply.Values.Text = "&Übernehmen"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCancel.Location = New System.Drawing.Point(565, 8)
        Me.cmdCancel.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Values.Text = "&Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.AutoSize = True
        Me.cmdOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdOK.Location = New System.Drawing.Point(474, 8)
        Me.cmdOK.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(85, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Values.Text = "&OK"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.AutoSize = True
        Me.cmdHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdHelp.Location = New System.Drawing.Point(10, 8)
        Me.cmdHelp.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(85, 24)
        Me.cmdHelp.TabIndex = 4
        Me.cmdHelp.Values.Text = "&Hilfe"
        Me.cmdHelp.Visible = False
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.lblLabel)
        Me.KryptonPanel.Controls.Add(Me.ProgressBar)
        Me.KryptonPanel.Controls.Add(Me.cmdHelp)
        Me.KryptonPanel.Controls.Add(Me.cmdApply)
        Me.KryptonPanel.Controls.Add(Me.cmdCancel)
        Me.KryptonPanel.Controls.Add(Me.cmdOK)
        Me.KryptonPanel.Controls.Add(Me.cmdExtended)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(750, 38)
        Me.KryptonPanel.TabIndex = 4
        '
        'lblLabel
        '
        Me.lblLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLabel.Location = New System.Drawing.Point(286, 10)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(39, 20)
        Me.lblLabel.TabIndex = 6
        Me.lblLabel.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(101, 8)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(181, 24)
        Me.ProgressBar.TabIndex = 5
        Me.ProgressBar.Visible = False
        '
        'cmdExtended
        '
        Me.cmdExtended.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExtended.AutoSize = True
        Me.cmdExtended.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExtended.Location = New System.Drawing.Point(383, 8)
        Me.cmdExtended.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdExtended.Name = "cmdExtended"
        Me.cmdExtended.Size = New System.Drawing.Size(85, 24)
        Me.cmdExtended.TabIndex = 3
        Me.cmdExtended.Values.Text = "&Ext"
        Me.cmdExtended.Visible = False
        '
        'FormFooter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.KryptonPanel)
        Me.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.MinimumSize = New System.Drawing.Size(300, 38)
        Me.Name = "FormFooter"
        Me.Size = New System.Drawing.Size(750, 38)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdApply As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdHelp As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdExtended As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
