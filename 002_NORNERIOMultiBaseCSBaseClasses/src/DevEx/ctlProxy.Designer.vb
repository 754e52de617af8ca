Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProxy
    Inherits ctlOptionsseite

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.ctlProxySetting = New NORNERIO.Standard.Controls.DevEx.ProxySettings()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpProxy = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemProxy = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProxy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProxy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.ctlProxySetting)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'ctlProxySetting
        '
        Me.ctlProxySetting.AccessibleDescription = "Regelt, über welchen Proxy MultiBaseCS auf das Internet zugreift."
        Me.ctlProxySetting.AccessibleName = "Proxy-Einstellungen"
        Me.ctlProxySetting.Adresse = ""
        Me.ctlProxySetting.AppTitle = "Proxy-Einstellungen"
        Me.ctlProxySetting.Benutzer = ""
        Me.ctlProxySetting.Location = New System.Drawing.Point(12, 35)
        Me.ctlProxySetting.Modus = NORNERIO.Standard.BaseClasses.Enums.eProxyType.eSystemProxy
        Me.ctlProxySetting.Name = "ctlProxySetting"
        Me.ctlProxySetting.Passwort = ""
        Me.ctlProxySetting.Port = 0
        Me.ctlProxySetting.Size = New System.Drawing.Size(536, 373)
        Me.ctlProxySetting.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpProxy, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpProxy
        '
        Me.grpProxy.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpProxy.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemProxy})
        Me.grpProxy.Location = New System.Drawing.Point(0, 0)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(560, 210)
        Me.grpProxy.Text = "Proxy-Einstellungen für den Zugriff auf das Internet"
        '
        'itemProxy
        '
        Me.itemProxy.Control = Me.ctlProxySetting
        Me.itemProxy.Location = New System.Drawing.Point(0, 0)
        Me.itemProxy.Name = "itemProxy"
        Me.itemProxy.Size = New System.Drawing.Size(540, 167)
        Me.itemProxy.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 210)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 210)
        '
        'ctlProxy
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlProxy"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProxy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProxy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ctlProxySetting As NORNERIO.Standard.Controls.DevEx.ProxySettings
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpProxy As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemProxy As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
