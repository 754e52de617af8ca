<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProxy
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.ctlProxySetting = New NORNERIO.Standard.Controls.ProxySettingsStyle()
        Me.SuspendLayout()
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Blue
        Me.Header1.Size = New System.Drawing.Size(452, 30)
        Me.Header1.TabIndex = 4
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Proxy-Einstellungen für den Zugriff auf das Internet"
        Me.Header1.Values.Image = Nothing
        '
        'ctlProxySetting
        '
        Me.ctlProxySetting.Adresse = ""
        Me.ctlProxySetting.Benutzer = ""
        Me.ctlProxySetting.Location = New System.Drawing.Point(0, 39)
        Me.ctlProxySetting.Modus = NORNERIO.Standard.Controls.ProxySettingsStyle.enuModus.HTTP_Proxy
        Me.ctlProxySetting.Name = "ctlProxySetting"
        Me.ctlProxySetting.Passwort = ""
        Me.ctlProxySetting.Port = ""
        Me.ctlProxySetting.Size = New System.Drawing.Size(430, 150)
        Me.ctlProxySetting.TabIndex = 3
        '
        'ctlProxy
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.ctlProxySetting)
        Me.Name = "ctlProxy"
        Me.Size = New System.Drawing.Size(452, 189)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ctlProxySetting As NORNERIO.Standard.Controls.ProxySettingsStyle
End Class
