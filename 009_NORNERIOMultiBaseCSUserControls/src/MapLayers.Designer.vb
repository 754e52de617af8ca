<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapLayers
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
        Me.lstLayers = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lstLayers
        '
        Me.lstLayers.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.FormFixed3D
        Me.lstLayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLayers.Location = New System.Drawing.Point(0, 0)
        Me.lstLayers.Name = "lstLayers"
        Me.lstLayers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLayers.Size = New System.Drawing.Size(623, 354)
        Me.lstLayers.TabIndex = 4
        '
        'ToolTip
        '
        Me.ToolTip.ShowAlways = True
        '
        'MapLayers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstLayers)
        Me.Name = "MapLayers"
        Me.Size = New System.Drawing.Size(623, 354)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstLayers As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

End Class
