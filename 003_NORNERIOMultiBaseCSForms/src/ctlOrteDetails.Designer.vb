Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOrteDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlOrteDetails))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Details()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.Gebiete_Details)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel.Size = New System.Drawing.Size(362, 367)
        Me.KryptonPanel.TabIndex = 1
        '
        'Gebiete_Details
        '
        Me.Gebiete_Details.DisableTimer = False
        Me.Gebiete_Details.DisplayMode = NORNERIO.MultiBaseCS.UserControls.Gebiete_Details.eDisplayMode.in_Map
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.GMap_StatusBarVisible = False
        Me.Gebiete_Details.GMap_ToolBarVisible = True
        Me.Gebiete_Details.HeaderVisible = True
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.Ort = Nothing
        Me.Gebiete_Details.RegistryType = NORNERIO.MultiBaseCS.UserControls.Gebiete_Details.eRegistryType.FormulDefault
        Me.Gebiete_Details.Size = New System.Drawing.Size(362, 367)
        Me.Gebiete_Details.TabIndex = 0
        Me.Gebiete_Details.Timer_Stop = False
        '
        'ctlOrteDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ctlOrteDetails"
        Me.Size = New System.Drawing.Size(362, 367)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As KryptonPanel
    Friend WithEvents Gebiete_Details As NORNERIO.MultiBaseCS.UserControls.Gebiete_Details
End Class
