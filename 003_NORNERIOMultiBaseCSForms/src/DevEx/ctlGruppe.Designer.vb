Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGruppe
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.Gruppenbeobachtung = New NORNERIO.MultiBaseCS.UserControls.DevEx.Gruppenbeobachtung()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.Gruppenbeobachtung)
        Me.SplitterMain.Panel1.Text = "Panel1"
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterMain.Horizontal = True
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Size = New System.Drawing.Size(986, 554)
        Me.SplitterMain.SplitterPosition = 350
        Me.SplitterMain.TabIndex = 0
        '
        'Gruppenbeobachtung
        '
        Me.Gruppenbeobachtung.Application = Nothing
        Me.Gruppenbeobachtung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gruppenbeobachtung.GUID_Group = ""
        Me.Gruppenbeobachtung.IsWriteProtected = False
        Me.Gruppenbeobachtung.Location = New System.Drawing.Point(0, 0)
        Me.Gruppenbeobachtung.Name = "Gruppenbeobachtung"
        Me.Gruppenbeobachtung.Size = New System.Drawing.Size(986, 554)
        Me.Gruppenbeobachtung.TabIndex = 0
        '
        'ctlGruppe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "ctlGruppe"
        Me.Size = New System.Drawing.Size(986, 554)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents Gruppenbeobachtung As NORNERIO.MultiBaseCS.UserControls.DevEx.Gruppenbeobachtung

End Class
End Namespace
