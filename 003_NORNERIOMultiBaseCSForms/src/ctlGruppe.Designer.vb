<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGruppe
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
        Dim ClsApplication1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGruppe))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Gruppenbeobachtung = New NORNERIO.MultiBaseCS.UserControls.Gruppenbeobachtung()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.SplitterMain)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(986, 554)
        Me.KryptonPanel.TabIndex = 2
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.Gruppenbeobachtung)
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.SplitterMain.Size = New System.Drawing.Size(986, 554)
        Me.SplitterMain.SplitterDistance = 675
        Me.SplitterMain.TabIndex = 1
        '
        'Gruppenbeobachtung
        '
        ClsApplication1.DisableTimer = False
        ClsApplication1.ErrorDebugInfo = ""
        ClsApplication1.ErrorLine = 0
        ClsApplication1.ErrorNumber = 0
        ClsApplication1.IsConnectedToInternet = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eInternetConnectState.Connected
        ClsApplication1.Messages_HasShown = CType(resources.GetObject("ClsApplication1.Messages_HasShown"), System.Collections.Generic.List(Of Integer))
        Me.Gruppenbeobachtung.Application = ClsApplication1
        Me.Gruppenbeobachtung.Cursor = System.Windows.Forms.Cursors.Default
        Me.Gruppenbeobachtung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gruppenbeobachtung.GUID_Group = ""
        Me.Gruppenbeobachtung.IsWriteProtected = False
        Me.Gruppenbeobachtung.Location = New System.Drawing.Point(0, 0)
        Me.Gruppenbeobachtung.Name = "Gruppenbeobachtung"
        Me.Gruppenbeobachtung.Size = New System.Drawing.Size(675, 554)
        Me.Gruppenbeobachtung.TabIndex = 0
        '
        'ctlGruppe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ctlGruppe"
        Me.Size = New System.Drawing.Size(986, 554)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Gruppenbeobachtung As NORNERIO.MultiBaseCS.UserControls.Gruppenbeobachtung
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer

End Class
