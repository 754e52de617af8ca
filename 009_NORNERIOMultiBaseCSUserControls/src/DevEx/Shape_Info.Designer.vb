Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Shape_Info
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.txtItem = New DevExpress.XtraEditors.MemoEdit()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.lstObjects = New DevExpress.XtraEditors.ListBoxControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSplitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.txtItem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.SplitterMain)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(439, 641)
        Me.LayoutMain.TabIndex = 0
        '
        'SplitterMain
        '
        Me.SplitterMain.AccessibleDescription = "Aufteilung zwischen den Sachdaten des Objekts und der Auswahlliste"
        Me.SplitterMain.AccessibleName = "Aufteilung Objektinformationen"
        Me.SplitterMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterMain.Horizontal = False
        Me.SplitterMain.Location = New System.Drawing.Point(14, 32)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.txtItem)
        Me.SplitterMain.Panel1.Controls.Add(Me.GridGroupingControl)
        Me.SplitterMain.Panel1.MinSize = 150
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.lstObjects)
        Me.SplitterMain.Panel2.MinSize = 150
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(411, 595)
        Me.SplitterMain.SplitterPosition = 156
        Me.SplitterMain.TabIndex = 0
        '
        'txtItem
        '
        Me.txtItem.AccessibleDescription = "Textauskunft eines Kartendienstes zum angeklickten Objekt"
        Me.txtItem.AccessibleName = "Objektauskunft"
        Me.txtItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtItem.Location = New System.Drawing.Point(0, 0)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Properties.ReadOnly = True
        Me.txtItem.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtItem.Size = New System.Drawing.Size(411, 433)
        Me.txtItem.TabIndex = 1
        Me.txtItem.Visible = False
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Sachdaten des gewählten Objekts als Feld und Wert"
        Me.GridGroupingControl.AccessibleName = "Sachdaten"
        Me.GridGroupingControl.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Immer
        Me.GridGroupingControl.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus
        Me.GridGroupingControl.BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Nie
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.ShowRowHeaders = False
        Me.GridGroupingControl.Size = New System.Drawing.Size(411, 433)
        Me.GridGroupingControl.TabIndex = 0
        '
        'lstObjects
        '
        Me.lstObjects.AccessibleDescription = "Objekte an der angeklickten Stelle der Karte"
        Me.lstObjects.AccessibleName = "Gefundene Objekte"
        Me.lstObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstObjects.Location = New System.Drawing.Point(0, 0)
        Me.lstObjects.Name = "lstObjects"
        Me.lstObjects.Size = New System.Drawing.Size(411, 157)
        Me.lstObjects.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstObjects.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSplitter})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(439, 641)
        Me.Root.Text = "Objektinformationen"
        Me.Root.TextVisible = True
        '
        'itemSplitter
        '
        Me.itemSplitter.Control = Me.SplitterMain
        Me.itemSplitter.Location = New System.Drawing.Point(0, 0)
        Me.itemSplitter.Name = "itemSplitter"
        Me.itemSplitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemSplitter.Size = New System.Drawing.Size(415, 599)
        Me.itemSplitter.TextVisible = False
        '
        'Shape_Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoLayoutZeilen = False
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Shape_Info"
        Me.Size = New System.Drawing.Size(439, 641)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.txtItem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstObjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents txtItem As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents lstObjects As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents itemSplitter As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
