<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PfadLeiste
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel_Textbox = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txt_Path = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Panel_Buttons = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        CType(Me.Panel_Textbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Textbox.SuspendLayout()
        CType(Me.Panel_Buttons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_Textbox
        '
        Me.Panel_Textbox.Controls.Add(Me.txt_Path)
        Me.Panel_Textbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Textbox.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Textbox.Name = "Panel_Textbox"
        Me.Panel_Textbox.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel_Textbox.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlAlternate
        Me.Panel_Textbox.Size = New System.Drawing.Size(462, 23)
        Me.Panel_Textbox.TabIndex = 2
        '
        'txt_Path
        '
        Me.txt_Path.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Path.Location = New System.Drawing.Point(1, 1)
        Me.txt_Path.Name = "txt_Path"
        Me.txt_Path.Size = New System.Drawing.Size(460, 20)
        Me.txt_Path.TabIndex = 0
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Buttons.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlAlternate
        Me.Panel_Buttons.Size = New System.Drawing.Size(462, 23)
        Me.Panel_Buttons.TabIndex = 1
        '
        'PfadLeiste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel_Textbox)
        Me.Controls.Add(Me.Panel_Buttons)
        Me.MaximumSize = New System.Drawing.Size(4000, 23)
        Me.MinimumSize = New System.Drawing.Size(0, 23)
        Me.Name = "PfadLeiste"
        Me.Size = New System.Drawing.Size(462, 23)
        CType(Me.Panel_Textbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Textbox.ResumeLayout(False)
        Me.Panel_Textbox.PerformLayout()
        CType(Me.Panel_Buttons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Textbox As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txt_Path As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents Panel_Buttons As ComponentFactory.Krypton.Toolkit.KryptonPanel

End Class
