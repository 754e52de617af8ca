Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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
        components = New ComponentModel.Container()
        SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Fischkataster = New UserControls.DevEx.Fischkataster()
        CType(SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
        SplitterMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' SplitterMain
        ' 
        SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        SplitterMain.Dock = DockStyle.Fill
        SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        SplitterMain.Horizontal = True
        SplitterMain.Location = New Point(0, 0)
        SplitterMain.Name = "SplitterMain"
        SplitterMain.Panel1.Controls.Add(Fischkataster)
        SplitterMain.Panel1.Text = "Panel1"
        SplitterMain.Panel2.Text = "Panel2"
        SplitterMain.Size = New Size(1124, 563)
        SplitterMain.SplitterPosition = 350
        SplitterMain.TabIndex = 0
        ' 
        ' Fischkataster
        ' 
        Fischkataster.AccessibleDescription = "Fangprotokoll mit Genehmigung, Probestelle, Befischung und den Beobachtungen"
        Fischkataster.AccessibleName = "Fischkataster"
        Fischkataster.Dock = DockStyle.Fill
        Fischkataster.Location = New Point(0, 0)
        Fischkataster.Name = "Fischkataster"
        Fischkataster.Size = New Size(1124, 563)
        Fischkataster.TabIndex = 0
        ' 
        ' ctlFischkataster
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(SplitterMain)
        Name = "ctlFischkataster"
        Size = New Size(1124, 563)
        CType(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents Fischkataster As UserControls.DevEx.Fischkataster
End Class
End Namespace
