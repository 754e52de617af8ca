Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditor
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        PanelMain = New DevExpress.XtraEditors.PanelControl()
        ctlReferenzEditArten = New ctlReferenzEditArten()
        CtlReferenzEditApplicationConfig = New ctlReferenzEditApplicationConfig()
        ctlReferenzEditList = New ctlReferenzEditList()
        Trennlinie = New DevExpress.XtraEditors.SeparatorControl()
        CType(PanelMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(Trennlinie, ComponentModel.ISupportInitialize).BeginInit()
        PanelMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanelMain
        ' 
        PanelMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PanelMain.Controls.Add(ctlReferenzEditArten)
        PanelMain.Controls.Add(CtlReferenzEditApplicationConfig)
        PanelMain.Controls.Add(ctlReferenzEditList)
        PanelMain.Dock = DockStyle.Fill
        PanelMain.Location = New Point(0, 0)
        PanelMain.Name = "PanelMain"
        PanelMain.Size = New Size(1135, 655)
        PanelMain.TabIndex = 0
        ' 
        ' ctlReferenzEditArten
        ' 
        ctlReferenzEditArten.Dock = DockStyle.Fill
        ctlReferenzEditArten.Location = New Point(0, 0)
        ctlReferenzEditArten.Name = "ctlReferenzEditArten"
        ctlReferenzEditArten.Size = New Size(1135, 655)
        ctlReferenzEditArten.TabIndex = 0
        ' 
        ' CtlReferenzEditApplicationConfig
        ' 
        CtlReferenzEditApplicationConfig.Dock = DockStyle.Fill
        CtlReferenzEditApplicationConfig.Location = New Point(0, 0)
        CtlReferenzEditApplicationConfig.Name = "CtlReferenzEditApplicationConfig"
        CtlReferenzEditApplicationConfig.Size = New Size(1135, 655)
        CtlReferenzEditApplicationConfig.TabIndex = 1
        ' 
        ' ctlReferenzEditList
        ' 
        ctlReferenzEditList.Dock = DockStyle.Fill
        ctlReferenzEditList.Location = New Point(0, 0)
        ctlReferenzEditList.Name = "ctlReferenzEditList"
        ctlReferenzEditList.Size = New Size(1135, 655)
        ctlReferenzEditList.TabIndex = 2
        ' 
        ' Trennlinie
        ' 
        Trennlinie.Dock = DockStyle.Top
        Trennlinie.LineThickness = 1
        Trennlinie.Location = New Point(0, 0)
        Trennlinie.Name = "Trennlinie"
        Trennlinie.Padding = New Padding(0)
        Trennlinie.Size = New Size(1135, 1)
        Trennlinie.TabIndex = 1
        Trennlinie.TabStop = False
        ' 
        ' ctlReferenzEditor
        ' 
        Controls.Add(PanelMain)
        Controls.Add(Trennlinie)
        Name = "ctlReferenzEditor"
        Size = New Size(1135, 655)
        CType(PanelMain, ComponentModel.ISupportInitialize).EndInit()
        CType(Trennlinie, ComponentModel.ISupportInitialize).EndInit()
        PanelMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents PanelMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ctlReferenzEditArten As ctlReferenzEditArten
    Friend WithEvents CtlReferenzEditApplicationConfig As ctlReferenzEditApplicationConfig
    Friend WithEvents ctlReferenzEditList As ctlReferenzEditList
    Friend WithEvents Trennlinie As DevExpress.XtraEditors.SeparatorControl
End Class
End Namespace
