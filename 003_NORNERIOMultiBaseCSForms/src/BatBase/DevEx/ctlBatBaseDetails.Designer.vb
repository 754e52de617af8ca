Namespace BatBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBatBaseDetails
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Form overrides dispose to clean up the component list.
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
        Me.BatBase_Details = New NORNERIO.MultiBaseCS.UserControls.DevEx.BatBase_Details()
        Me.SuspendLayout()
        '
        'BatBase_Details
        '
        Me.BatBase_Details.AccessibleDescription = "Filter und Einzelheiten zum gewählten BatBase-Datensatz"
        Me.BatBase_Details.AccessibleName = "BatBase-Details"
        Me.BatBase_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BatBase_Details.Location = New System.Drawing.Point(0, 0)
        Me.BatBase_Details.Name = "BatBase_Details"
        Me.BatBase_Details.Size = New System.Drawing.Size(368, 509)
        Me.BatBase_Details.TabIndex = 0
        '
        'ctlBatBaseDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BatBase_Details)
        Me.Name = "ctlBatBaseDetails"
        Me.Size = New System.Drawing.Size(368, 509)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BatBase_Details As NORNERIO.MultiBaseCS.UserControls.DevEx.BatBase_Details

End Class
End Namespace
