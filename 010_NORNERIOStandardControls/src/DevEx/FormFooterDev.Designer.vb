Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFooterDev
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

    'NOTE: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdApply = New  DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New  DevExpress.XtraEditors.SimpleButton
        Me.cmdOK = New  DevExpress.XtraEditors.SimpleButton
        Me.cmdHelp = New  DevExpress.XtraEditors.SimpleButton
        Me.FormFooterPanel = New  DevExpress.XtraEditors.PanelControl
        Me.lblLabel = New  DevExpress.XtraEditors.LabelControl
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        CType(Me.FormFooterPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormFooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.AutoSize = True
        Me.cmdApply.Location = New System.Drawing.Point(656, 8)
        Me.cmdApply.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(85, 22)
        Me.cmdApply.TabIndex = 2
        Me.cmdApply.Text = "&Übernehmen"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.Location = New System.Drawing.Point(565, 8)
        Me.cmdCancel.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(85, 22)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.AutoSize = True
        Me.cmdOK.Location = New System.Drawing.Point(474, 8)
        Me.cmdOK.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(85, 22)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.AutoSize = True
        Me.cmdHelp.Location = New System.Drawing.Point(10, 8)
        Me.cmdHelp.MinimumSize = New System.Drawing.Size(85, 0)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(85, 22)
        Me.cmdHelp.TabIndex = 3
        Me.cmdHelp.Text = "&Hilfe"
        Me.cmdHelp.Visible = False
        '
        'FormFooterPanel
        '
        Me.FormFooterPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.FormFooterPanel.Controls.Add(Me.lblLabel)
        Me.FormFooterPanel.Controls.Add(Me.ProgressBar)
        Me.FormFooterPanel.Controls.Add(Me.cmdHelp)
        Me.FormFooterPanel.Controls.Add(Me.cmdApply)
        Me.FormFooterPanel.Controls.Add(Me.cmdCancel)
        Me.FormFooterPanel.Controls.Add(Me.cmdOK)
        Me.FormFooterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormFooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormFooterPanel.Name = "FormFooterPanel"
        Me.FormFooterPanel.Size = New System.Drawing.Size(750, 38)
        Me.FormFooterPanel.TabIndex = 4
        '
        'lblLabel
        '
        Me.lblLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.lblLabel.Location = New System.Drawing.Point(286, 10)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(0, 13)
        Me.lblLabel.TabIndex = 5
        Me.lblLabel.Visible = false
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(101, 8)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(181, 24)
        Me.ProgressBar.TabIndex = 4
        Me.ProgressBar.Visible = false
        '
        'FormFooterDev
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.FormFooterPanel)
        Me.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.MinimumSize = New System.Drawing.Size(300, 38)
        Me.Name = "FormFooterDev"
        Me.Size = New System.Drawing.Size(750, 38)
        CType(Me.FormFooterPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FormFooterPanel.ResumeLayout(false)
        Me.FormFooterPanel.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents cmdApply As  DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As  DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As  DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdHelp As  DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FormFooterPanel As  DevExpress.XtraEditors.PanelControl
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLabel As  DevExpress.XtraEditors.LabelControl

End Class
End Namespace
