<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimpleFilterBarStyle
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SimpleFilterBarStyle))
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.lblFilterText = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lblFilterField = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.txtSuchtext = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(638, 31)
        Me.Header.TabIndex = 3
        Me.Header.TabStop = False
        Me.Header.Values.Heading = "KryptonHeader1"
        '
        'lblFilterText
        '
        Me.lblFilterText.Location = New System.Drawing.Point(7, 9)
        Me.lblFilterText.Name = "lblFilterText"
        Me.lblFilterText.Size = New System.Drawing.Size(60, 20)
        Me.lblFilterText.TabIndex = 4
        Me.lblFilterText.TabStop = False
        Me.lblFilterText.Values.Text = "Suchtext:"
        '
        'lblFilterField
        '
        Me.lblFilterField.Location = New System.Drawing.Point(7, 35)
        Me.lblFilterField.Name = "lblFilterField"
        Me.lblFilterField.Size = New System.Drawing.Size(60, 20)
        Me.lblFilterField.TabIndex = 5
        Me.lblFilterField.TabStop = False
        Me.lblFilterField.Values.Text = "Suchfeld:"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSuchfeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSuchfeld.DropDownWidth = 500
        Me.cboSuchfeld.FormattingEnabled = True
        Me.cboSuchfeld.Location = New System.Drawing.Point(73, 32)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(485, 21)
        Me.cboSuchfeld.TabIndex = 1
        '
        'txtSuchtext
        '
        Me.txtSuchtext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuchtext.Location = New System.Drawing.Point(73, 6)
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.Size = New System.Drawing.Size(485, 20)
        Me.txtSuchtext.TabIndex = 0
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox.BackgroundImage = CType(resources.GetObject("PictureBox.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(70, 66)
        Me.PictureBox.TabIndex = 8
        Me.PictureBox.TabStop = False
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'Timer
        '
        Me.Timer.Interval = 300
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblFilterText)
        Me.Panel1.Controls.Add(Me.lblFilterField)
        Me.Panel1.Controls.Add(Me.txtSuchtext)
        Me.Panel1.Controls.Add(Me.cboSuchfeld)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(70, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel1.Size = New System.Drawing.Size(568, 66)
        Me.Panel1.TabIndex = 9
        '
        'KryptonPanel
        '
        Me.KryptonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.KryptonPanel.Controls.Add(Me.PictureBox)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(70, 66)
        Me.KryptonPanel.TabIndex = 10
        '
        'SimpleFilterBarStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.Header)
        Me.Name = "SimpleFilterBarStyle"
        Me.Size = New System.Drawing.Size(638, 97)
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblFilterText As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblFilterField As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents txtSuchtext As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
