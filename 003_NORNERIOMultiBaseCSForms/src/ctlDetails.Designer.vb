<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDetails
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
        Dim clsApplication1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Me.Daten_Details = New NORNERIO.MultiBaseCS.UserControls.Daten_Details()
        Me.SuspendLayout()
        '
        'Daten_Details
        '
        clsApplication1.DisableTimer = False
        clsApplication1.ErrorDebugInfo = ""
        clsApplication1.ErrorLine = 0
        clsApplication1.ErrorNumber = 0
        Me.Daten_Details.Application = clsApplication1
        Me.Daten_Details.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Daten_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Daten_Details.FileDisplayMode = NORNERIO.MultiBaseCS.UserControls.FileViewer.eDisplayMode.Launch_with_ShellExecute
        Me.Daten_Details.IsShowFilledDetails = True
        Me.Daten_Details.Location = New System.Drawing.Point(0, 0)
        Me.Daten_Details.Name = "Daten_Details"
        Me.Daten_Details.Size = New System.Drawing.Size(462, 568)
        Me.Daten_Details.TabIndex = 1
        '
        'ctlDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Daten_Details)
        Me.Name = "ctlDetails"
        Me.Size = New System.Drawing.Size(462, 568)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Daten_Details As NORNERIO.MultiBaseCS.UserControls.Daten_Details

End Class
