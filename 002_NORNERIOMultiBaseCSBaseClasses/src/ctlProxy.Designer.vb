<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProxy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlProxy))
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ctlProxySetting = New NORNERIO.Standard.Controls.ProxySettings()
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(452, 30)
        Me.Header1.TabIndex = 4
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Proxy-Einstellungen für den Zugriff auf das Internet"
        Me.Header1.Values.Image = Nothing
        '
        'ctlProxySetting
        '
        Me.ctlProxySetting.Adresse = ""
        Me.ctlProxySetting.AppTitle = "Proxy-Einstellungen"
        Me.ctlProxySetting.Benutzer = ""
        Me.ctlProxySetting.Location = New System.Drawing.Point(0, 39)
        Me.ctlProxySetting.Modus = 1
        Me.ctlProxySetting.Name = "ctlProxySetting"
        Me.ctlProxySetting.Passwort = ""
        Me.ctlProxySetting.Port = 0
        Me.ctlProxySetting.Proxy = CType(resources.GetObject("ctlProxySetting.Proxy"), NORNERIO.Standard.BaseClasses.clsProxyProperties)
        Me.ctlProxySetting.Size = New System.Drawing.Size(430, 162)
        Me.ctlProxySetting.TabIndex = 3
        '
        'ctlProxy
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.ctlProxySetting)
        Me.Name = "ctlProxy"
        Me.Size = New System.Drawing.Size(452, 212)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ctlProxySetting As NORNERIO.Standard.Controls.ProxySettings

End Class
