<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserInfo
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserInfo))
        Me.HeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.lstUserRights = New System.Windows.Forms.ListView()
        Me.lblRights = New System.Windows.Forms.Label()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.Panel.SuspendLayout()
        Me.HeaderGroup.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderGroup
        '
        Me.HeaderGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroup.Name = "HeaderGroup"
        '
        'HeaderGroup.Panel
        '
        Me.HeaderGroup.Panel.Controls.Add(Me.lstUserRights)
        Me.HeaderGroup.Panel.Controls.Add(Me.lblRights)
        Me.HeaderGroup.Size = New System.Drawing.Size(524, 443)
        Me.HeaderGroup.TabIndex = 0
        Me.HeaderGroup.ValuesPrimary.Image = Nothing
        '
        'lstUserRights
        '
        Me.lstUserRights.CheckBoxes = True
        Me.lstUserRights.Enabled = False
        Me.lstUserRights.Location = New System.Drawing.Point(11, 31)
        Me.lstUserRights.MultiSelect = False
        Me.lstUserRights.Name = "lstUserRights"
        Me.lstUserRights.Size = New System.Drawing.Size(500, 346)
        Me.lstUserRights.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstUserRights.TabIndex = 13
        Me.lstUserRights.UseCompatibleStateImageBehavior = False
        Me.lstUserRights.View = System.Windows.Forms.View.List
        '
        'lblRights
        '
        Me.lblRights.AutoSize = True
        Me.lblRights.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblRights.Location = New System.Drawing.Point(11, 15)
        Me.lblRights.Name = "lblRights"
        Me.lblRights.Size = New System.Drawing.Size(71, 13)
        Me.lblRights.TabIndex = 12
        Me.lblRights.Text = "Nutzerrechte:"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.HeaderGroup)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(524, 443)
        Me.KryptonPanel1.TabIndex = 7
        '
        'frmUserInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 443)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerinformationen"
        Me.HeaderGroup.Panel.ResumeLayout(False)
        Me.HeaderGroup.Panel.PerformLayout()
        CType(Me.HeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblRights As System.Windows.Forms.Label
    Friend WithEvents lstUserRights As System.Windows.Forms.ListView
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
