<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Combo_Art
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
        Me.cboArt = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        CType(Me.cboArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboArt
        '
        Me.cboArt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboArt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArt.DropDownWidth = 171
        Me.cboArt.FormattingEnabled = True
        Me.cboArt.Location = New System.Drawing.Point(0, 0)
        Me.cboArt.Name = "cboArt"
        Me.cboArt.Size = New System.Drawing.Size(171, 21)
        Me.cboArt.TabIndex = 0
        '
        'Combo_Art
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.cboArt)
        Me.Name = "Combo_Art"
        Me.Size = New System.Drawing.Size(171, 21)
        CType(Me.cboArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboArt As ComponentFactory.Krypton.Toolkit.KryptonComboBox

End Class
