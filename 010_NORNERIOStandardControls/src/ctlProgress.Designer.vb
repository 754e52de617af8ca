<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProgress
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelLogs = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridViewLogs = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Img = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Uhrzeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Log = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelProgress = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.txtProzent = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtInfoText = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.PanelMaster = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ProgressBarMaster = New System.Windows.Forms.ProgressBar()
        Me.PanelButtons = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.picStatus = New System.Windows.Forms.PictureBox()
        Me.lblExtra = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cmdSaveLogs = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.PanelLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLogs.SuspendLayout()
        CType(Me.GridViewLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProgress.SuspendLayout()
        CType(Me.PanelMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMaster.SuspendLayout()
        CType(Me.PanelButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelButtons.SuspendLayout()
        CType(Me.picStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.PanelLogs)
        Me.KryptonPanel.Controls.Add(Me.PanelProgress)
        Me.KryptonPanel.Controls.Add(Me.PanelMaster)
        Me.KryptonPanel.Controls.Add(Me.PanelButtons)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.KryptonPanel.Size = New System.Drawing.Size(550, 401)
        Me.KryptonPanel.TabIndex = 8
        '
        'PanelLogs
        '
        Me.PanelLogs.Controls.Add(Me.GridViewLogs)
        Me.PanelLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLogs.Location = New System.Drawing.Point(0, 93)
        Me.PanelLogs.Name = "PanelLogs"
        Me.PanelLogs.Padding = New System.Windows.Forms.Padding(12)
        Me.PanelLogs.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelLogs.Size = New System.Drawing.Size(550, 270)
        Me.PanelLogs.TabIndex = 7
        '
        'GridViewLogs
        '
        Me.GridViewLogs.AllowUserToAddRows = False
        Me.GridViewLogs.AllowUserToDeleteRows = False
        Me.GridViewLogs.AllowUserToResizeColumns = False
        Me.GridViewLogs.AllowUserToResizeRows = False
        Me.GridViewLogs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Img, Me.Type, Me.Uhrzeit, Me.Log})
        Me.GridViewLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridViewLogs.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Sheet
        Me.GridViewLogs.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.GridViewLogs.Location = New System.Drawing.Point(12, 12)
        Me.GridViewLogs.MultiSelect = False
        Me.GridViewLogs.Name = "GridViewLogs"
        Me.GridViewLogs.ReadOnly = True
        Me.GridViewLogs.RowHeadersVisible = False
        Me.GridViewLogs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridViewLogs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridViewLogs.ShowEditingIcon = False
        Me.GridViewLogs.Size = New System.Drawing.Size(526, 246)
        Me.GridViewLogs.TabIndex = 6
        '
        'Img
        '
        Me.Img.HeaderText = ""
        Me.Img.Name = "Img"
        Me.Img.ReadOnly = True
        Me.Img.Width = 30
        '
        'Type
        '
        Me.Type.HeaderText = "Type"
        Me.Type.Name = "Type"
        Me.Type.ReadOnly = True
        Me.Type.Visible = False
        '
        'Uhrzeit
        '
        Me.Uhrzeit.FillWeight = 70.0!
        Me.Uhrzeit.HeaderText = "Uhrzeit"
        Me.Uhrzeit.Name = "Uhrzeit"
        Me.Uhrzeit.ReadOnly = True
        Me.Uhrzeit.ToolTipText = "Uhrzeit"
        Me.Uhrzeit.Width = 70
        '
        'Log
        '
        Me.Log.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Log.HeaderText = "Ereignis"
        Me.Log.Name = "Log"
        Me.Log.ReadOnly = True
        Me.Log.ToolTipText = "Ereignis"
        '
        'PanelProgress
        '
        Me.PanelProgress.Controls.Add(Me.ProgressBar)
        Me.PanelProgress.Controls.Add(Me.txtProzent)
        Me.PanelProgress.Controls.Add(Me.txtInfoText)
        Me.PanelProgress.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelProgress.Location = New System.Drawing.Point(0, 29)
        Me.PanelProgress.Name = "PanelProgress"
        Me.PanelProgress.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelProgress.Size = New System.Drawing.Size(550, 64)
        Me.PanelProgress.TabIndex = 7
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(526, 17)
        Me.ProgressBar.TabIndex = 0
        '
        'txtProzent
        '
        Me.txtProzent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProzent.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtProzent.Location = New System.Drawing.Point(532, 35)
        Me.txtProzent.Name = "txtProzent"
        Me.txtProzent.Size = New System.Drawing.Size(6, 2)
        Me.txtProzent.TabIndex = 3
        Me.txtProzent.Values.Text = ""
        '
        'txtInfoText
        '
        Me.txtInfoText.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtInfoText.Location = New System.Drawing.Point(13, 35)
        Me.txtInfoText.Name = "txtInfoText"
        Me.txtInfoText.Size = New System.Drawing.Size(6, 2)
        Me.txtInfoText.TabIndex = 4
        Me.txtInfoText.Values.Text = ""
        '
        'PanelMaster
        '
        Me.PanelMaster.Controls.Add(Me.ProgressBarMaster)
        Me.PanelMaster.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMaster.Location = New System.Drawing.Point(0, 0)
        Me.PanelMaster.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.PanelMaster.Name = "PanelMaster"
        Me.PanelMaster.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelMaster.Size = New System.Drawing.Size(550, 29)
        Me.PanelMaster.TabIndex = 7
        '
        'ProgressBarMaster
        '
        Me.ProgressBarMaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarMaster.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBarMaster.Name = "ProgressBarMaster"
        Me.ProgressBarMaster.Size = New System.Drawing.Size(526, 17)
        Me.ProgressBarMaster.TabIndex = 1
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.cmdSaveLogs)
        Me.PanelButtons.Controls.Add(Me.picStatus)
        Me.PanelButtons.Controls.Add(Me.lblExtra)
        Me.PanelButtons.Controls.Add(Me.cmdCancel)
        Me.PanelButtons.Controls.Add(Me.ShapeContainer1)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButtons.Location = New System.Drawing.Point(0, 363)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.PanelButtons.Size = New System.Drawing.Size(550, 38)
        Me.PanelButtons.StateNormal.Color1 = System.Drawing.SystemColors.Control
        Me.PanelButtons.TabIndex = 7
        '
        'picStatus
        '
        Me.picStatus.BackColor = System.Drawing.Color.Transparent
        Me.picStatus.Location = New System.Drawing.Point(12, 6)
        Me.picStatus.Name = "picStatus"
        Me.picStatus.Size = New System.Drawing.Size(24, 24)
        Me.picStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picStatus.TabIndex = 8
        Me.picStatus.TabStop = False
        Me.picStatus.Visible = False
        '
        'lblExtra
        '
        Me.lblExtra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExtra.AutoSize = False
        Me.lblExtra.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblExtra.Location = New System.Drawing.Point(12, 8)
        Me.lblExtra.Name = "lblExtra"
        Me.lblExtra.Size = New System.Drawing.Size(419, 20)
        Me.lblExtra.TabIndex = 5
        Me.lblExtra.Visible = False
        '
        'cmdSaveLogs
        '
        Me.cmdSaveLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveLogs.Location = New System.Drawing.Point(12, 6)
        Me.cmdSaveLogs.Name = "cmdSaveLogs"
        Me.cmdSaveLogs.Size = New System.Drawing.Size(30, 24)
        Me.cmdSaveLogs.TabIndex = 6
        Me.cmdSaveLogs.Values.Text = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(437, 6)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Values.Text = "Abbrechen"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Size = New System.Drawing.Size(550, 38)
        Me.ShapeContainer1.TabIndex = 7
        Me.ShapeContainer1.TabStop = False
        '
        'ctlProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ctlProgress"
        Me.Size = New System.Drawing.Size(550, 401)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.PanelLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLogs.ResumeLayout(False)
        CType(Me.GridViewLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProgress.ResumeLayout(False)
        Me.PanelProgress.PerformLayout()
        CType(Me.PanelMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMaster.ResumeLayout(False)
        CType(Me.PanelButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelButtons.ResumeLayout(False)
        CType(Me.picStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelLogs As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GridViewLogs As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents PanelProgress As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents txtProzent As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtInfoText As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PanelMaster As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ProgressBarMaster As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelButtons As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents picStatus As System.Windows.Forms.PictureBox
    Friend WithEvents lblExtra As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cmdSaveLogs As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Img As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Uhrzeit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Log As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
