Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBirdBaseDetails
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.BirdBase_Details = New NORNERIO.MultiBaseCS.UserControls.BirdBase_Details()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.BirdBase_Details)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonPanel.Size = New System.Drawing.Size(581, 477)
        Me.KryptonPanel.TabIndex = 2
        '
        'BirdBase_Details
        '
        Me.BirdBase_Details.Application = Nothing
        ' set aside: BirdBase_Details.eDisplayMode has no Combined: Me.BirdBase_Details.DisplayMode = NORNERIO.MultiBaseCS.UserControls.BirdBase_Details.eDisplayMode.Combined
        Me.BirdBase_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BirdBase_Details.GMap_StatusBarVisible = True
        Me.BirdBase_Details.GMap_ToolBarVisible = True
        Me.BirdBase_Details.Location = New System.Drawing.Point(0, 0)
        Me.BirdBase_Details.Name = "BirdBase_Details"
        Me.BirdBase_Details.Size = New System.Drawing.Size(581, 477)
        Me.BirdBase_Details.TabIndex = 0
        Me.BirdBase_Details.Wiederfund = Nothing
        '
        'ctlBirdBaseDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ctlBirdBaseDetails"
        Me.Size = New System.Drawing.Size(581, 477)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents BirdBase_Details As NORNERIO.MultiBaseCS.UserControls.BirdBase_Details
End Class
End Namespace
