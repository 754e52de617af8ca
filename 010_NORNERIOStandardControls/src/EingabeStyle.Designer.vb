<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EingabeStyle
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Me.lblLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtEingabe = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.btnEingabe = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cboEingabe = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.txtDatum = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        CType(Me.cboEingabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(46, 20)
        Me.lblLabel.TabIndex = 0
        Me.lblLabel.Values.Text = "Label1"
        '
        'txtEingabe
        '
        Me.txtEingabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEingabe.Location = New System.Drawing.Point(93, 0)
        Me.txtEingabe.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEingabe.Name = "txtEingabe"
        Me.txtEingabe.Size = New System.Drawing.Size(64, 20)
        Me.txtEingabe.TabIndex = 1
        '
        'btnEingabe
        '
        Me.btnEingabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEingabe.Location = New System.Drawing.Point(457, 0)
        Me.btnEingabe.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEingabe.Name = "btnEingabe"
        Me.btnEingabe.Size = New System.Drawing.Size(33, 21)
        Me.btnEingabe.TabIndex = 2
        Me.btnEingabe.Values.Image = My.Resources.Resources._3Point
        Me.btnEingabe.Values.Text = "..."
        '
        'cboEingabe
        '
        Me.cboEingabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEingabe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEingabe.DropDownWidth = 80
        Me.cboEingabe.FormattingEnabled = True
        Me.cboEingabe.Location = New System.Drawing.Point(187, 0)
        Me.cboEingabe.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEingabe.Name = "cboEingabe"
        Me.cboEingabe.Size = New System.Drawing.Size(80, 21)
        Me.cboEingabe.TabIndex = 3
        '
        'ToolTip
        '
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.txtDatum)
        Me.KryptonPanel.Controls.Add(Me.lblLabel)
        Me.KryptonPanel.Controls.Add(Me.txtEingabe)
        Me.KryptonPanel.Controls.Add(Me.cboEingabe)
        Me.KryptonPanel.Controls.Add(Me.btnEingabe)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel.Size = New System.Drawing.Size(490, 21)
        Me.KryptonPanel.TabIndex = 4
        '
        'txtDatum
        '
        Me.txtDatum.Location = New System.Drawing.Point(289, 0)
        Me.txtDatum.MaxLength = 10
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(100, 20)
        Me.txtDatum.TabIndex = 4
        Me.txtDatum.Text = "  .  ."
        '
        'EingabeStyle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.KryptonPanel)
        Me.ForeColor = System.Drawing.Color.Coral
        Me.Name = "EingabeStyle"
        Me.Size = New System.Drawing.Size(490, 21)
        CType(Me.cboEingabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtEingabe As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents btnEingabe As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cboEingabe As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents txtDatum As ComponentFactory.Krypton.Toolkit.KryptonTextBox

End Class
