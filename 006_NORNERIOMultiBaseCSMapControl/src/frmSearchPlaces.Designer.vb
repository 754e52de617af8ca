<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchPlaces
    Inherits System.Windows.Forms.Form
    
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
        Me.components = New System.ComponentModel.Container()
        Dim BaseClasses_clsApplication4 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Dim BaseClasses_clsProxyProperties4 As NORNERIO.Standard.BaseClasses.clsProxyProperties = New NORNERIO.Standard.BaseClasses.clsProxyProperties()
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.SearchPlaces()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.SuspendLayout()
        '
        'SearchPlaces
        '
        Me.SearchPlaces.Application = BaseClasses_clsApplication4
        Me.SearchPlaces.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Name = "SearchPlaces"
        ' set aside: SearchPlaces has no PROJ4 (it returns WGS84 only): Me.SearchPlaces.PROJ4 = Nothing
        BaseClasses_clsProxyProperties4.Password = ""
        BaseClasses_clsProxyProperties4.Port = 0
        BaseClasses_clsProxyProperties4.ProxyType = NORNERIO.Standard.BaseClasses.Enums.eProxyType.eNoProxy
        BaseClasses_clsProxyProperties4.URL = ""
        BaseClasses_clsProxyProperties4.UserName = ""
        ' set aside: SearchPlaces has no Proxy (the application's proxy serves it): Me.SearchPlaces.Proxy = BaseClasses_clsProxyProperties4
        Me.SearchPlaces.Size = New System.Drawing.Size(213, 533)
        Me.SearchPlaces.TabIndex = 0
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'frmSearchPlaces
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(213, 533)
        Me.Controls.Add(Me.SearchPlaces)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchPlaces"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Ortssuche"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SearchPlaces As NORNERIO.MultiBaseCS.UserControls.SearchPlaces
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
End Class
