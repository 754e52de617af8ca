Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BirdBase_Wiederfunde
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Control overrides dispose to clean up the component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.Gitter = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGitter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BildlisteDruck = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.Gitter)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(620, 240)
        Me.LayoutMain.TabIndex = 0
        '
        'Gitter
        '
        Me.Gitter.AccessibleDescription = "Liste der Wiederfunde zu dieser Ringnummer"
        Me.Gitter.AccessibleName = "Wiederfunde"
        Me.Gitter.Location = New System.Drawing.Point(12, 32)
        Me.Gitter.Name = "Gitter"
        Me.Gitter.RahmenSichtbar = False
        Me.Gitter.Size = New System.Drawing.Size(596, 196)
        Me.Gitter.TabIndex = 0
        '
        'BildlisteDruck
        '
        Me.BildlisteDruck.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.BildlisteDruck.ImageSize = New System.Drawing.Size(16, 16)
        Me.BildlisteDruck.TransparentColor = System.Drawing.Color.Transparent
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGitter})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(620, 240)
        Me.Root.Text = "Wiederfunde zu dieser Ringnummer"
        Me.Root.TextVisible = True
        '
        'itemGitter
        '
        Me.itemGitter.Control = Me.Gitter
        Me.itemGitter.Location = New System.Drawing.Point(0, 0)
        Me.itemGitter.Name = "itemGitter"
        Me.itemGitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGitter.Size = New System.Drawing.Size(600, 200)
        Me.itemGitter.TextVisible = False
        '
        'BirdBase_Wiederfunde
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "BirdBase_Wiederfunde"
        Me.Size = New System.Drawing.Size(620, 240)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Gitter As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BildlisteDruck As System.Windows.Forms.ImageList
End Class
End Namespace
