Imports System.ComponentModel
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Punkt_Info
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.PropertyGridEx = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.PropertyGridEx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.PropertyGridEx)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(439, 641)
        Me.LayoutMain.TabIndex = 0
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.AccessibleDescription = "Koordinaten der angeklickten Stelle in allen bekannten Bezugssystemen, Shape-Inf" &
    "ormation und geographische Elemente"
        Me.PropertyGridEx.AccessibleName = "Punktdaten"
        Me.PropertyGridEx.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.PropertyGridEx.Location = New System.Drawing.Point(14, 32)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.Size = New System.Drawing.Size(411, 595)
        Me.PropertyGridEx.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(439, 641)
        Me.Root.Text = "Punktinformationen"
        Me.Root.TextVisible = True
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.PropertyGridEx
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(415, 599)
        Me.itemGrid.TextVisible = False
        '
        'Punkt_Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoLayoutZeilen = False
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Punkt_Info"
        Me.Size = New System.Drawing.Size(439, 641)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.PropertyGridEx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents itemGrid As LayoutControlItem
End Class
End Namespace
