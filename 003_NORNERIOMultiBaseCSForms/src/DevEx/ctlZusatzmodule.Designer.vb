Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlZusatzmodule
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Zusatzmodule = New NORNERIO.MultiBaseCS.UserControls.DevEx.Zusatzmodule()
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
        SplitterMain.Panel1.Controls.Add(Zusatzmodule)
        SplitterMain.Panel1.Text = "Panel1"
        SplitterMain.Panel2.Text = "Panel2"
        SplitterMain.Size = New Size(930, 576)
        SplitterMain.SplitterPosition = 350
        SplitterMain.TabIndex = 0
        ' 
        ' Zusatzmodule
        ' 
        Zusatzmodule.AddInType = MultiBaseCS.BaseClasses.clsEnums.eAddInType.eInitial
        Zusatzmodule.Application = Nothing
        Zusatzmodule.Aufnahme = Nothing
        Zusatzmodule.DetailModus = UserControls.DevEx.Zusatzmodule.eDetailModus.IsWriteProtected Or UserControls.DevEx.Zusatzmodule.eDetailModus.IsEditSpecies
        Zusatzmodule.Dock = DockStyle.Fill
        Zusatzmodule.GUID_Aufnahme = ""
        Zusatzmodule.GUID_Ort = ""
        Zusatzmodule.IsWriteProtected = False
        Zusatzmodule.Location = New Point(0, 0)
        Zusatzmodule.Name = "Zusatzmodule"
        Zusatzmodule.Ort = Nothing
        Zusatzmodule.Size = New Size(930, 576)
        Zusatzmodule.TabIndex = 0
        ' 
        ' ctlZusatzmodule
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(SplitterMain)
        Name = "ctlZusatzmodule"
        Size = New Size(930, 576)
        CType(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents Zusatzmodule As UserControls.DevEx.Zusatzmodule
End Class
End Namespace
