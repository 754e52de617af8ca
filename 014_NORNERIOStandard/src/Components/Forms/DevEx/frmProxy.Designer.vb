Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxy))
        Me.ProxySettings = New NORNERIO.Standard.Controls.DevEx.ProxySettings()
        Me.SuspendLayout()
        '
        'ProxySettings
        '
        Me.ProxySettings.Adresse = ""
        Me.ProxySettings.AppTitle = "Proxy-Einstellungen"
        Me.ProxySettings.Benutzer = ""
        Me.ProxySettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProxySettings.Location = New System.Drawing.Point(0, 0)
        Me.ProxySettings.Modus = 1
        Me.ProxySettings.Name = "ProxySettings"
        Me.ProxySettings.Passwort = ""
        Me.ProxySettings.Port = 0
        Me.ProxySettings.Proxy = CType(resources.GetObject("ProxySettings.Proxy"), NORNERIO.Standard.BaseClasses.clsProxyProperties)
        Me.ProxySettings.Size = New System.Drawing.Size(498, 168)
        Me.ProxySettings.TabIndex = 0
        '
        'frmProxy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(498, 168)
        Me.Controls.Add(Me.ProxySettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Proxy-Einstellungen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProxySettings As NORNERIO.Standard.Controls.DevEx.ProxySettings

End Class
End Namespace
