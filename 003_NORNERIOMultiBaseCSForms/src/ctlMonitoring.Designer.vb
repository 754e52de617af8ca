<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlMonitoring
    Inherits System.Windows.Forms.UserControl

    ' Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    ' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Monitoring = New NORNERIO.MultiBaseCS.UserControls.Monitoring()
        Me.MonitoringWolf = New NORNERIO.MultiBaseCS.UserControls.Monitoring()
        Me.SuspendLayout()
        '
        'Monitoring
        '
        Me.Monitoring.Application = Nothing
        Me.Monitoring.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Monitoring.DetailModus = NORNERIO.MultiBaseCS.UserControls.Monitoring.eDetailModus.GMapViewer
        Me.Monitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Monitoring.IsShowParameterInfos = True
        Me.Monitoring.IsWriteProtected = False
        Me.Monitoring.Location = New System.Drawing.Point(0, 0)
        Me.Monitoring.Name = "Monitoring"
        Me.Monitoring.Size = New System.Drawing.Size(835, 598)
        Me.Monitoring.TabIndex = 0
        '
        'MonitoringWolf
        '
        Me.MonitoringWolf.Application = Nothing
        Me.MonitoringWolf.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.MonitoringWolf.DetailModus = NORNERIO.MultiBaseCS.UserControls.Monitoring.eDetailModus.GMapViewer
        Me.MonitoringWolf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonitoringWolf.IsShowParameterInfos = True
        Me.MonitoringWolf.IsWriteProtected = False
        Me.MonitoringWolf.Location = New System.Drawing.Point(0, 0)
        Me.MonitoringWolf.Name = "MonitoringWolf"
        Me.MonitoringWolf.Size = New System.Drawing.Size(835, 598)
        Me.MonitoringWolf.TabIndex = 0
        '
        'ctlMonitoring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Monitoring)
        Me.Name = "ctlMonitoring"
        Me.Size = New System.Drawing.Size(835, 598)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Monitoring As NORNERIO.MultiBaseCS.UserControls.Monitoring
    Friend WithEvents MonitoringWolf As NORNERIO.MultiBaseCS.UserControls.Monitoring
End Class  ' ctlMonitoring
