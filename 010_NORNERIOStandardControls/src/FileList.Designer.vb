<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileList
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

    ' NOTE: The following procedure is required by the Windows Form Designer
  ' It can be modified using the Windows Form Designer.  
  ' Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.DataGridFiles = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
    CType(Me.DataGridFiles, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'DataGridFiles
    '
    Me.DataGridFiles.AllowDrop = True
    Me.DataGridFiles.AllowUserToAddRows = False
    Me.DataGridFiles.AllowUserToDeleteRows = False
    Me.DataGridFiles.AllowUserToResizeRows = False
    Me.DataGridFiles.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.DataGridFiles.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridFiles.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
    Me.DataGridFiles.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
    Me.DataGridFiles.Location = New System.Drawing.Point(0, 0)
    Me.DataGridFiles.MultiSelect = False
    Me.DataGridFiles.Name = "DataGridFiles"
    Me.DataGridFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DataGridFiles.Size = New System.Drawing.Size(632, 337)
    Me.DataGridFiles.TabIndex = 0
    '
    'FileList
    '
    Me.AllowDrop = True
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.DataGridFiles)
    Me.Name = "FileList"
    Me.Size = New System.Drawing.Size(632, 337)
    CType(Me.DataGridFiles, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents DataGridFiles As ComponentFactory.Krypton.Toolkit.KryptonDataGridView

End Class
