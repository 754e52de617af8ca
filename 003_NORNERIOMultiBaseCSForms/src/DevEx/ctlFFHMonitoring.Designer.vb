Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlFFHMonitoring
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        FFHMonitoringArten = New ctlFFHMonitoringArten()
        FFHMonitoringLRT = New ctlFFHMonitoringLRT()
        SuspendLayout()
        ' 
        ' FFHMonitoringArten
        ' 
        FFHMonitoringArten.AccessibleDescription = "Monitoring der Arten."
        FFHMonitoringArten.AccessibleName = "Arten"
        FFHMonitoringArten.Dock = DockStyle.Fill
        FFHMonitoringArten.Location = New Point(0, 0)
        FFHMonitoringArten.Name = "FFHMonitoringArten"
        FFHMonitoringArten.Size = New Size(800, 500)
        FFHMonitoringArten.TabIndex = 0
        ' 
        ' FFHMonitoringLRT
        ' 
        FFHMonitoringLRT.AccessibleDescription = "Monitoring der Lebensraumtypen."
        FFHMonitoringLRT.AccessibleName = "Lebensraumtypen"
        FFHMonitoringLRT.Dock = DockStyle.Fill
        FFHMonitoringLRT.Location = New Point(0, 0)
        FFHMonitoringLRT.Name = "FFHMonitoringLRT"
        FFHMonitoringLRT.Size = New Size(800, 500)
        FFHMonitoringLRT.TabIndex = 1
        ' 
        ' ctlFFHMonitoring
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(FFHMonitoringLRT)
        Controls.Add(FFHMonitoringArten)
        Name = "ctlFFHMonitoring"
        Size = New Size(800, 500)
        ResumeLayout(False)
    End Sub

    Friend WithEvents FFHMonitoringArten As ctlFFHMonitoringArten
    Friend WithEvents FFHMonitoringLRT As ctlFFHMonitoringLRT
End Class
End Namespace
