Imports DevExpress

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Gebiete_Ortstypen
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
        LayoutMain = New XtraLayout.LayoutControl()
        DataGrid_Ortstypen = New Standard.Controls.DevEx.GridEx()
        Root = New XtraLayout.LayoutControlGroup()
        itemGrid = New XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(DataGrid_Ortstypen, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(DataGrid_Ortstypen)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(651, 435)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' DataGrid_Ortstypen
        ' 
        DataGrid_Ortstypen.AccessibleDescription = "Zeigt die dem Ort zugeordneten Ortstypen."
        DataGrid_Ortstypen.AccessibleName = "Ortstypen"
        DataGrid_Ortstypen.ColumnMinWidth = 100
        DataGrid_Ortstypen.FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.WennSichtbar
        DataGrid_Ortstypen.Location = New Point(2, 22)
        DataGrid_Ortstypen.MaxRowsFilterBar = 50000
        DataGrid_Ortstypen.MultiSelect = True
        DataGrid_Ortstypen.Name = "DataGrid_Ortstypen"
        DataGrid_Ortstypen.Size = New Size(647, 411)
        DataGrid_Ortstypen.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New XtraLayout.BaseLayoutItem() {itemGrid})
        Root.Name = "Root"
        Root.Padding = New XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(651, 435)
        Root.Text = "Ortstypen"
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = DataGrid_Ortstypen
        itemGrid.Location = New Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Padding = New XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemGrid.Size = New Size(651, 415)
        itemGrid.TextVisible = False
        ' 
        ' Gebiete_Ortstypen
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "Gebiete_Ortstypen"
        Size = New Size(651, 435)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(DataGrid_Ortstypen, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As XtraLayout.LayoutControl
    Friend WithEvents DataGrid_Ortstypen As Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As XtraLayout.LayoutControlItem
End Class
End Namespace
