<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFFHMonitoring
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FFHMonitoringArten = New NORNERIO.MultiBaseCS.Forms.ctlFFHMonitoringArten()
        Me.FFHMonitoringLRT = New NORNERIO.MultiBaseCS.Forms.ctlFFHMonitoringLRT()
        Me.SuspendLayout()
        '
        'FFHMonitoringArten
        '
        Me.FFHMonitoringArten.Application = Nothing
        Me.FFHMonitoringArten.IsShowGesamtbewertungen = True
        Me.FFHMonitoringArten.IsShowParameterInfos = True
        Me.FFHMonitoringArten.Location = New System.Drawing.Point(3, 3)
        Me.FFHMonitoringArten.Name = "FFHMonitoringArten"
        Me.FFHMonitoringArten.Size = New System.Drawing.Size(710, 296)
        Me.FFHMonitoringArten.TabIndex = 0
        '
        'FFHMonitoringLRT
        '
        Me.FFHMonitoringLRT.Application = Nothing
        Me.FFHMonitoringLRT.IsShowGesamtbewertungen = True
        Me.FFHMonitoringLRT.IsShowParameterInfos = True
        Me.FFHMonitoringLRT.Location = New System.Drawing.Point(3, 305)
        Me.FFHMonitoringLRT.Name = "FFHMonitoringLRT"
        Me.FFHMonitoringLRT.Size = New System.Drawing.Size(710, 225)
        Me.FFHMonitoringLRT.TabIndex = 1
        '
        'ctlFFHMonitoring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FFHMonitoringLRT)
        Me.Controls.Add(Me.FFHMonitoringArten)
        Me.Name = "ctlFFHMonitoring"
        Me.Size = New System.Drawing.Size(716, 533)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FFHMonitoringArten As ctlFFHMonitoringArten
    Friend WithEvents FFHMonitoringLRT As ctlFFHMonitoringLRT

End Class
