<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GridViewLogs = New System.Windows.Forms.DataGridView()
        Me.Img = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Uhrzeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Log = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtInfoText = New System.Windows.Forms.TextBox()
        Me.txtProzent = New System.Windows.Forms.TextBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_SaveLogs = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GridViewLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.txtInfoText)
        Me.Panel1.Controls.Add(Me.txtProzent)
        Me.Panel1.Controls.Add(Me.ProgressBar)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(453, 305)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.GridViewLogs)
        Me.Panel2.Location = New System.Drawing.Point(12, 60)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel2.Size = New System.Drawing.Size(429, 231)
        Me.Panel2.TabIndex = 6
        '
        'GridViewLogs
        '
        Me.GridViewLogs.AllowUserToAddRows = False
        Me.GridViewLogs.AllowUserToDeleteRows = False
        Me.GridViewLogs.AllowUserToResizeColumns = False
        Me.GridViewLogs.AllowUserToResizeRows = False
        Me.GridViewLogs.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.GridViewLogs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridViewLogs.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GridViewLogs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridViewLogs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Img, Me.Type, Me.Uhrzeit, Me.Log})
        Me.GridViewLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridViewLogs.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.GridViewLogs.Location = New System.Drawing.Point(1, 1)
        Me.GridViewLogs.MultiSelect = False
        Me.GridViewLogs.Name = "GridViewLogs"
        Me.GridViewLogs.ReadOnly = True
        Me.GridViewLogs.RowHeadersVisible = False
        Me.GridViewLogs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridViewLogs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridViewLogs.ShowEditingIcon = False
        Me.GridViewLogs.Size = New System.Drawing.Size(425, 227)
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
        'txtInfoText
        '
        Me.txtInfoText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfoText.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtInfoText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInfoText.Location = New System.Drawing.Point(12, 41)
        Me.txtInfoText.Name = "txtInfoText"
        Me.txtInfoText.ReadOnly = True
        Me.txtInfoText.Size = New System.Drawing.Size(382, 13)
        Me.txtInfoText.TabIndex = 4
        Me.txtInfoText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtProzent
        '
        Me.txtProzent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProzent.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtProzent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProzent.Location = New System.Drawing.Point(401, 41)
        Me.txtProzent.Name = "txtProzent"
        Me.txtProzent.ReadOnly = True
        Me.txtProzent.Size = New System.Drawing.Size(40, 13)
        Me.txtProzent.TabIndex = 3
        Me.txtProzent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(429, 17)
        Me.ProgressBar.TabIndex = 0
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.Location = New System.Drawing.Point(341, 311)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(100, 23)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "Abbrechen"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_SaveLogs
        '
        Me.btn_SaveLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_SaveLogs.Image = My.Resources.Resources.disk
        Me.btn_SaveLogs.Location = New System.Drawing.Point(12, 310)
        Me.btn_SaveLogs.Name = "btn_SaveLogs"
        Me.btn_SaveLogs.Size = New System.Drawing.Size(30, 24)
        Me.btn_SaveLogs.TabIndex = 6
        Me.btn_SaveLogs.UseVisualStyleBackColor = True
        '
        'frmProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 340)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_SaveLogs)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgress"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.GridViewLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents txtInfoText As System.Windows.Forms.TextBox
    Friend WithEvents txtProzent As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GridViewLogs As System.Windows.Forms.DataGridView
    Friend WithEvents btn_SaveLogs As System.Windows.Forms.Button
    Friend WithEvents Img As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Uhrzeit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Log As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
