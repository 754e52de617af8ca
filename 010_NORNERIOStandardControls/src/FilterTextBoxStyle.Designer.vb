<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FilterTextBoxStyle
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtEingabe = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.btnEingabe = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.TimerToolTip = New System.Windows.Forms.Timer(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(46, 20)
        Me.lblLabel.TabIndex = 3
        Me.lblLabel.Values.Text = "Label1"
        '
        'txtEingabe
        '
        Me.txtEingabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEingabe.Location = New System.Drawing.Point(98, 0)
        Me.txtEingabe.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEingabe.Name = "txtEingabe"
        Me.txtEingabe.Size = New System.Drawing.Size(181, 20)
        Me.txtEingabe.TabIndex = 4
        '
        'btnEingabe
        '
        Me.btnEingabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEingabe.Location = New System.Drawing.Point(329, 0)
        Me.btnEingabe.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEingabe.Name = "btnEingabe"
        Me.btnEingabe.Size = New System.Drawing.Size(33, 21)
        Me.btnEingabe.TabIndex = 5
        Me.btnEingabe.Values.Image = My.Resources.Resources._3Point
        Me.btnEingabe.Values.Text = "..."
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.btnEingabe)
        Me.KryptonPanel.Controls.Add(Me.txtEingabe)
        Me.KryptonPanel.Controls.Add(Me.lblLabel)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(362, 21)
        Me.KryptonPanel.TabIndex = 6
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'ToolTip
        '
        Me.ToolTip.ShowAlways = True
        '
        'Timer
        '
        Me.Timer.Interval = 200
        '
        'FilterTextBoxStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "FilterTextBoxStyle"
        Me.Size = New System.Drawing.Size(362, 21)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtEingabe As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents btnEingabe As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents TimerToolTip As System.Windows.Forms.Timer

End Class
