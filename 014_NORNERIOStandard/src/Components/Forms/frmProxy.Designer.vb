Imports NORNERIO.Standard.Controls

Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProxy
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    '''<summary> 
    '''Clean up any resources being used.
    '''</summary> 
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxy))
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        Me.ProxySettings = New NORNERIO.Standard.Controls.ProxySettings()
        Me.SuspendLayout()
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Import übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooterStyle.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Als Excel-Datei speichern"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 180)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(484, 38)
        Me.FormFooterStyle.TabIndex = 5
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
        Me.ProxySettings.Size = New System.Drawing.Size(484, 218)
        Me.ProxySettings.TabIndex = 0
        '
        'frmProxy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 218)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.Controls.Add(Me.ProxySettings)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxy"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proxy-Einstellungen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProxySettings As NORNERIO.Standard.Controls.ProxySettings
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
End Class
End Namespace
