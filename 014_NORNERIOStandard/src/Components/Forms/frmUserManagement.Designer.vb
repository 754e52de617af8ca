Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUserManagement
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

  'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserManagement))
        Me.cboComputer = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.txtSearch = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.lblSuche = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblOrt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btnUebernehmen = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.btnUser = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnComputer = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cboComputer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboComputer
        '
        Me.cboComputer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboComputer.DropDownWidth = 314
        Me.cboComputer.FormattingEnabled = True
        Me.cboComputer.Location = New System.Drawing.Point(96, 15)
        Me.cboComputer.Name = "cboComputer"
        Me.cboComputer.Size = New System.Drawing.Size(314, 21)
        Me.cboComputer.TabIndex = 0
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(96, 297)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(386, 20)
        Me.txtSearch.TabIndex = 3
        '
        'lblSuche
        '
        Me.lblSuche.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSuche.Location = New System.Drawing.Point(12, 300)
        Me.lblSuche.Name = "lblSuche"
        Me.lblSuche.Size = New System.Drawing.Size(46, 20)
        Me.lblSuche.TabIndex = 34
        Me.lblSuche.Values.Text = "Suche:"
        '
        'lblOrt
        '
        Me.lblOrt.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblOrt.Location = New System.Drawing.Point(12, 18)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Size = New System.Drawing.Size(55, 20)
        Me.lblOrt.TabIndex = 33
        Me.lblOrt.Values.Text = "Suchort:"
        '
        'btnUebernehmen
        '
        Me.btnUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUebernehmen.Location = New System.Drawing.Point(313, 339)
        Me.btnUebernehmen.Name = "btnUebernehmen"
        Me.btnUebernehmen.Size = New System.Drawing.Size(83, 24)
        Me.btnUebernehmen.TabIndex = 0
        Me.btnUebernehmen.Values.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(402, 339)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Values.Text = "&Abbrechen"
        '
        'DataGridView
        '
        Me.DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGridView.GridStyles.StyleBackground = CType(43, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGridView.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.Size = New System.Drawing.Size(492, 228)
        Me.DataGridView.TabIndex = 4
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Controls.Add(Me.btnUser)
        Me.KryptonPanel1.Controls.Add(Me.btnComputer)
        Me.KryptonPanel1.Controls.Add(Me.cboComputer)
        Me.KryptonPanel1.Controls.Add(Me.lblOrt)
        Me.KryptonPanel1.Controls.Add(Me.lblSuche)
        Me.KryptonPanel1.Controls.Add(Me.txtSearch)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(494, 333)
        Me.KryptonPanel1.TabIndex = 39
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderVisiblePrimary = False
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(0, 52)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.DataGridView)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(494, 230)
        Me.KryptonHeaderGroup1.TabIndex = 5
        '
        'btnUser
        '
        Me.btnUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUser.Location = New System.Drawing.Point(416, 12)
        Me.btnUser.Name = "btnUser"
        Me.btnUser.Size = New System.Drawing.Size(30, 24)
        Me.btnUser.TabIndex = 1
        Me.btnUser.Values.Image = My.Resources.Resources.id_card
        Me.btnUser.Values.Text = ""
        '
        'btnComputer
        '
        Me.btnComputer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnComputer.Location = New System.Drawing.Point(452, 12)
        Me.btnComputer.Name = "btnComputer"
        Me.btnComputer.Size = New System.Drawing.Size(30, 24)
        Me.btnComputer.TabIndex = 2
        Me.btnComputer.Values.Image = My.Resources.Resources.workplace
        Me.btnComputer.Values.Text = ""
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.btnUebernehmen)
        Me.KryptonPanel2.Controls.Add(Me.btnCancel)
        Me.KryptonPanel2.Controls.Add(Me.KryptonPanel1)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(494, 372)
        Me.KryptonPanel2.TabIndex = 40
        '
        'frmUserManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 372)
        Me.Controls.Add(Me.KryptonPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserManagement"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Windows Benutzer"
        CType(Me.cboComputer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
  Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
  Friend WithEvents btnUebernehmen As ComponentFactory.Krypton.Toolkit.KryptonButton
  Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
  Friend WithEvents lblOrt As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblSuche As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents txtSearch As ComponentFactory.Krypton.Toolkit.KryptonTextBox
  Friend WithEvents btnComputer As ComponentFactory.Krypton.Toolkit.KryptonButton
  Friend WithEvents btnUser As ComponentFactory.Krypton.Toolkit.KryptonButton
  Friend WithEvents cboComputer As ComponentFactory.Krypton.Toolkit.KryptonComboBox
  Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
  Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
  Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
