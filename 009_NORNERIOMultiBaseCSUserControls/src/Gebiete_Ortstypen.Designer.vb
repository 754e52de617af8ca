<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gebiete_Ortstypen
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel_Ortstypen = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGrid_Ortstypen = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.HeaderOrtstypen = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAdd_Ortstyp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdDelete_Ortstyp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClear_Ortstyp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.Panel_Ortstypen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Ortstypen.SuspendLayout()
        CType(Me.DataGrid_Ortstypen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_Ortstypen
        '
        Me.Panel_Ortstypen.Controls.Add(Me.DataGrid_Ortstypen)
        Me.Panel_Ortstypen.Controls.Add(Me.HeaderOrtstypen)
        Me.Panel_Ortstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Ortstypen.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Ortstypen.Name = "Panel_Ortstypen"
        Me.Panel_Ortstypen.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel_Ortstypen.Size = New System.Drawing.Size(651, 435)
        Me.Panel_Ortstypen.TabIndex = 23
        '
        'DataGrid_Ortstypen
        '
        Me.DataGrid_Ortstypen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Ortstypen.GridStyles.Style = CType(5, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.DataGrid_Ortstypen.GridStyles.StyleBackground = CType(43, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.DataGrid_Ortstypen.Location = New System.Drawing.Point(0, 31)
        Me.DataGrid_Ortstypen.Margin = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.DataGrid_Ortstypen.Name = "DataGrid_Ortstypen"
        Me.DataGrid_Ortstypen.RowHeadersVisible = False
        Me.DataGrid_Ortstypen.Size = New System.Drawing.Size(651, 404)
        Me.DataGrid_Ortstypen.TabIndex = 22
        '
        'HeaderOrtstypen
        '
        Me.HeaderOrtstypen.AllowButtonSpecToolTips = True
        Me.HeaderOrtstypen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAdd_Ortstyp, Me.cmdDelete_Ortstyp, Me.cmdClear_Ortstyp})
        Me.HeaderOrtstypen.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderOrtstypen.Location = New System.Drawing.Point(0, 0)
        Me.HeaderOrtstypen.Name = "HeaderOrtstypen"
        Me.HeaderOrtstypen.Size = New System.Drawing.Size(651, 31)
        Me.HeaderOrtstypen.TabIndex = 23
        Me.HeaderOrtstypen.Values.Description = ""
        Me.HeaderOrtstypen.Values.Heading = "Ortstypen"
        Me.HeaderOrtstypen.Values.Image = Nothing
        '
        'cmdAdd_Ortstyp
        '
        Me.cmdAdd_Ortstyp.ToolTipTitle = "Ortstypen hinzufügen"
        Me.cmdAdd_Ortstyp.UniqueName = "3037FB8AB345405209A698C042D5E79A"
        '
        'cmdDelete_Ortstyp
        '
        Me.cmdDelete_Ortstyp.ToolTipTitle = "Ortstypen entfernen"
        Me.cmdDelete_Ortstyp.UniqueName = "98E6704B99F24E4633AD588074D53B14"
        '
        'cmdClear_Ortstyp
        '
        Me.cmdClear_Ortstyp.ToolTipTitle = "Alle Ortstypen entfernen"
        Me.cmdClear_Ortstyp.UniqueName = "68C34838F9BD4A288696E3D4AE91405A"
        '
        'Gebiete_Ortstypen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel_Ortstypen)
        Me.Name = "Gebiete_Ortstypen"
        Me.Size = New System.Drawing.Size(651, 435)
        CType(Me.Panel_Ortstypen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Ortstypen.ResumeLayout(False)
        Me.Panel_Ortstypen.PerformLayout()
        CType(Me.DataGrid_Ortstypen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Ortstypen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents DataGrid_Ortstypen As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents HeaderOrtstypen As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAdd_Ortstyp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDelete_Ortstyp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdClear_Ortstyp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
