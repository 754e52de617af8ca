<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Combo_Artengruppe
    Inherits System.Windows.Forms.UserControl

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
        Me.cboArtengruppe = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        CType(Me.cboArtengruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboArtengruppe
        '
        Me.cboArtengruppe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboArtengruppe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboArtengruppe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboArtengruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArtengruppe.DropDownWidth = 171
        Me.cboArtengruppe.FormattingEnabled = True
        Me.cboArtengruppe.Location = New System.Drawing.Point(0, 0)
        Me.cboArtengruppe.Name = "cboArtengruppe"
        Me.cboArtengruppe.Size = New System.Drawing.Size(171, 21)
        Me.cboArtengruppe.TabIndex = 0
        '
        'Combo_Artengruppe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.cboArtengruppe)
        Me.Name = "Combo_Artengruppe"
        Me.Size = New System.Drawing.Size(171, 21)
        CType(Me.cboArtengruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboArtengruppe As ComponentFactory.Krypton.Toolkit.KryptonComboBox

End Class
