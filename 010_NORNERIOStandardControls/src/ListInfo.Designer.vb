<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListInfo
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
        Me.components = New System.ComponentModel.Container()
        Me.GridControl = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl
        '
        Me.GridControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl.FreezeCaption = False
        Me.GridControl.Location = New System.Drawing.Point(0, 0)
        Me.GridControl.Name = "GridControl"
        Me.GridControl.Size = New System.Drawing.Size(420, 293)
        Me.GridControl.TabIndex = 0
        Me.GridControl.Text = "GridGroupingControl1"
        Me.GridControl.VersionInfo = "9.104.0.20"
        '
        'ListInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl)
        Me.Name = "ListInfo"
        Me.Size = New System.Drawing.Size(420, 293)
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
    Friend WithEvents ToolTip1 As ToolTip
End Class
