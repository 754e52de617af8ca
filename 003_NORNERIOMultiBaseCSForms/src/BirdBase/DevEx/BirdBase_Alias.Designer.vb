Option Strict On
Option Explicit On
Option Infer Off

Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout

Namespace BirdBase.DevEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BirdBase_Alias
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
        LayoutMain = New LayoutControl()
        Gitter = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Root = New LayoutControlGroup()
        itemGitter = New LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(Gitter)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(420, 200)
        LayoutMain.TabIndex = 0
        ' 
        ' Gitter
        ' 
        Gitter.AccessibleDescription = "Liste der Um- und Zusatzberingungen zu dieser Ringnummer"
        Gitter.AccessibleName = "Um- und Zusatzberingungen"
        Gitter.Location = New Point(12, 32)
        Gitter.Name = "Gitter"
        Gitter.RahmenSichtbar = False
        Gitter.Size = New Size(396, 156)
        Gitter.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DefaultBoolean.True
        Root.GroupStyle = GroupStyle.Light
        Root.HeaderButtonsLocation = GroupElementLocation.AfterText
        Root.Items.AddRange(New BaseLayoutItem() {itemGitter})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(420, 200)
        Root.Text = "Um- && Zusatzberingungen"
        Root.TextVisible = True
        ' 
        ' itemGitter
        ' 
        itemGitter.Control = Gitter
        itemGitter.Location = New Point(0, 0)
        itemGitter.Name = "itemGitter"
        itemGitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemGitter.Size = New Size(400, 160)
        itemGitter.TextVisible = False
        ' 
        ' BirdBase_Alias
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "BirdBase_Alias"
        Size = New Size(420, 200)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents Gitter As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemGitter As LayoutControlItem
End Class

End Namespace
