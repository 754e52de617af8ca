<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Combo_LRT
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
        Me.cboLRT = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        CType(Me.cboLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboLRT
        '
        Me.cboLRT.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboLRT.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLRT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLRT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLRT.DropDownWidth = 171
        Me.cboLRT.FormattingEnabled = True
        Me.cboLRT.IntegralHeight = False
        Me.cboLRT.Location = New System.Drawing.Point(0, 0)
        Me.cboLRT.Name = "cboLRT"
        Me.cboLRT.Size = New System.Drawing.Size(171, 21)
        Me.cboLRT.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboLRT.TabIndex = 0
        '
        'Combo_LRT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.cboLRT)
        Me.Name = "Combo_LRT"
        Me.Size = New System.Drawing.Size(171, 21)
        CType(Me.cboLRT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboLRT As ComponentFactory.Krypton.Toolkit.KryptonComboBox

End Class
